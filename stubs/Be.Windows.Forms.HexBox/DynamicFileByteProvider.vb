' Stand-in for the Be.Windows.Forms.HexBox control library, which no registry here serves.
' Reads a file's bytes for the HexBox. A file opened with isReadOnly False must be writable.
Public Class DynamicFileByteProvider

    Friend ReadOnly Bytes As Byte()

    Public Sub New(fileName As String, isReadOnly As Boolean)
        Using stream As New FileStream(fileName, FileMode.Open,
                                       If(isReadOnly, FileAccess.Read, FileAccess.ReadWrite), FileShare.ReadWrite)
            Bytes = New BinaryReader(stream).ReadBytes(CInt(stream.Length))
        End Using
    End Sub
End Class
