' Shows a Cognex PatMax alignment tool in a modal editor, and lets a button reset that same tool's
' pattern origin translation to zero.
Imports Cognex.VisionPro.PMAlign

Public Class FormPMA
    Private Sub FormPMA_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
    Private Sub FormPMA_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
    End Sub


    Dim PMAlignTool_Inside As CogPMAlignTool
    ''' <summary>
    ''' Sets the field Button1 uses, then blocks until the dialog closes.
    ''' </summary>
    Public Sub InitionAndShowDialog(PMAlignTool As CogPMAlignTool)

        CogPMAlignEditV21.Subject = PMAlignTool
        PMAlignTool_Inside = PMAlignTool
        Me.ShowDialog()



    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Only X and Y translation change.
        PMAlignTool_Inside.Pattern.Origin.TranslationX = 0
        PMAlignTool_Inside.Pattern.Origin.TranslationY = 0

    End Sub
End Class
