' Stand-in for the Windows Scripting.FileSystemObject COM class, which this machine lacks.
' CreateObject("Scripting.FileSystemObject") finds it by its ProgId. It holds only the members
' that the calculator calls and does their work with System.IO.
<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    Public Function FileExists(ByVal filespec As String) As Boolean
        Return System.IO.File.Exists(filespec)
    End Function

    ''' <summary>
    ''' As the real class, a file that is not there is an error.
    ''' </summary>
    Public Function GetFile(ByVal filespec As String) As FileEntry
        If Not System.IO.File.Exists(filespec) Then Throw New System.IO.FileNotFoundException("File not found", filespec)
        Return New FileEntry(New System.IO.FileInfo(filespec))
    End Function

    Public Class FileEntry
        Private ReadOnly info As System.IO.FileInfo

        Friend Sub New(ByVal file As System.IO.FileInfo)
            info = file
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return info.FullName
            End Get
        End Property

        Public ReadOnly Property DateCreated As Date
            Get
                Return info.CreationTime
            End Get
        End Property

        Public ReadOnly Property DateLastAccessed As Date
            Get
                Return info.LastAccessTime
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return info.LastWriteTime
            End Get
        End Property
    End Class
End Class
