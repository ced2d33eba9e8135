''' <summary>
''' Writes the file of the first argument as the Win32 resource 101 of type RCDATA into the .res
''' file of the second: an empty 32-byte entry, then the resource's header, data and padding.
''' </summary>
Module MarkupResource
    Sub Main(ByVal args() As String)
        Dim data As Byte() = IO.File.ReadAllBytes(args(0))
        Using writer As New IO.BinaryWriter(IO.File.Create(args(1)))
            For Each entry As Byte() In {New Byte() {}, data}
                Dim empty As Boolean = entry.Length = 0
                writer.Write(entry.Length)
                writer.Write(32)
                writer.Write(&HFFFFUS) : writer.Write(If(empty, 0US, 10US))
                writer.Write(&HFFFFUS) : writer.Write(If(empty, 0US, 101US))
                writer.Write(0) : writer.Write(0US) : writer.Write(0US) : writer.Write(0) : writer.Write(0)
                writer.Write(entry)
                writer.Write(New Byte((4 - entry.Length Mod 4) Mod 4 - 1) {})
            Next
        End Using
    End Sub
End Module
