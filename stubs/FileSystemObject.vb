' Stand-in for the Windows Script Runtime's COM class Scripting.FileSystemObject, which
' CreateObject can't make where there is no COM: it finds this class by its ProgId.
' Only FileExists, the one member the program calls, doing the real check.
<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    Public Function FileExists(ByVal FileSpec As String) As Boolean
        Return System.IO.File.Exists(FileSpec)
    End Function
End Class
