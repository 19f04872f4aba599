''' <summary>
''' Test helper: puts the stand-in archive tool and cmd.exe (copied beside the tests) on PATH, and
''' points Mono's registry at a folder of the tests whose FIFA 11 key names a stand-in game folder.
''' </summary>
Public Module StandIns
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
    Public ReadOnly GameFolder As String = Path.Combine(Folder, "game")

    Sub New()
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Folder, "registry"))
        Dim key As String = Path.Combine(Folder, "registry/LocalMachine/software/wow6432node/ea sports/fifa 11")
        Directory.CreateDirectory(key)
        File.WriteAllText(Path.Combine(key, "values.xml"), "<values><value name=""Install Dir"" type=""string"">" & GameFolder & "\</value></values>")
    End Sub

    ''' <summary>A new empty folder for one test.</summary>
    Public Function NewFolder() As String
        Dim name As String = Path.Combine(Path.GetTempPath(), "ralsaRio-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(name)
        Return name
    End Function

    Public Function Worker(ByVal FifaPath As String) As FifaFSWorker
        Directory.CreateDirectory(Path.Combine(FifaPath, "Game"))
        Return New FifaFSWorker With {.FifaPath = FifaPath, .ProgramPath = Folder, .WorkingPath = FifaPath, .CurrentBigFile = "data0"}
    End Function
End Module
