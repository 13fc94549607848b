' Registers and unregisters an Excel add-in workbook by driving a hidden Excel instance through
' COM interop. The register handler starts Excel and stops if a conflicting add-in is installed.
' It then clears old copies through DeleteAddins, copies the .xlam from the program folder into
' Excel's library folder and installs it, and stores the name and path in public fields before
' showing Form2. The unregister handler warns when an Excel main window is open, then calls
' DeleteAddins with messages on. Once Excel has started, each exit path releases the local COM
' references through MRComObject and calls Quit, so no hidden Excel process is left behind.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop.Excel


Public Class frmAddinReg
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The separator character is stored as a String and joined into every path this form builds.
    ''' </summary>
    Private strPathSeparatorChar As String = System.IO.Path.DirectorySeparatorChar
    ''' <summary>
    ''' Filled only after a successful install, just before Form2 is shown.
    ''' </summary>
    Public m_AddinName As String
    Public m_AddInPath As String
    ''' <summary>
    ''' Title used to look up the entry in Excel's AddIns collection when uninstalling.
    ''' </summary>
    Private Const AddinName As String = "EXCEL DE 災害写真作成支援"
    ''' <summary>
    ''' Title of another add-in; if it is installed, registration is refused.
    ''' </summary>
    Private Const OtherAddinName As String = "EXCEL DE 寸法描画"

    ''' <summary>
    ''' Win32 FindWindow returns a window handle, or zero when no matching window exists.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Dim strAddinFile As String
        Dim xlAddin As Object = Nothing
        Dim strSourceFile As String
        Dim xlAddins As Object = Nothing
        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim xlBooks As Workbooks = Nothing

        Me.Cursor = Cursors.WaitCursor
        Me.Label1.Visible = True
        Me.Label1.Refresh()

        Try
            ' This starts a new out-of-process Excel; if that fails, the form closes with the
            ' exception text.
            xlApp = New ApplicationClass
        Catch exp As Exception
            Me.Cursor = Cursors.Default
            Me.Label1.Visible = False
            MessageBox.Show(exp.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End Try

        Try
            ' Indexing AddIns by a title that is not present throws, and the empty Catch treats
            ' that as not installed.
            If xlApp.AddIns(OtherAddinName).Installed Then
                xlApp.Quit()
                MRComObject(xlApp)
                Me.Cursor = Cursors.Default
                Me.Label1.Visible = False
                MessageBox.Show("既にEXCEL DE 寸法描画が登録されているため「EXCEL DE 災害写真作成支援」を登録できません。EXCEL DE 寸法描画を削除したうえで再試行して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End If
        Catch
        End Try

        Try
            ' The first cleanup runs with messages suppressed, and its result is ignored, so a
            ' failed delete does not stop registration.
            DeleteAddins(xlApp, False)

            xlBooks = xlApp.Workbooks
            ' Adds a blank workbook so the hidden instance has an open book before the add-in list
            ' is changed; the cleanup then runs a second time.
            xlBooks.Add(System.Reflection.Missing.Value)
            strSourceFile = My.Application.Info.DirectoryPath & strPathSeparatorChar & "EXCEL DE 災害写真作成支援.xlam"

            DeleteAddins(xlApp, False)

            ' LibraryPath is Excel's own add-in library folder, which is the install target.
            strAddinFile = xlApp.LibraryPath & strPathSeparatorChar & "EXCEL DE 災害写真作成支援.xlam"

            ' Overwrite is on, so a copy left behind by a failed delete is replaced instead of
            ' stopping the copy.
            My.Computer.FileSystem.CopyFile(strSourceFile, strAddinFile, True)

            Try
                xlAddins = xlApp.AddIns
                xlAddin = xlAddins.Add(Filename:=strAddinFile, CopyFile:=True)
                ' Setting Installed to True makes Excel load the add-in from now on.
                xlAddin.Installed = True
            Catch ex As Exception
                MRComObject(xlAddins)
                MRComObject(xlAddin)
                MRComObject(xlBooks)
                xlApp.Quit()
                MRComObject(xlApp)
                Me.Cursor = Cursors.Default
                Me.Label1.Visible = False
                MessageBox.Show("「EXCEL DE 災害写真作成支援」のアドイン登録に問題が発生した可能性があります。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End Try

            m_AddinName = AddinName
            m_AddInPath = xlApp.LibraryPath

            MRComObject(xlAddins)
            MRComObject(xlAddin)
            MRComObject(xlBooks)
            xlApp.Quit()
            MRComObject(xlApp)
            Me.Cursor = Cursors.Default
            Me.Label1.Visible = False
            ' Form2 opens modally only after Excel has been released, and this form closes when
            ' Form2 returns.
            Form2.ShowDialog()
            Me.Close()
        Catch exp As Exception
            Me.Cursor = Cursors.Default
            Me.Label1.Visible = False
            MRComObject(xlAddins)
            MRComObject(xlAddin)
            MRComObject(xlBooks)
            If xlApp IsNot Nothing Then
                xlApp.Quit()
                MRComObject(xlApp)
            End If
            MessageBox.Show(exp.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------------------------
    ' 機能概略 COMオブジェクトの解放
    '--------------------------------------------------------------------------------------------------------------------
    ' @param[in]    obj COMオブジェクト
    ' @param[out]   COMオブジェクト
    ' @return       なし
    '--------------------------------------------------------------------------------------------------------------------
    Public Sub MRComObject(Of T As Class)(ByRef objCom As T, Optional ByVal force As Boolean = True)
        ' objCom is ByRef, so the caller's variable is cleared. With force True,
        ' FinalReleaseComObject drops the runtime wrapper's count to zero. With force False, the
        ' count is decreased once and the remaining count is written to the console. Objects that
        ' are not COM objects are only set to Nothing.
        If objCom Is Nothing Then
            Return
        End If

        Try
            If System.Runtime.InteropServices.Marshal.IsComObject(objCom) Then
                If force = True Then
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(objCom)
                Else
                    Console.WriteLine(System.Runtime.InteropServices.Marshal.ReleaseComObject(objCom))
                End If
            End If
        Finally
            ' Runs even if the release throws, so the caller never keeps a reference to a released
            ' wrapper; the exception still propagates.
            objCom = Nothing
        End Try

    End Sub

    Private Sub frmAddinReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TabControl1.SelectedIndex = 0

        ' Re-parenting the label to the form lets it sit on top of the tab control as a busy
        ' notice.
        Label1.Parent = Me
        ' Centers the label horizontally: a client width of 400 and a label width of 120 give X =
        ' 140.
        Label1.Location = New System.Drawing.Point(CInt((ClientRectangle.Width - Label1.Width) / 2), Label1.Top)
        Label1.BringToFront()
        Label1.Visible = False
        btnReg.Select()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnUnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnReg.Click
        Dim intRet As Integer
        Dim dlgRet As DialogResult
        Dim dlgMsg As String

        dlgMsg = "Excelを開いている場合は、必ず閉じたうえで削除を実行してください。このまま削除を実行しますか？"
        ' The class name "XLMAIN" with no title matches any Excel main window.
        intRet = FindWindow("XLMAIN", vbNullString)

        ' Any nonzero handle converts to True, meaning Excel appears to be running.
        If intRet Then
            dlgRet = MessageBox.Show(dlgMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If dlgRet = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            ' Lets the form repaint where the message box was before the wait cursor is shown.
            System.Windows.Forms.Application.DoEvents()
        End If

        Dim xlApp As ApplicationClass = Nothing
        Dim xlBooks As Workbooks = Nothing

        Me.Cursor = Cursors.WaitCursor
        Me.Label1.Visible = True
        Me.Label1.Refresh()

        Try
            xlApp = New ApplicationClass
            xlBooks = xlApp.Workbooks
            xlBooks.Add(System.Reflection.Missing.Value)

            ' Runs with messages on, so the user sees either the removal notice or the
            ' not-registered notice.
            DeleteAddins(xlApp, True)

            MRComObject(xlBooks)
            xlApp.Quit()
            MRComObject(xlApp)
            Me.Cursor = Cursors.Default
            Me.Label1.Visible = False
            Me.Close()
        Catch exp As Exception
            Me.Cursor = Cursors.Default
            Me.Label1.Visible = False
            MRComObject(xlBooks)
            If xlApp IsNot Nothing Then
                xlApp.Quit()
                MRComObject(xlApp)
            End If
            MessageBox.Show(exp.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the .xlam from the user's roaming Microsoft\AddIns folder and from Excel's library
    ''' folder, then sets Installed to False on the AddIns entry. It returns False at the first
    ''' failed delete or when the entry lookup throws, and True otherwise.
    ''' </summary>
    Private Function DeleteAddins(ByVal xlApp As Microsoft.Office.Interop.Excel.Application, ByVal blnFlagMessage As Boolean) As Boolean
        Dim FilePath As String
        Dim strFileName As String
        Dim AddinItem As Object = Nothing

        FilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        ' Adds a trailing separator when missing, so "...\Roaming" becomes "...\Roaming\" before
        ' the subfolders are appended.
        If Not FilePath.Substring(FilePath.Length - 1, 1) = strPathSeparatorChar Then
            FilePath = FilePath & strPathSeparatorChar
        End If

        strFileName = FilePath & "Microsoft" & strPathSeparatorChar & "AddIns" & strPathSeparatorChar & "EXCEL DE 災害写真作成支援.xlam"
        If My.Computer.FileSystem.FileExists(strFileName) Then
            Try
                My.Computer.FileSystem.DeleteFile(strFileName)
            Catch exx As Exception
                MessageBox.Show(exx.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
        End If

        strFileName = xlApp.LibraryPath & strPathSeparatorChar & "EXCEL DE 災害写真作成支援.xlam"
        If My.Computer.FileSystem.FileExists(strFileName) Then
            Try
                My.Computer.FileSystem.DeleteFile(strFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
        Else
            ' When the file is not in LibraryPath, the other Program Files folder is tried.
            ' "(x86)" is tested first because "Program Files" is contained in it, so "...\Program
            ' Files (x86)\...\x.xlam" becomes "...\Program Files\...\x.xlam", and the reverse.
            If strFileName.Contains("Program Files (x86)") Then
                strFileName = strFileName.Replace("Program Files (x86)", "Program Files")
            ElseIf strFileName.Contains("Program Files") Then
                strFileName = strFileName.Replace("Program Files", "Program Files (x86)")
            End If
            If My.Computer.FileSystem.FileExists(strFileName) Then
                Try
                    My.Computer.FileSystem.DeleteFile(strFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End Try
            End If
        End If

        Try
            ' Looking up a title that is not in the collection throws, which is handled as not
            ' registered.
            AddinItem = xlApp.AddIns(AddinName)
            AddinItem.Installed = False
        Catch
            ' Hides the busy label before any message box can appear.
            Label1.Visible = False
            MRComObject(AddinItem)
            If blnFlagMessage Then
                MessageBox.Show("「EXCEL DE 災害写真作成支援」はアドインに登録されていない可能性があります。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return False
        End Try

        MRComObject(AddinItem)

        If blnFlagMessage Then
            MessageBox.Show("「EXCEL DE 災害写真作成支援」がアドインから削除されました。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return True

    End Function

    Private Sub frmAddinReg_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.btnReg.Select()
    End Sub

    Private Sub GroupBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox1.Paint
        ' The caption is measured so the border's top edge can pass through the middle of the
        ' text.
        Dim size As SizeF = e.Graphics.MeasureString(GroupBox1.Text, GroupBox1.Font)
        Dim half As Integer
        If GroupBox1.Text <> String.Empty Then
            ' A caption 18 pixels high gives half = 9; an empty caption uses a fixed offset of 5.
            half = CInt(size.Height / 2.0F)
        Else
            half = 5
        End If
        ' Clips out the caption area, starting 5 pixels in, so the etched border is not drawn
        ' across the text.
        e.Graphics.ExcludeClip(New System.Drawing.Rectangle(5, 0, CInt(size.Width), CInt(size.Height)))
        ControlPaint.DrawBorder3D(e.Graphics, 0, half, GroupBox1.Width, GroupBox1.Height - half, Border3DStyle.Etched)

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim hp As String
        hp = "http://www.vendor.example/software/excel_de_saigai/excel_de_saigai1.htm"
        Try
            Dim proc As New System.Diagnostics.Process()
            ' Process.Start hands the address to the shell's default handler, and any failure is
            ' silently ignored. On Unix it goes to xdg-open itself, as Mono's shell execute returns
            ' before running it.
            proc.StartInfo.FileName = hp
            If Environment.OSVersion.Platform = PlatformID.Unix Then proc.StartInfo = New ProcessStartInfo("xdg-open", hp) With {.UseShellExecute = False}
            proc.Start()

        Catch
        End Try
    End Sub
End Class
