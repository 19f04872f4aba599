' Wraps a command-line archive tool, fifafs-win, so that callers can list, extract, delete,
' import, compress, decompress and index files inside a .big archive of a game install. Each
' method builds a quoted argument string from the shared properties, starts the tool hidden, and
' waits until it exits. Archive paths come from FifaPath and CurrentBigFile. Local copies come
' from WorkingPath plus the file-name part of WorkingFile, so ExtractFile, DecompressFile(),
' CompressFile and ImportFile(Boolean) all meet at the same local file. The properties must be set
' before a call, because no method checks them.
Imports System.IO

''' <summary>
''' Holds no state beyond its properties, so one instance can be reused for many archive entries by
''' changing CurrentBigFile and WorkingFile between calls.
''' </summary>
Public Class FifaFSWorker
    ''' <summary>
    ''' Archive base name without extension; for example, FifaPath "C:\Fifa" and CurrentBigFile
    ''' "data1" give "C:\Fifa\Game\data1.big".
    ''' </summary>
    Public Property CurrentBigFile As String
    Public Property FifaPath As String
    Public Property ProgramPath As String
    ''' <summary>
    ''' Local folder for extracted copies and the file list; it is joined with a backslash, so it
    ''' should not end in one.
    ''' </summary>
    Public Property WorkingPath As String
    ''' <summary>
    ''' Entry name inside the archive, passed as is to the tool; only its last path segment names
    ''' the local copy, so "ui\logo.dds" maps to WorkingPath\logo.dds.
    ''' </summary>
    Public Property WorkingFile As String
    ''' <summary>
    ''' Read only by ExecuteWork to choose which job to run.
    ''' </summary>
    Public Property ScriptName As String

    ''' <summary>
    ''' Returns True once the tool has exited, whatever it did, and False only when an exception is
    ''' thrown here, for example when Start cannot find the executable; the return type is Object
    ''' holding a Boolean.
    ''' </summary>
    Public Function CompressFile()
        Try

            Dim CommandLine As String
            Dim CompressFileCompleteName As String

            ' As in the other methods, only the file-name part of WorkingFile is joined, where
            ' ExtractFile leaves the file.
            CompressFileCompleteName = WorkingPath & "\" & System.IO.Path.GetFileName(WorkingFile)


            CommandLine = "-compress "
            CommandLine = CommandLine & Chr(34) & CompressFileCompleteName & Chr(34) & " "

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' With an empty ProgramPath the tool is started from the current directory, so
            ' fifafs-win must then be reachable from there or from the search path.
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            ' Polls until the tool exits, so the call blocks for the whole run and the exit code
            ' is never read.
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Passes only the archive path, built the same way as in every archive method.
    ''' </summary>
    Public Function CreateBigFile()
        Try

            Dim CommandLine As String
            Dim FullBigFileName As String


            FullBigFileName = FifaPath & "\Game\" & CurrentBigFile & ".big"

            CommandLine = "-createbig "
            CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " "


            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Differs from the parameterless overload only in taking the target path from the caller
    ''' instead of from WorkingPath and WorkingFile.
    ''' </summary>
    Public Function DecompressFile(ByVal FullFileName As String)
        Try

            Dim CommandLine As String
            Dim CompressFileName


            CompressFileName = FullFileName


            CommandLine = "-decompress "
            CommandLine = CommandLine & Chr(34) & CompressFileName & Chr(34) & " "

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function DecompressFile()
        Try

            Dim CommandLine As String
            Dim CompressFileName


            ' Must match the path ExtractFile writes to, or the tool is pointed at a file that was
            ' never extracted.
            CompressFileName = WorkingPath + "\" + System.IO.Path.GetFileName(WorkingFile)


            CommandLine = "-decompress "
            CommandLine = CommandLine & Chr(34) & CompressFileName & Chr(34) & " "

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Passes the archive and the inner entry name, so WorkingFile must be the name as stored in
    ''' the archive, not a local path.
    ''' </summary>
    Public Function DeleteFile()
        Try

            Dim CommandLine As String
            Dim FullBigFileName As String
            Dim FileToDelete As String


            FullBigFileName = FifaPath & "\Game\" & CurrentBigFile & ".big"
            FileToDelete = WorkingFile

            CommandLine = "-del "
            CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & FileToDelete & Chr(34)

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same arguments as DeleteFile, but with the -delfrombh switch instead of -del.
    ''' </summary>
    Public Function DeleteBHReference()
        Try

            Dim CommandLine As String
            Dim FullBigFileName As String
            Dim FileToDelete As String


            FullBigFileName = FifaPath & "\Game\" & CurrentBigFile & ".big"
            FileToDelete = WorkingFile

            CommandLine = "-delfrombh "
            CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & FileToDelete & Chr(34)

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The parameters shadow the properties of the same names, so the ScriptName and ProgramPath
    ''' properties are ignored here. An empty script name returns False before anything is started,
    ''' and because there is no Try block, a failing Start throws to the caller.
    ''' </summary>
    Public Function ExecuteScript(ByVal ScriptName As String, ByVal ProgramPath As String) As Boolean
        Dim NewProcess As New Process()
        NewProcess.StartInfo.FileName = "FifaFS.exe"
        NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        If ProgramPath <> "" Then
            NewProcess.StartInfo.WorkingDirectory = ProgramPath
        End If
        If ScriptName <> "" Then
            NewProcess.StartInfo.Arguments = ScriptName
        Else
            Return False
        End If
        NewProcess.Start()
        While NewProcess.HasExited = False

        End While
        Return True
    End Function

    ''' <summary>
    ''' Runs the job chosen by ScriptName and always returns True once the loop ends; exceptions
    ''' from Start reach the caller.
    ''' </summary>
    Public Function ExecuteWork() As Boolean
        Dim WorkCount As Integer
        Dim I As Integer
        Dim NewProcess As Process
        ' WorkCount is 0 here, so the array has a single slot, Works(0), and the loop below runs
        ' exactly once.
        Dim Works(WorkCount) As String

        Select Case ScriptName
            Case "Fifa10 Fat Fix"
                ' The $dir_fifa10$ token is passed literally, and this code does not expand it;
                ' RegenerateFAT("10") sends the same argument.
                Works(0) = "-fix $dir_fifa10$\data\"
            Case "Fifa11 Depack All"

            Case "Fifa11 Regenerate BH Files"
                ' The archive path is built under FifaPath as in GenerateBHFile.
                Works(0) = "-makebh " + Chr(34) + FifaPath + "\Game\" + CurrentBigFile + ".big" + Chr(34)
        End Select

        NewProcess = New Process()
        NewProcess.StartInfo.FileName = "fifafs-win"
        NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        If ProgramPath <> "" Then
            NewProcess.StartInfo.WorkingDirectory = ProgramPath
        End If

        ' One Process object is reused; each pass sets new Arguments and starts it again only
        ' after the previous run has exited.
        For I = 0 To WorkCount
            NewProcess.StartInfo.Arguments = Works(I)
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
        Next


        Return True

    End Function


    ''' <summary>
    ''' Reads WorkingFile from the archive into WorkingPath under the entry's file name, the path
    ''' the decompress, compress and import methods expect.
    ''' </summary>
    Public Function ExtractFile()
        Try

            Dim CommandLine As String
            Dim FullBigFileName As String
            Dim FileToExtract As String
            Dim ExtractFullPath


            FullBigFileName = FifaPath & "\Game\" & CurrentBigFile & ".big"
            FileToExtract = WorkingFile
            ExtractFullPath = WorkingPath + "\" + System.IO.Path.GetFileName(WorkingFile)

            CommandLine = "-e "
            CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & FileToExtract & Chr(34) & " " & Chr(34) & ExtractFullPath & Chr(34)

            ' Any earlier copy is removed first, so a file at this path after the call was written
            ' by this run; if the file is locked, File.Delete throws and the method returns False.
            If File.Exists(ExtractFullPath) Then
                File.Delete(ExtractFullPath)
            End If

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same as ExtractFile, except that the caller chooses the output path; an existing file there
    ''' is also deleted first.
    ''' </summary>
    Public Function ExtractFileAs(ByVal FullFileName As String)
        Try

            Dim CommandLine As String
            Dim FullBigFileName As String
            Dim FileToExtract As String
            Dim ExtractFullPath


            FullBigFileName = FifaPath & "\Game\" & CurrentBigFile & ".big"
            FileToExtract = WorkingFile
            ExtractFullPath = FullFileName

            CommandLine = "-e "
            CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & FileToExtract & Chr(34) & " " & Chr(34) & ExtractFullPath & Chr(34)

            If File.Exists(ExtractFullPath) Then
                File.Delete(ExtractFullPath)
            End If

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The old .bh is deleted before -makebh runs, so if the tool fails, none may be left in the
    ''' Game folder.
    ''' </summary>
    Public Function GenerateBHFile()
        Try
            Dim CommandLine As String

            Dim BHFile As String
            Dim BigFile As String

            BHFile = FifaPath & "\Game\" & CurrentBigFile & ".bh"

            BigFile = FifaPath & "\Game\" & CurrentBigFile & ".big"

            CommandLine = "-makebh "
            CommandLine = CommandLine & Chr(34) & BigFile & Chr(34) & " "

            ' For FifaPath "C:\Fifa" and CurrentBigFile "data1", this removes
            ' "C:\Fifa\Game\data1.bh" while the tool is given "C:\Fifa\Game\data1.big".
            If File.Exists(BHFile) Then
                File.Delete(BHFile)
            End If

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends the local copy at WorkingPath back into the archive under the name WorkingFile, using
    ''' the -ar switch.
    ''' </summary>
    Public Function ImportFile(ByVal IsCompressed As Boolean)
        Try

            Dim CommandLine As String
            Dim FullBigFileName As String
            Dim FileToImport As String
            Dim FullFilePath

            FullBigFileName = FifaPath & "\Game\" & CurrentBigFile & ".big"
            FileToImport = WorkingFile
            FullFilePath = WorkingPath + "\" + System.IO.Path.GetFileName(WorkingFile)

            CommandLine = "-ar "
            ' The compressed form appends "|c" right after the closing quote of the entry name, so
            ' with WorkingFile "ui\logo.dds" the argument reads "ui\logo.dds"|c followed by the
            ' quoted local path.
            If IsCompressed Then
                CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & FileToImport & Chr(34) & "|c " & Chr(34) & FullFilePath & Chr(34)
            Else
                CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & FileToImport & Chr(34) & " " & Chr(34) & FullFilePath & Chr(34)
            End If


            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same as the other overload, but the data comes from FullInputFileName instead of the
    ''' extracted copy in WorkingPath.
    ''' </summary>
    Public Function ImportFile(ByVal FullInputFileName As String, ByVal IsCompressed As Boolean)
        Try

            Dim CommandLine As String
            Dim FullBigFileName As String
            Dim FileToImport As String
            Dim FullFilePath

            FullBigFileName = FifaPath & "\Game\" & CurrentBigFile & ".big"
            FileToImport = WorkingFile
            FullFilePath = FullInputFileName

            CommandLine = "-ar "
            If IsCompressed Then
                CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & FileToImport & Chr(34) & "|c " & Chr(34) & FullFilePath & Chr(34)
            Else
                CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & FileToImport & Chr(34) & " " & Chr(34) & FullFilePath & Chr(34)
            End If


            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks the tool to write the archive's listing to a text file in WorkingPath named after the
    ''' archive, for example WorkingPath\data1.txt.
    ''' </summary>
    Public Function PrintFileList()
        Try

            Dim CommandLine As String
            Dim FullBigFileName As String
            Dim TextFile As String

            TextFile = WorkingPath & "\" & CurrentBigFile & ".txt"

            FullBigFileName = FifaPath & "\Game\" & CurrentBigFile & ".big"

            CommandLine = "-l "
            CommandLine = CommandLine & Chr(34) & FullBigFileName & Chr(34) & " " & Chr(34) & TextFile & Chr(34)

            ' The old listing is removed first, so a file found here afterwards was written by
            ' this run.
            If File.Exists(TextFile) Then
                File.Delete(TextFile)
            End If

            Dim NewProcess As New Process()
            NewProcess.StartInfo.FileName = "fifafs-win"
            NewProcess.StartInfo.Arguments = CommandLine
            NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProgramPath <> "" Then
                NewProcess.StartInfo.WorkingDirectory = ProgramPath
            End If
            NewProcess.Start()
            While NewProcess.HasExited = False

            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' GameVersion is inserted between "$dir_fifa" and "$\data\", so "11" yields "-fix
    ''' $dir_fifa11$\data\". There is no Try block, so a failing Start throws, and the result is
    ''' True once the tool exits.
    ''' </summary>
    Public Function RegenerateFAT(ByVal GameVersion As String)
        Dim NewProcess As New Process()
        NewProcess.StartInfo.FileName = "fifafs-win"
        If ProgramPath <> "" Then
            NewProcess.StartInfo.WorkingDirectory = ProgramPath
        End If
        NewProcess.StartInfo.Arguments = "-fix $dir_fifa" & GameVersion & "$\data\"
        NewProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        NewProcess.Start()
        While NewProcess.HasExited = False

        End While
        Return True
    End Function
End Class
