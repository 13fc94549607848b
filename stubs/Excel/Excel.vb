' Stand-in for Excel's interop assembly: Excel is a host program that can't run here, so this keeps
' only what frmAddinReg calls. Its add-in list (each add-in's file and whether it is installed) lives
' in a plain text file in the user's profile, beside its LibraryPath folder.

Public Class Application
    Private ReadOnly m_Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Excel")

    Public ReadOnly Property AddIns As New AddIns(Path.Combine(m_Folder, "AddIns.txt"))
    Public ReadOnly Property Workbooks As New Workbooks
    Public ReadOnly Property LibraryPath As String = Directory.CreateDirectory(Path.Combine(m_Folder, "Library")).FullName

    ' Excel writes its add-in settings when it quits.
    Public Sub Quit()
        AddIns.Save()
    End Sub
End Class

Public Class ApplicationClass
    Inherits Application
End Class

Public Class Workbooks
    ' Excel opens a blank workbook here; the stand-in keeps no workbooks.
    Public Sub Add(Template As Object)
    End Sub
End Class

Public Class AddIns
    Private ReadOnly m_ListFile As String
    Private ReadOnly m_Items As New List(Of AddIn)

    Friend Sub New(listFile As String)
        m_ListFile = listFile
        If File.Exists(listFile) Then
            For Each line In File.ReadAllLines(listFile)
                Dim fields = line.Split(ControlChars.Tab)
                m_Items.Add(New AddIn(fields(1)) With {.Installed = Boolean.Parse(fields(0))})
            Next
        End If
    End Sub

    ' The add-in whose title (its file's name without the extension) is Index; throws when none is listed.
    Default Public ReadOnly Property Item(Index As Object) As AddIn
        Get
            Dim found = m_Items.FirstOrDefault(Function(a) a.Title = CStr(Index))
            If found Is Nothing Then Throw New System.Runtime.InteropServices.COMException("AddIns(" & CStr(Index) & ") is not listed.")
            Return found
        End Get
    End Property

    Public Function Add(Filename As String, Optional CopyFile As Object = Nothing) As AddIn
        Dim found = m_Items.FirstOrDefault(Function(a) a.FullName = Filename)
        If found Is Nothing Then
            found = New AddIn(Filename)
            m_Items.Add(found)
        End If
        Return found
    End Function

    Friend Sub Save()
        File.WriteAllLines(m_ListFile, m_Items.Select(Function(a) a.Installed & ControlChars.Tab & a.FullName))
    End Sub
End Class

Public Class AddIn
    Friend ReadOnly Property FullName As String
    Public Property Installed As Boolean

    Friend Sub New(fileName As String)
        FullName = fileName
    End Sub

    Friend ReadOnly Property Title As String
        Get
            Return Path.GetFileNameWithoutExtension(FullName)
        End Get
    End Property
End Class
