''' <summary>
''' Tests SystemManager helpers one at a time: day counting, file and folder searches, digit
''' extraction, list searches, attribute clearing, serialisation, registry reads and starting
''' processes. Several helpers return a Boolean and hand their result back through a ByRef argument,
''' which the tests read after the call. The registry and process tests depend on the registry
''' folder and the archive tool on PATH that the test module sets up. The symbolic-link step calls
''' ln and reads /proc, so it needs Linux.
''' </summary>
Public Class SystemManagerTests
    Private ReadOnly Manager As New SystemManager

    <Fact>
    Public Sub TheGregorianCounterCountsDaysFromTheFourteenthOfOctober1582()
        ' The day built here counts as 1, so the counter is zero on the day before it. The second
        ' assertion only checks that the two conversions undo each other.
        Assert.Equal(1, Manager.ConvertDatetoGregorianCounter(New Date(1582, 10, 15)))
        Assert.Equal(New Date(2010, 10, 1), Manager.ConvertGregorianCountertoDate(Manager.ConvertDatetoGregorianCounter(New Date(2010, 10, 1))))
    End Sub

    <Fact>
    Public Sub FileAndFolderSearchesLookInEverySubfolder()
        Dim root As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(root, "a/Fifa 11/Game"))
        File.WriteAllText(Path.Combine(root, "a/Fifa 11/Game/fifa.exe"), "")
        Dim name As String = "FIFA.EXE"
        ' The match ignores case, so FIFA.EXE finds fifa.exe. On success the ByRef name is
        ' replaced by the full path of the match.
        Assert.True(Manager.SearchSingleFile(root, name))
        Assert.Equal(Path.Combine(root, "a/Fifa 11/Game/fifa.exe"), name)
        Dim folder As String = "fifa 11"
        ' The folder search likewise ignores case and replaces the name with the folder's full
        ' path.
        Assert.True(Manager.SearchSingleFolder(root, folder))
        Assert.Equal(Path.Combine(root, "a/Fifa 11"), folder)
        Dim missing As String = "data9.big"
        Assert.False(Manager.SearchSingleFile(root, missing))
        ' A root that does not exist gives False rather than an exception.
        Assert.False(Manager.SearchSingleFile(Path.Combine(root, "none"), missing))

        ' A folder that cannot be listed, even by root here, is passed over.
        Dim denied As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(denied, "a"))
        ' The link points at a folder that cannot be listed, so the search must skip it. With
        ' nothing else under this root, the result is False.
        Process.Start("ln", "-s /proc/1/map_files """ & Path.Combine(denied, "a/map_files") & """").WaitForExit()
        Assert.False(Manager.SearchSingleFolder(denied, folder))

        Dim files As New List(Of String)
        ' The list is filled with every file under root, and this tree holds only fifa.exe.
        Assert.True(Manager.SearchPathFiles(root, files))
        Assert.Equal({Path.Combine(root, "a/Fifa 11/Game/fifa.exe")}, files)
    End Sub

    <Fact>
    Public Sub SearchNumbersFindsEachRunOfDigits()
        ' Each run of digits is one number in order of appearance: 45, 1, 0, and 3 from "rx3".
        Assert.Equal({45, 1, 0, 3}, Manager.SearchNumbersintheString("kit_45_1_0.rx3"))
        ' A name without digits gives a single 0.
        Assert.Equal({0}, Manager.SearchNumbersintheString("home.png"))
    End Sub

    <Fact>
    Public Sub SearchStringInTheListTellsWhetherAnotherMatchFollows()
        Dim list As New ListBox
        list.Items.AddRange({"Athletic", "City", "Harbour", "World XI"})
        Dim index As Integer = 0
        ' The match is a case-insensitive search inside each item, starting at index. "A" finds
        ' "Athletic" at 0, and True means a later item also matches, here "Harbour".
        Assert.True(Manager.SearchStringInTheList(list, "A", index))
        Assert.Equal(0, index)
        index = 1
        ' From index 1, "City" is passed over, "Harbour" matches at 2, and nothing after it
        ' contains "a", so the result is False.
        Assert.False(Manager.SearchStringInTheList(list, "a", index))
        Assert.Equal(2, index)
        index = 0
        ' No match gives -1, while an empty search text leaves the index where it was.
        Assert.False(Manager.SearchStringInTheList(list, "Rovers", index))
        Assert.Equal(-1, index)
        index = 0
        Assert.False(Manager.SearchStringInTheList(list, "", index))
        Assert.Equal(0, index)
    End Sub

    <Fact>
    Public Sub ChangeAttributesClearsReadOnlyInEverySubfolder()
        Dim root As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(root, "Game"))
        Dim name As String = Path.Combine(root, "Game/data0.big")
        File.WriteAllText(name, "")
        File.SetAttributes(name, FileAttributes.ReadOnly)
        Assert.True(Manager.IsReadOnly(name))
        ' ChangeAttributes must clear read-only on a file one folder below the root it is given.
        Assert.True(Manager.ChangeAttributes(root))
        Assert.False(Manager.IsReadOnly(name))
    End Sub

    <Fact>
    Public Sub AnObjectComesBackFromItsSerialisation()
        Dim teams As New List(Of String) From {"City", "World XI"}
        ' Assert.Equal compares the two lists item by item, so the round trip must keep both the
        ' order and the values.
        Assert.Equal(teams, Manager.DeserializeObject(Manager.SerializeObject(teams)))
    End Sub

    <Fact>
    Public Sub ReadKeyReadsMonosRegistry()
        ' The key path is written in other letter case than the folders on disk. The value was
        ' stored with a trailing backslash, yet GameFolder without it is expected back.
        Assert.Equal(GameFolder, Manager.ReadKey("SOFTWARE\WOW6432NODE\EA SPORTS\FIFA 11", "Install Dir"))
        Assert.Null(Manager.ReadKey("SOFTWARE\EA SPORTS\FIFA 09", "Install Dir"))
        ' A key without the value answers Nothing, as a missing key does.
        Assert.Null(Manager.ReadKey("SOFTWARE\WOW6432NODE\EA SPORTS\FIFA 11", "Path"))
    End Sub

    <Fact>
    Public Sub ProcessesRunInTheirWorkingFolder()
        Dim folder As String = NewFolder()
        ' The overload without arguments returns only whether the program started. The overload
        ' with arguments returns the Process, so the test can wait for it.
        Assert.True(Manager.StartWindowsProcess("fifafs-win", folder))
        ' The tool runs in the given folder, so the relative name one.big must land there.
        Dim tool As Process = Manager.StartWindowsProcess("fifafs-win", "-createbig one.big", folder)
        tool.WaitForExit()
        Assert.True(File.Exists(Path.Combine(folder, "one.big")))
        ' cmd.exe runs the program in the working folder, and the call returns once the shell has ended.
        Assert.True(Threading.Tasks.Task.Run(Function() Manager.StartDosProcess("fifafs-win -createbig two.big", folder, True)).Wait(30000))
        Assert.True(File.Exists(Path.Combine(folder, "two.big")))
    End Sub

End Class
