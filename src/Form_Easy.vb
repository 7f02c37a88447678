Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro.ToolBlock
Imports System.Math
Imports CalneRen.HC_ImageProcess
Imports Cognex.VisionPro.CalibFix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_Easy
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents tbLaserCenterM_B As System.Windows.Forms.TextBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents tbLaserCenterM_A As System.Windows.Forms.TextBox
    Friend WithEvents Label120 As System.Windows.Forms.Label

    ''' <summary>
    ''' Declared without New, so this file does not create the instance. It is Public, so code
    ''' outside the form can read or replace it at any time. Values cached from it can go stale
    ''' after such a replacement.
    ''' </summary>
    Public HC_CCD_System5Fuction As Coord_T_Coord.HC_MachineSystemTwoCCD
    ''' <summary>
    ''' Dim at class level makes this field Private to the form. It starts as False until some code
    ''' assigns it.
    ''' </summary>
    Dim TrueOrFalse As Boolean

End Class
