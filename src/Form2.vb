''' <summary>
''' Reports a finished registration: the add-in's name and its destination folder.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "「" & frmAddinReg.m_AddinName & "」をアドインに登録しました。"
        Label2.Text = "登録先：" & frmAddinReg.m_AddInPath
    End Sub
End Class
