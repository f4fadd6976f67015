Imports System.Text

''' <summary>
''' Writes a small polygon shapefile (.shp, .shx, .dbf) for a test: one square per row, side 10,
''' the i-th at x = 10 * i, with character fields holding the row's values.
''' </summary>
Friend Module TestShapefile

    ''' <summary>
    ''' The function returns the .shp path. The .shx and .dbf files share its name, and each row
    ''' gives its values in the order of fields.
    ''' </summary>
    Public Function Write(ByVal folder As String, ByVal name As String, ByVal fields() As String, ByVal ParamArray rows()() As String) As String
        Dim shp As String = Path.Combine(folder, name & ".shp")
        Dim content As New List(Of Byte())
        For i As Integer = 0 To rows.Length - 1
            Dim x As Double = 10 * i
            Dim ms As New MemoryStream, w As New BinaryWriter(ms)
            ' The record content is written as the type 5, the box from x to x+10 by 0 to 10, one
            ' part, five points, and the part's first point index 0.
            w.Write(5) : w.Write(x) : w.Write(0.0) : w.Write(x + 10) : w.Write(10.0)
            w.Write(1) : w.Write(5) : w.Write(0)
            ' The ring closes on its first corner, so four corners take five points.
            For Each p As Double() In {New Double() {x, 0}, New Double() {x, 10}, New Double() {x + 10, 10}, New Double() {x + 10, 0}, New Double() {x, 0}}
                w.Write(p(0)) : w.Write(p(1))
            Next
            ' Each content block is 4+32+4+4+4+80 = 128 bytes.
            content.Add(ms.ToArray())
        Next
        Dim box() As Double = {0, 0, 10 * rows.Length, 10}
        ' Each record adds an 8-byte header, so two rows give 100 + 2 * 136 = 372 bytes.
        Dim shpLength As Integer = 100 + content.Sum(Function(c) 8 + c.Length)
        Using s As New BinaryWriter(File.Create(shp)), x As New BinaryWriter(File.Create(Path.ChangeExtension(shp, ".shx")))
            WriteHeader(s, shpLength, box)
            WriteHeader(x, 100 + 8 * rows.Length, box)
            Dim offset As Integer = 100
            For i As Integer = 0 To content.Count - 1
                ' The record number and content length are written big-endian, with lengths
                ' counted in 16-bit words, so 128 bytes is 64.
                WriteBigEndian(s, i + 1) : WriteBigEndian(s, content(i).Length \ 2) : s.Write(content(i))
                ' Each index entry holds the record offset in words: 50 for the first record and
                ' 118 for the second.
                WriteBigEndian(x, offset \ 2) : WriteBigEndian(x, content(i).Length \ 2)
                offset += 8 + content(i).Length
            Next
        End Using
        Using d As New BinaryWriter(File.Create(Path.ChangeExtension(shp, ".dbf")))
            d.Write(CByte(3)) : d.Write(New Byte() {126, 1, 1}) : d.Write(rows.Length)
            ' The header length counts 32 bytes, 32 per field, and the byte written after the
            ' fields. The record length is the leading byte of each row plus 20 per field, so
            ' three fields give 61.
            d.Write(CShort(32 + 32 * fields.Length + 1)) : d.Write(CShort(1 + 20 * fields.Length))
            d.Write(New Byte(19) {})
            For Each f As String In fields
                Dim fieldName(10) As Byte
                Encoding.ASCII.GetBytes(f).CopyTo(fieldName, 0)
                d.Write(fieldName) : d.Write(CByte(AscW("C"c))) : d.Write(0) : d.Write(CByte(20)) : d.Write(CByte(0)) : d.Write(New Byte(13) {})
            Next
            d.Write(CByte(&HD))
            For Each r As String() In rows
                d.Write(CByte(AscW(" "c)))
                For Each v As String In r
                    ' Values are padded to the 20-character field width.
                    d.Write(Encoding.ASCII.GetBytes(v.PadRight(20)))
                Next
            Next
            d.Write(CByte(&H1A))
        End Using
        Return shp
    End Function

    Private Sub WriteHeader(ByVal w As BinaryWriter, ByVal length As Integer, ByVal box() As Double)
        WriteBigEndian(w, 9994)
        w.Write(New Byte(19) {})
        ' The file length is stored big-endian in 16-bit words.
        WriteBigEndian(w, length \ 2)
        w.Write(1000) : w.Write(5)
        For Each v As Double In box
            w.Write(v)
        Next
        w.Write(New Byte(31) {})
    End Sub

    ''' <summary>
    ''' On a little-endian machine, reversing the BitConverter bytes writes the integer big-endian.
    ''' </summary>
    Private Sub WriteBigEndian(ByVal w As BinaryWriter, ByVal value As Integer)
        Dim b() As Byte = BitConverter.GetBytes(value)
        Array.Reverse(b)
        w.Write(b)
    End Sub

End Module
