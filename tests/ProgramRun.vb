Imports System.Reflection
Imports Microsoft.Office.Interop.Excel

' Starts the tool as a user does, in an application domain of its own whose entry is the tool's
' executable, with Excel's stand-in and the user's folders in a new profile. Made in that domain
' by Create, it works the tool's windows there as a user would.
Public Class ProgramRun
    Inherits MarshalByRefObject
    Implements IDisposable

    Public Const AddinName As String = "EXCEL DE 災害写真作成支援"
    Public Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(ProgramRun).Assembly.Location)
    Public Shared ReadOnly SourceFile As String = Path.Combine(Folder, AddinName & ".xlam")
    Public ReadOnly Property Profile As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Public ReadOnly Property UserAddinFile As String = Path.Combine(Profile, "config", "Microsoft", "AddIns", AddinName & ".xlam")
    Private ReadOnly m_Clicks As New Dictionary(Of Form, ManualResetEvent)
    Private m_Thread As Thread

    Public Shared Function Create() As ProgramRun
        Dim domain = AppDomain.CreateDomain("tool", Nothing, New AppDomainSetup With {.ApplicationBase = Folder})
        Return CType(domain.CreateInstanceFromAndUnwrap(GetType(ProgramRun).Assembly.Location, GetType(ProgramRun).FullName), ProgramRun)
    End Function

    Public Sub New()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Profile, "config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Profile, "data"))
        File.WriteAllText(SourceFile, "xlam")
    End Sub

    ' Excel as the next run of the tool finds it.
    Public Shared Function Excel() As Application
        Return New ApplicationClass
    End Function

    Public Function Start() As Form
        m_Thread = New Thread(Sub() AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(Folder, "WindowsApplication1.exe")))
        m_Thread.SetApartmentState(ApartmentState.STA)
        m_Thread.Start()
        Return WaitFor("frmAddinReg")
    End Function

    ' The shown window of that name or, for a message box, that type.
    Public Function WaitFor(name As String) As Form
        For i = 1 To 300
            Dim found = System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToArray().FirstOrDefault(Function(f) f.Visible AndAlso f.IsHandleCreated AndAlso (f.Name = name OrElse f.GetType().Name = name))
            If found IsNot Nothing Then Return found
            Thread.Sleep(100)
        Next
        Throw New TimeoutException("no window " & name)
    End Function

    Public Function Find(form As Form, name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    ' A user clicks in a window again once it has answered the last click.
    Public Sub Click(form As Form, buttonName As String)
        Dim button = CType(Find(form, buttonName), Button)
        If m_Clicks.ContainsKey(form) Then m_Clicks(form).WaitOne(30000)
        Dim answered As New ManualResetEvent(False)
        m_Clicks(form) = answered
        form.BeginInvoke(New MethodInvoker(Sub()
                                               button.PerformClick()
                                               answered.Set()
                                           End Sub))
    End Sub

    ' Answers the next message box and returns its text.
    Public Function Answer(result As DialogResult) As String
        Dim box = WaitFor("MessageBoxForm")
        Dim button = box.Controls.OfType(Of Button).Single(Function(b) b.Text = result.ToString())
        box.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    Public Function Closed() As Boolean
        Return m_Thread.Join(30000)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Thread IsNot Nothing AndAlso m_Thread.IsAlive Then
            For Each form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Reverse().ToArray()
                form.BeginInvoke(New MethodInvoker(AddressOf form.Close))
            Next
            m_Thread.Join(10000)
        End If
        Directory.Delete(Profile, True)
    End Sub
End Class
