''' <summary>
''' Checks the main window as it opens: title, tab captions, first tab selected, register button
''' focused, Label1 hidden and the three image sizes, then that Close ends the run.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub OpensOnFirstTabWithRegisterFocusedAndCloses()
        Using run = ProgramRun.Create()
            Dim form = run.Start()
            Assert.Equal("アドイン登録/解除ツール(EXCEL_de_災害写真作成支援)", form.Text)
            Assert.Equal("アドイン登録(削除)", run.Find(form, "TabPage1").Text)
            Assert.Equal("起動方法について", run.Find(form, "TabPage2").Text)
            Assert.Equal(0, CType(run.Find(form, "TabControl1"), TabControl).SelectedIndex)
            Assert.Equal("btnReg", form.ActiveControl.Name)
            Assert.False(run.Find(form, "Label1").Visible)
            ' These are the bitmaps' own pixel sizes, not the boxes' sizes, so they pin which
            ' pictures are loaded.
            Assert.Equal(New System.Drawing.Size(345, 73), CType(run.Find(form, "PictureBox1"), PictureBox).Image.Size)
            Assert.Equal(New System.Drawing.Size(275, 141), CType(run.Find(form, "PictureBox2"), PictureBox).Image.Size)
            Assert.Equal(New System.Drawing.Size(275, 175), CType(run.Find(form, "PictureBox3"), PictureBox).Image.Size)

            run.Click(form, "btnClose")
            Assert.True(run.Closed())
        End Using
    End Sub
End Class
