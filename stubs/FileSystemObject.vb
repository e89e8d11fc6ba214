' Stand-in for the COM class Scripting.FileSystemObject, which FControl.MD5 makes with
' CreateObject; there is no COM here. It holds GetFile, the one member that is called.
<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    ''' <summary>
    ''' The file at FilePath; a missing file throws, as the COM method does.
    ''' </summary>
    Public Function GetFile(ByVal FilePath As String) As System.IO.FileInfo
        If Not System.IO.File.Exists(FilePath) Then Throw New System.IO.FileNotFoundException("File not found", FilePath)
        Return New System.IO.FileInfo(FilePath)
    End Function

End Class
