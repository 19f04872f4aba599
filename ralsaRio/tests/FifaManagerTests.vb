''' <summary>
''' Exercises FifaManager's lookup of the game folder and of its highest-numbered archive, and its
''' loading of team and kit tables. The helpers build tables in the shape the manager reads.
''' WriteTable writes lines as UTF-16, Header names columns field0, field1 and so on, and Row fills
''' a row of a given width with "0" except for chosen columns. The first test depends on the
''' registry folder and game folder the test module sets up.
''' </summary>
Public Class FifaManagerTests

    Private Sub WriteTable(ByVal folder As String, ByVal name As String, ByVal ParamArray lines As String())
        File.WriteAllLines(Path.Combine(folder, name), lines, Text.Encoding.Unicode)
    End Sub

    ''' <summary>
    ''' Cells come in pairs of column index and value, so the count of cells must be even. For
    ''' example, Row(37, 21, "45", 36, "City United") gives 37 tab-separated fields, with "45" at
    ''' index 21, "City United" at index 36 and "0" in every other field.
    ''' </summary>
    Private Function Row(ByVal width As Integer, ByVal ParamArray cells As Object()) As String
        Dim fields As String() = Enumerable.Repeat("0", width).ToArray
        For counter As Integer = 0 To cells.Length - 1 Step 2
            fields(cells(counter)) = cells(counter + 1)
        Next
        Return String.Join(vbTab, fields)
    End Function

    Private Function Header(ByVal width As Integer) As String
        Return String.Join(vbTab, Enumerable.Range(0, width).Select(Function(n) "field" & n))
    End Function

    <Fact>
    Public Sub SettingOSFindsTheGameAndItsLastArchive()
        Directory.CreateDirectory(Path.Combine(GameFolder, "Game"))
        File.WriteAllText(Path.Combine(GameFolder, "Game/data1.big"), "")
        File.WriteAllText(Path.Combine(GameFolder, "Game/data3.big"), "")
        Dim manager As New FifaManager With {.GameVersionFor = FifaManager.GameVersions.Fifa11}
        ' Setting OS is expected to read the install folder from the registry and then look for
        ' archives there.
        manager.OS = New SystemManager().GetOSVersion()
        ' The registry value ends with a backslash, which is dropped.
        Assert.Equal(GameFolder, manager.GamePath)
        Assert.Equal(FifaManager.GameVersions.Fifa11, manager.GameVersionOn)
        ' Only data1 and data3 exist, so the highest number, 3, is taken and the gap does not
        ' matter.
        Assert.Equal(3, manager.LastBigFileID)
    End Sub

    <Fact>
    Public Sub FindLastBigFileLooksInTheFolderOfTheVersion()
        Dim game As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(game, "Game"))
        Directory.CreateDirectory(Path.Combine(game, "Data"))
        File.WriteAllText(Path.Combine(game, "Game/data2.big"), "")
        File.WriteAllText(Path.Combine(game, "Data/data7.big"), "")
        File.WriteAllText(Path.Combine(game, "Data/data12.big"), "")
        Dim manager As New FifaManager With {.GamePath = game, .GameVersionOn = FifaManager.GameVersions.Fifa11Demo}
        ' Fifa11Demo looks in Game, where data2 is the only archive. Fifa10 looks in Data, where
        ' 12 beats 7 by number even though "data12" sorts before "data7" as text.
        Assert.Equal(2, manager.FindLastBigFile())
        manager.GameVersionOn = FifaManager.GameVersions.Fifa10
        Assert.Equal(12, manager.FindLastBigFile())
        ' With no archive, the last number found stays.
        manager.GamePath = NewFolder()
        Assert.Equal(12, manager.FindLastBigFile())
    End Sub

    <Fact>
    Public Sub TheTeamListsLoadTheirColumnsAndTheKitsTheirBits()
        Dim folder As String = NewFolder()
        ' The team list has country, teamid and teamname columns, giving teams 45 and 111 in file
        ' order.
        WriteTable(folder, "i68teamlist.txt", "country" & vbTab & "teamid" & vbTab & "teamname", "0" & vbTab & "45" & vbTab & "City", "0" & vbTab & "111" & vbTab & "World XI")
        ' In the exported table, column 21 is read as the team ID and column 36 as the official
        ' name.
        WriteTable(folder, "Teams.txt", Header(37), Row(37, 21, "45", 36, "City United"))
        ' Column 1 holds the kit type and column 22 the team ID. Team 45 has types 0 and 2, team
        ' 111 has type 1, and team 999 is in no list.
        WriteTable(folder, "Teamkits.txt", Header(23), Row(23, 1, "0", 22, "45"), Row(23, 1, "2", 22, "45"), Row(23, 1, "1", 22, "111"), Row(23, 1, "3", 22, "999"))

        Dim manager As New FifaManager
        Assert.True(manager.GetTeamListfromi68Table(folder, "i68teamlist.txt"))
        Assert.True(manager.GetTeamKits(folder))
        Assert.Equal({"City", "World XI"}, manager.Teams.Select(Function(t) t.ShortName))
        ' Kit types 0 and 2 give 1 + 4; the row of an unknown team is left out.
        Assert.Equal({5, 2}, manager.Teams.Select(Function(t) t.KitsCollection))

        ' The exported table replaces the list rather than adding to it, so only team 45 is left.
        Assert.True(manager.GetTeamListfromTeamsEAExportedTable(folder))
        Assert.Equal(45, manager.Teams.Single.ID)
        Assert.Equal("City United", manager.Teams.Single.OfficialName)

        ' A table that cannot be read keeps the list; an empty one gives False.
        Assert.False(manager.GetTeamListfromi68Table(folder, "missing.txt"))
        Assert.Equal(1, manager.Teams.Count)
        WriteTable(folder, "empty.txt", "country" & vbTab & "teamid" & vbTab & "teamname")
        Assert.False(manager.GetTeamListfromi68Table(folder, "empty.txt"))
    End Sub

End Class
