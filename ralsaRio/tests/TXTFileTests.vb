''' <summary>
''' Tests how TXTFile loads a delimited text file into a DataTable, depending on its encoding
''' setting, header flag and delimiter, and how a load fails. Load writes the lines joined by CRLF
''' in the given encoding into a new folder and calls LoadTable once. Cells flattens each row to its
''' values joined by "|", so a whole table compares as one string array.
''' </summary>
Public Class TXTFileTests

    Private Function Load(ByVal encoding As Text.Encoding, ByVal setting As String, ByVal hasHeader As Boolean, ByVal delimiter As TXTFile.CharDelimiter, ByVal ParamArray lines As String()) As TXTFile
        Dim folder As String = NewFolder()
        ' The bytes on disk follow the encoding argument, while EncodingSet only tells TXTFile how
        ' to read them. The two are set separately, as in the Utf8 case below.
        File.WriteAllText(Path.Combine(folder, "t.txt"), String.Join(vbCrLf, lines), encoding)
        Dim table As New TXTFile With {.Path = folder, .FullName = "t.txt", .EncodingSet = setting, .HasHeader = hasHeader, .FieldDelimiter = delimiter}
        table.LoadTable()
        Return table
    End Function

    Private Function Cells(ByVal table As TXTFile) As String()
        Return table.Table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    <Fact>
    Public Sub AnsiTablesTakeTheHeaderWhenAsked()
        Dim table As TXTFile = Load(Text.Encoding.Default, "ANSI", True, TXTFile.CharDelimiter.Tab, "id" & vbTab & "name", "1" & vbTab & "City", "2" & vbTab & "Harbour")
        Assert.Equal({"id", "name"}, table.Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal({"1|City", "2|Harbour"}, Cells(table))

        ' Without a header, the first line becomes a row, and the text is plain ASCII, so reading
        ' a Default-encoded file as Utf8 gives the same cells.
        table = Load(Text.Encoding.Default, "Utf8", False, TXTFile.CharDelimiter.Tab, "1" & vbTab & "City", "2" & vbTab & "Harbour")
        Assert.Equal({"1|City", "2|Harbour"}, Cells(table))
    End Sub

    <Fact>
    Public Sub AnotherDelimiterSplitsAndTheLastColumnKeepsTheRest()
        Dim table As TXTFile = Load(Text.Encoding.Default, "ansi", True, TXTFile.CharDelimiter.SemiColon, "a;b", "1;2;3")
        ' The header "a;b" makes two columns, so in "1;2;3" the second column takes everything
        ' after the first delimiter: "2;3".
        Assert.Equal({"1|2;3"}, Cells(table))
    End Sub

    <Fact>
    Public Sub UnicodeTablesAlwaysTakeTheHeaderAndReplaceEscapes()
        ' The "unicode" setting takes the header even though HasHeader is False. The escape \n
        ' comes back as a line feed, and \t comes back as a comma, the delimiter of this table.
        Dim table As TXTFile = Load(Text.Encoding.Unicode, "unicode", False, TXTFile.CharDelimiter.Comma, "id,text", "1,one\ntwo\tthree")
        Assert.Equal("text", table.Table.Columns(1).ColumnName)
        Assert.Equal({"1|one" & vbLf & "two,three"}, Cells(table))
    End Sub

    <Fact>
    Public Sub ALineWithFewerFieldsFailsTheLoad()
        Dim table As TXTFile = Load(Text.Encoding.Default, "ANSI", True, TXTFile.CharDelimiter.Tab, "a" & vbTab & "b" & vbTab & "c", "1" & vbTab & "2" & vbTab & "3", "4" & vbTab & "5", "6" & vbTab & "7" & vbTab & "8")
        ' The third line has only two fields against three columns, so a second LoadTable also
        ' fails and leaves Table as Nothing.
        Assert.False(table.LoadTable())
        Assert.Null(table.Table)

        ' A single line is the header or the only row, and an empty file gives no table.
        Assert.Empty(Cells(Load(Text.Encoding.Default, "ANSI", True, TXTFile.CharDelimiter.Tab, "a" & vbTab & "b")))
        table = Load(Text.Encoding.Default, "ANSI", False, TXTFile.CharDelimiter.Tab, "1" & vbTab & "City")
        Assert.Equal({"1|City"}, Cells(table))
        Assert.False(Load(Text.Encoding.Default, "ANSI", True, TXTFile.CharDelimiter.Tab, "").LoadTable())

        ' A file that cannot be read after one that could keeps no table.
        table.FullName = "missing.txt"
        Assert.False(table.LoadTable())
        Assert.Null(table.Table)
    End Sub

    <Fact>
    Public Sub SearchStringLooksInTheFileNamedByFullName()
        Dim name As String = Path.Combine(NewFolder(), "data0.txt")
        File.WriteAllLines(name, {"data/sceneassets/kit/kit_45_0_0.rx3", "data/sceneassets/kit/kit_111_0_0.rx3"})
        ' FullName here is a full path and Path is left unset.
        Dim list As New TXTFile With {.FullName = name}
        ' The search text only has to match part of a line, since each line also holds the folder
        ' names.
        Assert.True(list.SearchString("kit_111_0_0.rx3"))
        Assert.False(list.SearchString("kit_111_1_0.rx3"))
    End Sub

End Class
