Imports System.IO.Compression
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Stand-in for the game's archive tool (fifafs-win / FifaFS.exe), written from the calls that
''' ralsaRio.FifaFSWorker makes. Its archives have its own plain layout: "BIGS", the entry count,
''' each entry's offset, size and name, then the data; a compressed entry is a GZip stream. The
''' index dataN.bh beside dataN.big lists each entry's name, offset and size, a line each.
''' </summary>
Module Program

    Function Main(ByVal args As String()) As Integer
        Try
            If args.Length > 0 AndAlso Not args(0).StartsWith("-") Then
                ' A script: each line is one command.
                For Each line As String In File.ReadAllLines(args(0))
                    If line.Trim <> "" AndAlso RunCommand(SplitLine(line)) <> 0 Then Return 1
                Next
                Return 0
            End If
            Return RunCommand(args)
        Catch ex As Exception
            Console.Error.WriteLine("FifaFS: " & ex.Message)
            Return 1
        End Try
    End Function

    Function RunCommand(ByVal args As String()) As Integer
        Dim counts As New Dictionary(Of String, Integer) From {
            {"-l", 3}, {"-e", 4}, {"-ar", 4}, {"-del", 3}, {"-createbig", 2}, {"-makebh", 2},
            {"-delfrombh", 3}, {"-compress", 2}, {"-decompress", 2}, {"-fix", 2}}
        If args.Length = 0 OrElse Not counts.ContainsKey(args(0)) OrElse args.Length < counts(args(0)) Then
            Console.Error.WriteLine("usage: FifaFS -l|-e|-ar|-del|-createbig|-makebh|-delfrombh|-compress|-decompress|-fix arguments, or FifaFS script")
            Return 2
        End If

        Dim entries As Dictionary(Of String, Byte())
        Dim data As Byte()
        Select Case args(0)
            Case "-l"
                File.WriteAllLines(args(2), ReadBig(args(1)).Keys)
            Case "-e"
                File.WriteAllBytes(args(3), ReadBig(args(1))(EntryName(args(2))))
            Case "-ar"
                entries = ReadBig(args(1))
                data = File.ReadAllBytes(args(3))
                If args(2).EndsWith("|c") Then
                    data = Compress(data)
                    args(2) = args(2).Substring(0, args(2).Length - 2)
                End If
                entries(EntryName(args(2))) = data
                WriteBig(args(1), entries)
            Case "-del"
                entries = ReadBig(args(1))
                entries.Remove(EntryName(args(2)))
                WriteBig(args(1), entries)
            Case "-createbig"
                WriteBig(args(1), New Dictionary(Of String, Byte()))
            Case "-makebh"
                MakeBH(args(1))
            Case "-delfrombh"
                Dim bh As String = Path.ChangeExtension(args(1), ".bh")
                File.WriteAllLines(bh, File.ReadAllLines(bh).Where(Function(line) Not String.Equals(line.Split(ControlChars.Tab)(0), EntryName(args(2)), StringComparison.OrdinalIgnoreCase)))
            Case "-compress"
                File.WriteAllBytes(args(1), Compress(File.ReadAllBytes(args(1))))
            Case "-decompress"
                data = File.ReadAllBytes(args(1))
                If data.Length > 1 AndAlso data(0) = &H1F AndAlso data(1) = &H8B Then File.WriteAllBytes(args(1), Decompress(data))
            Case "-fix"
                Fix(args(1))
        End Select
        Return 0
    End Function

    ''' <summary>Entry names are kept with forward slashes and found whatever their case.</summary>
    Function EntryName(ByVal name As String) As String
        Return name.Replace("\", "/")
    End Function

    ''' <summary>The table of an archive: name, offset and size of each entry, in file order.</summary>
    Function ReadTable(ByVal big As String) As List(Of Tuple(Of String, Long, Long))
        Dim table As New List(Of Tuple(Of String, Long, Long))
        Using reader As New BinaryReader(File.OpenRead(big))
            If Encoding.ASCII.GetString(reader.ReadBytes(4)) <> "BIGS" Then Throw New InvalidDataException(big & " is not an archive.")
            For counter As Integer = 1 To reader.ReadInt32()
                Dim offset As Long = reader.ReadInt64()
                Dim size As Long = reader.ReadInt64()
                table.Add(Tuple.Create(reader.ReadString(), offset, size))
            Next
        End Using
        Return table
    End Function

    Function ReadBig(ByVal big As String) As Dictionary(Of String, Byte())
        Dim entries As New Dictionary(Of String, Byte())(StringComparer.OrdinalIgnoreCase)
        Dim data As Byte() = File.ReadAllBytes(big)
        For Each entry In ReadTable(big)
            Dim bytes(CInt(entry.Item3) - 1) As Byte
            Array.Copy(data, entry.Item2, bytes, 0, entry.Item3)
            entries(entry.Item1) = bytes
        Next
        Return entries
    End Function

    Sub WriteBig(ByVal big As String, ByVal entries As Dictionary(Of String, Byte()))
        Dim offset As Long = 8
        For Each name As String In entries.Keys
            ' Each name is written after a length prefix of one byte, or two from 128 bytes on.
            offset += 16 + Encoding.UTF8.GetByteCount(name) + If(Encoding.UTF8.GetByteCount(name) < 128, 1, 2)
        Next
        Using writer As New BinaryWriter(File.Create(big))
            writer.Write(Encoding.ASCII.GetBytes("BIGS"))
            writer.Write(entries.Count)
            For Each entry In entries
                writer.Write(offset)
                writer.Write(CLng(entry.Value.Length))
                writer.Write(entry.Key)
                offset += entry.Value.Length
            Next
            For Each entry In entries
                writer.Write(entry.Value)
            Next
        End Using
    End Sub

    Sub MakeBH(ByVal big As String)
        File.WriteAllLines(Path.ChangeExtension(big, ".bh"), ReadTable(big).Select(Function(entry) entry.Item1 & ControlChars.Tab & entry.Item2 & ControlChars.Tab & entry.Item3))
    End Sub

    ''' <summary>Rebuilds the index of each archive in the folder; $dir_fifaNN$ names the game folder of that version.</summary>
    Sub Fix(ByVal folder As String)
        Dim match As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(folder, "\$dir_fifa(\d+)\$", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If match.Success Then
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\EA SPORTS\FIFA " & match.Groups(1).Value)
            If key Is Nothing Then Throw New DirectoryNotFoundException("FIFA " & match.Groups(1).Value & " is not installed.")
            folder = folder.Replace(match.Value, key.GetValue("Install Dir").ToString.TrimEnd("\"c))
        End If
        For Each big As String In Directory.GetFiles(folder, "*.big")
            MakeBH(big)
        Next
    End Sub

    Function Compress(ByVal data As Byte()) As Byte()
        Using output As New MemoryStream
            Using zip As New GZipStream(output, CompressionMode.Compress)
                zip.Write(data, 0, data.Length)
            End Using
            Return output.ToArray
        End Using
    End Function

    Function Decompress(ByVal data As Byte()) As Byte()
        Using output As New MemoryStream
            Using zip As New GZipStream(New MemoryStream(data), CompressionMode.Decompress)
                zip.CopyTo(output)
            End Using
            Return output.ToArray
        End Using
    End Function

    ''' <summary>Splits a script line into arguments as a command line is split: quotes group, and "x"|c gives x|c.</summary>
    Function SplitLine(ByVal line As String) As String()
        Dim args As New List(Of String)
        Dim current As New StringBuilder
        Dim quoted As Boolean
        Dim started As Boolean
        For Each c As Char In line
            If c = """"c Then
                quoted = Not quoted
                started = True
            ElseIf c = " "c And Not quoted Then
                If started Then args.Add(current.ToString)
                current.Clear()
                started = False
            Else
                current.Append(c)
                started = True
            End If
        Next
        If started Then args.Add(current.ToString)
        Return args.ToArray
    End Function

End Module
