' Build tool: turns the pages' markup text (PageMarkup.txt) into a Win32 .res file holding it as
' the string resource 101 that TemplateControl.ReadStringResource finds.
' Usage: MakeRes <markup.txt> <out.res>
Module MakeRes
    Sub Main(ByVal args() As String)
        Dim data As Byte() = System.IO.File.ReadAllBytes(args(0))
        Using w As New System.IO.BinaryWriter(System.IO.File.Create(args(1)))
            ' Empty leading entry
            w.Write(New Byte() {0, 0, 0, 0, &H20, 0, 0, 0, &HFF, &HFF, 0, 0, &HFF, &HFF, 0, 0})
            w.Write(New Byte(15) {})
            ' DataSize, HeaderSize, type 0xEBB, name 101, DataVersion, MemoryFlags, LanguageId, Version, Characteristics
            w.Write(data.Length)
            w.Write(32)
            w.Write(&HEBBFFFFUI)
            w.Write(&H65FFFFUI)
            w.Write(0)
            w.Write(CShort(&H30))
            w.Write(CShort(0))
            w.Write(0)
            w.Write(0)
            w.Write(data)
            w.Write(New Byte((4 - data.Length Mod 4) Mod 4 - 1) {})
        End Using
    End Sub
End Module
