' Stand-in for System.Drawing.Image.FromFile, compiled into MyTravels so that the forms' calls to
' Image.FromFile bind here. Under Mono, Image.FromFile does not map a path joined with "\" even with
' MONO_IOMAP=all; this reads the file through managed IO, which does, and decodes it with
' System.Drawing.Image.FromStream. The file is read whole, so it is not held open.
Public Class Image
    Public Shared Function FromFile(ByVal filename As String) As System.Drawing.Image
        Return System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(filename)))
    End Function
End Class
