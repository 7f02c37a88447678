''' <summary>
''' Hosts a borrowed record display: the caller sets the display, its original parent, location and
''' size, and the menu item that opened the form. Resizing stretches the display to the form's width
''' minus 30 and to the height below its top minus 50; closing hands the display back to its
''' original parent and layout, re-enables the menu item and disposes the form.
''' </summary>
Public Class FormContextMenuStrip
    Public CogRecordDisplayIn As Cognex.VisionPro.CogRecordDisplay
    Public RecordDisplay_Parent As Control
    Public RecordDisplay_Location As System.Drawing.Point
    Public RecordDisplay_Size As System.Drawing.Size

    Public ToolStripItem_ShowForm As ToolStripMenuItem
    Private Sub FormContextMenuStrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If CogRecordDisplayIn IsNot Nothing And Visible = True Then
            Dim newSize_N As New System.Drawing.Size
            newSize_N.Height = Me.Size.Height - CogRecordDisplayIn.Location.Y - 50
            newSize_N.Width = Me.Size.Width - 30
            CogRecordDisplayIn.Size = newSize_N
            CogRecordDisplayIn.Size = newSize_N
        End If
    End Sub

    Private Sub FormContextMenuStrip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub FormContextMenuStrip_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CogRecordDisplayIn.Parent = RecordDisplay_Parent
        CogRecordDisplayIn.Location = RecordDisplay_Location
        CogRecordDisplayIn.Size = RecordDisplay_Size
        ToolStripItem_ShowForm.Enabled = True
        Me.Dispose()
    End Sub
End Class
