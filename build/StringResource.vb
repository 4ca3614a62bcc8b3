' Writes args(0), the page's string resource text, as the Win32 resource file args(1): an empty entry of
' 32 bytes, then one entry of type 0xEBB and id 101 (language 0) holding the bytes, as ASP.NET reads it.
Module StringResource
    Sub Main(args As String())
        Dim data As Byte() = System.IO.File.ReadAllBytes(args(0))
        Using w As New System.IO.BinaryWriter(System.IO.File.Create(args(1)))
            WriteHeader(w, 0, 0, 0, 0)
            WriteHeader(w, data.Length, &HEBB, 101, &H30)
            w.Write(data)
            w.Write(New Byte(3) {}, 0, (4 - data.Length Mod 4) Mod 4)
        End Using
    End Sub

    Private Sub WriteHeader(w As System.IO.BinaryWriter, size As Integer, type As Integer, id As Integer, flags As Integer)
        w.Write(size)
        w.Write(32)
        w.Write(CUShort(&HFFFF)) : w.Write(CUShort(type))
        w.Write(CUShort(&HFFFF)) : w.Write(CUShort(id))
        w.Write(0)
        w.Write(CUShort(flags)) : w.Write(CUShort(0))
        w.Write(0) : w.Write(0)
    End Sub
End Module
