' Stand-in for Scripting.FileSystemObject of the Windows scripting runtime, which is not to be
' had here (no COM). It holds only what Form1 calls and does the work through System.IO:
' folders list their subfolders and files by name, and a file renames itself when its Name is
' set. A missing folder or file, or a rename onto a name that is taken, raises an error.
Namespace Scripting

    <Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        Public Function GetFolder(ByVal path As String) As Folder
            If Not IO.Directory.Exists(path) Then Throw New IO.DirectoryNotFoundException("Path not found: " & path)
            Return New Folder(New IO.DirectoryInfo(path))
        End Function

        Public Function GetFile(ByVal path As String) As File
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("File not found: " & path)
            Return New File(New IO.FileInfo(path))
        End Function

    End Class

    Public Class Folder

        Private ReadOnly info As IO.DirectoryInfo

        Friend Sub New(ByVal info As IO.DirectoryInfo)
            Me.info = info
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return info.Name
            End Get
        End Property

        Public ReadOnly Property SubFolders As IEnumerable
            Get
                Return info.GetDirectories().OrderBy(Function(d) d.Name, StringComparer.OrdinalIgnoreCase).Select(Function(d) New Folder(d))
            End Get
        End Property

        Public ReadOnly Property Files As IEnumerable
            Get
                Return info.GetFiles().OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase).Select(Function(f) New File(f))
            End Get
        End Property

    End Class

    Public Class File

        Private ReadOnly info As IO.FileInfo

        Friend Sub New(ByVal info As IO.FileInfo)
            Me.info = info
        End Sub

        Public Property Name As String
            Get
                Return info.Name
            End Get
            Set(ByVal value As String)
                info.MoveTo(IO.Path.Combine(info.DirectoryName, value))
            End Set
        End Property

    End Class

End Namespace
