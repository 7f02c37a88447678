' Customises the right-click menu of a Cognex CogRecordDisplay and can show that display in a
' larger separate window. The constructor stores the display and the flag, then edits the menu
' once. Some built-in items are hidden and others get numbered labels. When the flag is set, an
' extra item is added; clicking it moves the display into a new FormContextMenuStrip.
Imports Cognex.VisionPro
Imports FXPLC

Public Module DisplayContrlSub


  Public Class CogDisplay_ContextMenuStrip
    Private WithEvents ToolStripItem_ShowForm As New ToolStripMenuItem
#Region "成员"
    Private CogRecordDisplayIn As CogRecordDisplay
    Public IsShowBigFormButton As Boolean
#End Region

    Public Sub New(CogRecordDisplay_In As CogRecordDisplay, IsShowBigFormButton_In As Boolean)
      CogRecordDisplayIn = CogRecordDisplay_In
      IsShowBigFormButton = IsShowBigFormButton_In
      SetToolStripItemTextAndVisible()
    End Sub
    Public Sub SetToolStripItemTextAndVisible()


      ' If the registry check fails, the display reference is cleared and the menu is left
      ' unchanged.
      If Not RegEditeT.ReadRegeditIsOk() Then
        CogRecordDisplayIn = Nothing
        Exit Sub
      End If

      For Each sp As ToolStripItem In CogRecordDisplayIn.ContextMenuStrip.Items
        ' Items are matched by their exact current text, so items renamed here no longer match on
        ' a later call, and any other item stays as it is.
        Select Case sp.Text
          Case "放大(&I)",
          "缩小(&O)",
          "像素网格(&G)",
          "子像素网格(&S)",
          "显示工具提示(&T)",
          "缩放齿轮(&W)",
          "适合图像与图形(&I)",
          "缩放 100%(&Z)",
          "图像自动适应(&A)",
          "图像自动适合图形(&I)",
          "保持图像区域(&M)"
            sp.Visible = False
          Case "指针(&P)"  '鼠标指针
            sp.Text = "1、鼠标指针"
          Case "平移(&A)"  '平移
            sp.Text = "2、手动平移"
          Case "适合图像(&F)"
            sp.Text = "3、适合图像"
          Case "颜色图(&C)..."
            sp.Text = "4、颜色筛选"
          Case "将图像保存到文件(&F)..."
            sp.Text = "5、保存图片到文件"
          Case Else

        End Select
      Next
            If IsShowBigFormButton Then
                ToolStripItem_ShowForm.Text = "6、大窗口显示"
                CogRecordDisplayIn.ContextMenuStrip.Items.Add(ToolStripItem_ShowForm)
            End If
        End Sub
    Private Sub ToolStripItem_ShowForm_Click(sender As Object, e As EventArgs) Handles ToolStripItem_ShowForm.Click
      Dim FrmContextMenuStrip1 As New FormContextMenuStrip

      ' The display's parent, location and size are saved on the new form before the lines below
      ' overwrite them.
      FrmContextMenuStrip1.RecordDisplay_Parent = CogRecordDisplayIn.Parent
      FrmContextMenuStrip1.RecordDisplay_Location = New System.Drawing.Point(CogRecordDisplayIn.Location.X, CogRecordDisplayIn.Location.Y)
      FrmContextMenuStrip1.RecordDisplay_Size = CogRecordDisplayIn.Size

      CogRecordDisplayIn.Parent = FrmContextMenuStrip1
      CogRecordDisplayIn.Location = New System.Drawing.Point(6, 6)
      CogRecordDisplayIn.Size = New System.Drawing.Size(682, 503)
      FrmContextMenuStrip1.CogRecordDisplayIn = CogRecordDisplayIn
      FrmContextMenuStrip1.Size = New System.Drawing.Size(710, 551)
      FrmContextMenuStrip1.Show()
      FrmContextMenuStrip1.BringToFront()
      FrmContextMenuStrip1.TopMost = True
      FrmContextMenuStrip1.ToolStripItem_ShowForm = ToolStripItem_ShowForm
      ' Disabling the item stops another click from opening a second form for the same display;
      ' the form keeps a reference to the item.
      ToolStripItem_ShowForm.Enabled = False
    End Sub
  End Class

End Module
