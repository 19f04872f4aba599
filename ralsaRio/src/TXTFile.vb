Imports System.IO
Imports System.Text

''' <summary>
''' Set Path, FullName, HasHeader, FieldDelimiter and EncodingSet before calling LoadTable. The
''' readers open Path &amp; "\" &amp; FullName, while SearchString opens FullName alone.
''' </summary>
Public Class TXTFile
    ''' <summary>Fullname of the Textfile (Filename + Extension)</summary>
    Public Property FullName As String
    ''' <summary>Path of the Textfile</summary>
    Public Property Path As String
    ''' <summary>Is the Textfile compressed?</summary>
    Public Property IsCompressed As Boolean
    ''' <summary>Is there a Header saved in the Textfile (first line)?</summary>
    Public Property HasHeader As Boolean = True
    ''' <summary>What kind of char is the FieldDelimiter? Default is Tab</summary>
    Public Property FieldDelimiter As CharDelimiter = CharDelimiter.Tab
    ''' <summary>What kind of encoding is set? (Ansi, Plain, Unicode, UTF8)</summary>
    Public Property EncodingSet As String = "ANSI"
    ''' <summary>Read all fields of the Textfile and save them as a Datatable (also the Header, if there is one)</summary>
    Public Property Table As DataTable

    ''' <summary>
    ''' The values are character codes, and ChrW turns them into the delimiter. [nothing] gives a
    ''' NUL character.
    ''' </summary>
    Public Enum CharDelimiter
        [nothing] = 0
        Asterisk = 42
        BackSlash = 92
        Slash = 47
        Space = 32
        Tab = 9
        Colon = 58
        SemiColon = 59
        Comma = 44
    End Enum
    ''' <summary>Load the table, and call the correct function for loading
    ''' due to the choosen encoding settings</summary>
    Public Function LoadTable() As Boolean
        ' Matching is exact and case-sensitive for the listed spellings. Anything else, such as
        ' "Utf8", is read as ANSI.
        Select Case EncodingSet
            Case "Ansi", "ansi", "ANSI", "PlainText"
                Table = ReadANSITable()
            Case "Unicode", "unicode", "UNICODE", "UTF8", "UTF8Encoding"
                Table = ReadUnicodeTable()
            Case Else
                Table = ReadANSITable()
        End Select
        ' A reader gives Nothing for a missing, empty or unreadable file, so no earlier or half-read
        ' table is kept.
        If Table IsNot Nothing Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>Search in a Textfile for a given string</summary>
    Public Function SearchString(ByVal SearchingString As String) As Boolean
        ' The file is opened before the Try, so an error opening it reaches the caller. Errors
        ' while reading return False.
        Dim fs As New StreamReader(FullName)
        Dim line As String
        Try
            While fs.Peek <> -1
                line = fs.ReadLine
                ' InStr is 1-based and gives 0 when the string is not found. An empty search
                ' string matches any non-empty line.
                If InStr(line, SearchingString) <> 0 Then
                    fs.Close()
                    Return True
                End If
            End While
            fs.Close()
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>Read the Textfile, and if the line have enough fields(there is one if a Fielddelimiter)
    ''' combine each of them in one field of the datatable</summary>
    Private Function ReadANSITable() As DataTable
        Dim row As DataRow
        Dim fieldCount As Integer
        Dim rowCount As Integer
        Dim line As String
        Dim FieldCounter As Integer
        Dim fs As StreamReader
        Dim fieldList() As String
        Dim fieldData As String
        Dim nextFieldSeparator As Integer
        Dim fieldStart As Integer
        Dim fieldLen As Integer
        Try
            fs = New StreamReader(Path & "\" & FullName, Encoding.Default)
            line = fs.ReadLine
            ' An empty file returns Nothing.
            If line Is Nothing Then
                Return Nothing
            End If
            ' The column count is the number of delimiters in the first line plus one, so "a,b,c"
            ' gives 3. Every later line is split to that count.
            FieldCounter = 1
            For fieldCount = 0 To line.Length - 1
                If line.Substring(fieldCount, 1) = ChrW(FieldDelimiter) Then
                    FieldCounter = FieldCounter + 1
                End If
            Next
            Table = New Data.DataTable
            Table.Clear()
            Table.BeginLoadData()
            For fieldCount = 0 To FieldCounter - 1
                Table.Columns.Add()
            Next
            rowCount = 0
            ' The first line is already read, and rowCount acts as a flag so the first pass reuses
            ' it, also when it is the only line.
            While rowCount = 0 Or fs.Peek <> -1
                If rowCount <> 0 Then
                    line = fs.ReadLine
                End If
                ReDim fieldList(FieldCounter - 1)
                fieldStart = 0
                For fieldCount = 0 To FieldCounter - 1 - 1
                    ' A line with fewer delimiters than the first makes IndexOf return -1.
                    ' Substring then throws and the whole read returns Nothing.
                    nextFieldSeparator = line.IndexOf(ChrW(FieldDelimiter), fieldStart)
                    fieldLen = nextFieldSeparator - fieldStart
                    fieldData = line.Substring(fieldStart, fieldLen)
                    fieldStart = nextFieldSeparator + 1
                    fieldList(fieldCount) = fieldData
                    If rowCount = 0 Then
                        If HasHeader = True Then
                            Table.Columns.Item(fieldCount).ColumnName = fieldList(fieldCount)
                        End If
                    End If
                Next
                ' Everything after the last expected delimiter, including any extra delimiters,
                ' goes into the final column.
                fieldData = line.Substring(fieldStart)
                fieldList(FieldCounter - 1) = fieldData

                If rowCount = 0 And HasHeader = True Then
                    ' After the loop fieldCount equals FieldCounter - 1, so this names the last
                    ' column.
                    Table.Columns.Item(fieldCount).ColumnName = fieldData
                End If
                ' With a header the first line only names the columns; without one, it becomes the
                ' first data row.
                If rowCount > 0 Or HasHeader = False Then
                    row = Table.NewRow
                    row.ItemArray = fieldList
                    Table.Rows.Add(row)
                End If
                rowCount = 1
            End While

            Table.EndLoadData()
            fs.Close()
        Catch ex As Exception
            Return Nothing
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try
        Return Table
    End Function

    ''' <summary>Read the Textfile, and if the line have enough fields(there is one if a Fielddelimiter)
    ''' combine each of them in one field of the datatable</summary>
    Function ReadUnicodeTable() As DataTable
        Dim row As DataRow
        Dim fieldCount As Integer
        Dim rowCount As Integer
        Dim line As String
        Dim FieldCounter As Integer
        Dim fs As StreamReader
        Dim fieldList() As String
        Dim fieldData As String
        Dim nextFieldSeparator As Integer
        Dim fieldStart As Integer
        Dim fieldLen As Integer
        Try
            ' File handling matches ReadANSITable. This reader differs by reading UTF-8 unless a byte
            ' order mark says otherwise, by replacing escapes and by always taking the first line as
            ' the header, ignoring HasHeader.
            fs = New StreamReader(Path & "\" & FullName)
            line = fs.ReadLine

            If line Is Nothing Then
                Return Nothing
            End If
            FieldCounter = 1

            For fieldCount = 0 To line.Length - 1
                If line.Substring(fieldCount, 1) = ChrW(FieldDelimiter) Then
                    FieldCounter = FieldCounter + 1
                End If
            Next
            Table = New Data.DataTable
            Table.Clear()
            Table.BeginLoadData()
            For fieldCount = 0 To FieldCounter - 1
                Table.Columns.Add()
            Next
            rowCount = 0
            While rowCount = 0 Or fs.Peek <> -1
                If rowCount <> 0 Then
                    line = fs.ReadLine
                End If
                ReDim fieldList(FieldCounter - 1)
                fieldStart = 0
                For fieldCount = 0 To FieldCounter - 1 - 1
                    nextFieldSeparator = line.IndexOf(ChrW(FieldDelimiter), fieldStart)
                    fieldLen = nextFieldSeparator - fieldStart
                    fieldData = line.Substring(fieldStart, fieldLen)
                    ' VB strings have no escapes, so "\n" below is a literal backslash and n. "\n"
                    ' and "\r" become line feed and carriage return, and "\t" becomes the
                    ' delimiter, not a tab.
                    fieldStart = nextFieldSeparator + 1
                    'Replacing escape sequence in single file section
                    fieldList(fieldCount) = fieldData.Replace("\n", Chr(10)).Replace("\r", Chr(13)).Replace("\t", ChrW(FieldDelimiter))
                    If rowCount = 0 Then
                        ' The first line always supplies the column names here.
                        Table.Columns.Item(fieldCount).ColumnName = fieldList(fieldCount)
                    End If
                Next
                'Proceeding to find the replaced escape sequence for, last fields in single line
                fieldData = line.Substring(fieldStart).Replace("\n", Chr(10)).Replace("\r", Chr(13)).Replace("\t", ChrW(FieldDelimiter))
                fieldList(FieldCounter - 1) = fieldData

                If rowCount = 0 Then
                    Table.Columns.Item(fieldCount).ColumnName = fieldData
                End If
                ' The first line is never added as a data row.
                If rowCount > 0 Then
                    row = Table.NewRow
                    row.ItemArray = fieldList
                    Table.Rows.Add(row)
                End If
                rowCount = 1
            End While
            Table.EndLoadData()
            fs.Close()
        Catch ex As Exception
            Return Nothing
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try

        'Return the Read datatable
        Return Table
    End Function

End Class
