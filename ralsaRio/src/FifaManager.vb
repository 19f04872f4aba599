''' <summary>
''' Finds an installed FIFA game through the registry and a few fixed folders, then loads team and
''' kit data from exported text tables. Setting OS drives discovery: it runs GetGamePath, which
''' fills GamePath and GameVersionOn, then FindLastBigFile, which reads both, so GameVersionFor must
''' be set first and GamePath left as Nothing for the registry lookups to run. The team loaders
''' replace Teams from a table, and GetTeamKits only updates teams already in that list, so it must
''' run after one of them.
''' </summary>
Public Class FifaManager

    ''' <summary>
    ''' Demo builds use the full version minus 10, so Fifa11Demo is 1 (11 - 10), the value
    ''' GetGamePath stores when a demo key matches.
    ''' </summary>
    Public Enum GameVersions
        Fifa11 = 11
        Fifa11Demo = 1
        Fifa10 = 10
        Fifa09 = 9
        Fifa08 = 8
    End Enum

#Region "Properties"
    Public Property GamePath As String
    Public Property BackupPath As String
    Public Property ServicePath As String
    ''' <summary>
    ''' GameVersionOn is the version GetGamePath actually found; GameVersionFor is the highest
    ''' version it may try, so with Fifa10 only the version-10 keys and folders are searched.
    ''' </summary>
    Public Property GameVersionOn As GameVersions
    Public Property GameVersionFor As GameVersions
    ''' <summary>
    ''' Number of the highest dataN.big found; FindLastBigFile leaves it unchanged when no file
    ''' exists, so it stays 0 on a new instance.
    ''' </summary>
    Public Property LastBigFileID As Integer
    Private _OS As String
    Private Manager As SystemManager = New SystemManager
    Public Property Database As DBFile = New DBFile
    Public Property Teams As List(Of FifaTeam) = New List(Of FifaTeam)
    Public Property Architecture As String

    ''' <summary>
    ''' GetGamePath must fill GamePath and GameVersionOn before FindLastBigFile builds its folder
    ''' from them. A second assignment does not clear GamePath, so the registry lookups are skipped
    ''' then.
    ''' </summary>
    Public Property OS As String
        Get
            Return _OS
        End Get
        Set(ByVal value As String)
            _OS = value
            GetGamePath()
            FindLastBigFile()
        End Set
    End Property
#End Region

#Region "Funtions"
    ''' <summary>
    ''' Scans downward from data100.big to data1.big and stops at the first file that exists, so the
    ''' highest number wins: with data1 to data3 present the result is 3. Numbers above 100 are
    ''' never seen, and the value returned is the stored LastBigFileID, unchanged if nothing
    ''' matched.
    ''' </summary>
    Function FindLastBigFile() As Integer
        ' Get Big file Path according to game version:
        Dim BigFilePath As String
        Dim BigFileName As String
        ' FIFA 11 and its demo are searched under Game, other versions under Data; GamePath has no
        ' trailing backslash here because GetGamePath trims it.
        If GameVersionOn = GameVersions.Fifa11Demo Or GameVersionOn = GameVersions.Fifa11 Then
            BigFilePath = GamePath & "\Game\"
        Else
            BigFilePath = GamePath & "\Data\"
        End If
        ' Search the last data file
        For i = 100 To 1 Step -1
            BigFileName = "data" & i.ToString & ".big"
            If IO.File.Exists(BigFilePath & BigFileName) = True Then
                LastBigFileID = i
                Exit For
            End If
        Next
        Return LastBigFileID
    End Function

    ''' <summary>
    ''' Only reports whether Teams already holds at least one team; it reads nothing and leaves
    ''' Teams as it is.
    ''' </summary>
    Private Function GetTeamListfromDB() As Boolean
        Try
            If Database IsNot Nothing Then
            End If
        Catch ex As Exception
            Return False
        End Try

        If Teams.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Loads Teams.txt from Path as a Unicode table through TXTFile and rebuilds Teams with one
    ''' FifaTeam per row, taking the ID from column 21 and OfficialName from column 36 by position,
    ''' so the export's column order must match.
    ''' </summary>
    Public Function GetTeamListfromTeamsEAExportedTable(ByVal Path As String) As Boolean
        Try
            Dim TeamTable As TXTFile = New TXTFile With {
                .Path = Path,
                .FullName = "Teams.txt",
                .EncodingSet = "unicode"
            }

            TeamTable.LoadTable()
            Dim table As DataRowCollection = TeamTable.Table.Rows
            Dim team As FifaTeam
            ' A failure while loading the table leaves the old list in place; one inside the loop
            ' returns False with Teams holding only the rows read so far.
            Teams.Clear()
            For Each row As DataRow In table
                team = New FifaTeam
                team.ID = row.Item(21)
                team.OfficialName = row.Item(36)
                Teams.Add(team)
            Next
        Catch ex As Exception
            Return False
        End Try

        ' An empty table counts as failure, returning False even though no exception occurred.
        If Teams.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same flow as the EA export loader but for a named file, reading the team ID from column 1
    ''' and ShortName from column 2; OfficialName stays Nothing.
    ''' </summary>
    Public Function GetTeamListfromi68Table(ByVal Path As String, ByVal FileName As String) As Boolean
        Try
            Dim TeamTable As TXTFile = New TXTFile With {
                .Path = Path,
                .FullName = FileName,
                .EncodingSet = "unicode"
            }

            TeamTable.LoadTable()
            Dim table As DataRowCollection = TeamTable.Table.Rows
            Dim team As FifaTeam
            Teams.Clear()
            For Each row As DataRow In table
                team = New FifaTeam
                team.ID = row.Item(1)
                team.ShortName = row.Item(2)
                Teams.Add(team)
            Next
        Catch ex As Exception
            Return False
        End Try

        If Teams.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Each Teamkits.txt row adds 2 ^ column 1 to KitsCollection of the team whose ID equals column
    ''' 22: rows of kit type 0 and 1 give 1 + 2 = 3. The sum is never reset, so a second call or a
    ''' duplicate row adds the same power again and carries into another bit (two type-1 rows give
    ''' 4, read as type 2).
    ''' </summary>
    Public Function GetTeamKits(ByVal Path As String) As Boolean
        Try
            Dim KitTable As TXTFile = New TXTFile With {
                .Path = Path,
                .FullName = "Teamkits.txt",
                .EncodingSet = "unicode"
            }
            KitTable.LoadTable()
            Dim tbl As DataRowCollection = KitTable.Table.Rows
            Dim team As FifaTeam

            ' Every row is compared with every team, so cost grows with rows times teams; a row
            ' whose team is not loaded is ignored.
            For Each row As DataRow In tbl
                For Each team In Teams
                    If team.ID = row.Item(22) Then
                        team.KitsCollection += 2 ^ row.Item(1)
                    End If
                Next
            Next
        Catch ex As Exception
            Return False
        End Try

        ' The result only reflects whether Teams is non-empty, not whether any kit row matched a
        ' team.
        If Teams.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Tries version 11 before 10, skipping versions above GameVersionFor and every registry lookup
    ''' once GamePath is set, so the newest allowed install wins. The keys used depend on the OS
    ''' string; each hit trims a trailing backslash, and a demo key stores version - 10 (11 becomes
    ''' 1, Fifa11Demo).
    ''' </summary>
    Public Sub GetGamePath()

        Dim keyname As String = Nothing
        Dim version As Integer

        Select Case OS
            Case "Windows XP", "Windows 2003"
                ' For each version the full-game key is tried before the Demo key, and Exit For
                ' ends the search at the first value found.
                For version = 11 To 10 Step -1
                    If GamePath Is Nothing And GameVersionFor >= version Then
                        keyname = "SOFTWARE\EA SPORTS\FIFA " & version.ToString
                        If Not Manager.ReadKey(keyname, "Install Dir") Is Nothing Then
                            GameVersionOn = version
                            GamePath = Manager.ReadKey(keyname, "Install Dir")
                            If GamePath.EndsWith("\") Then
                                GamePath = GamePath.Substring(0, GamePath.Length - 1)
                            End If
                            Exit For
                        End If

                    End If
                    If GamePath Is Nothing And GameVersionFor >= version Then
                        keyname = "SOFTWARE\EA SPORTS\FIFA " & version.ToString & " Demo"
                        If Not Manager.ReadKey(keyname, "Install Dir") Is Nothing Then
                            GameVersionOn = version - 10
                            GamePath = Manager.ReadKey(keyname, "Install Dir")
                            If GamePath.EndsWith("\") Then
                                GamePath = GamePath.Substring(0, GamePath.Length - 1)
                            End If
                            Exit For
                        End If
                    End If
                Next

            ' Uses App Paths entries instead: FIFAnn.exe first, then fifaconfig.exe, whose key
            ' name has no version, so a hit is credited to the version the loop is on, and a Game
            ' Registry value ending in Demo turns that into version - 10.
            Case "Windows 7"

                For version = 11 To 10 Step -1
                    If GamePath Is Nothing And GameVersionFor >= version Then
                        keyname = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\FIFA" & version.ToString & ".exe"
                        If Not Manager.ReadKey(keyname, "Path") Is Nothing Then
                            GameVersionOn = version
                            GamePath = Manager.ReadKey(keyname, "Path")
                            If GamePath.EndsWith("\") Then
                                GamePath = GamePath.Substring(0, GamePath.Length - 1)
                            End If
                            Exit For
                        End If

                    End If
                    If GamePath Is Nothing And GameVersionFor >= version Then
                        keyname = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\fifaconfig.exe"
                        If Not Manager.ReadKey(keyname, "Path") Is Nothing Then
                            GameVersionOn = version
                            If Right(Manager.ReadKey(keyname, "Game Registry"), 4) = "Demo" Then
                                GameVersionOn = version - 10
                            End If
                            GamePath = Manager.ReadKey(keyname, "Path")
                            If GamePath.EndsWith("\") Then
                                GamePath = GamePath.Substring(0, GamePath.Length - 1)
                            End If
                            Exit For
                        End If
                    End If
                Next

            ' Any other OS string searches the WOW6432Node EA keys, full then Demo, then the two
            ' App Paths keys, leaving with Exit Sub on the first hit, so the folder search below
            ' runs only when none of them matched.
            Case Else
                For version = 11 To 10 Step -1
                    If GamePath Is Nothing And GameVersionFor >= version Then
                        keyname = "SOFTWARE\WOW6432NODE\EA SPORTS\FIFA " & version.ToString
                        If Not Manager.ReadKey(keyname, "Install Dir") Is Nothing Then
                            GameVersionOn = version
                            GamePath = Manager.ReadKey(keyname, "Install Dir")
                            If GamePath.EndsWith("\") Then
                                GamePath = GamePath.Substring(0, GamePath.Length - 1)
                            End If
                            Exit Sub
                        End If

                    End If
                    If GamePath Is Nothing And GameVersionFor >= version Then
                        keyname = "SOFTWARE\WOW6432NODE\EA SPORTS\FIFA " & version.ToString & " Demo"
                        If Not Manager.ReadKey(keyname, "Install Dir") Is Nothing Then
                            GameVersionOn = version - 10
                            GamePath = Manager.ReadKey(keyname, "Install Dir")
                            If GamePath.EndsWith("\") Then
                                GamePath = GamePath.Substring(0, GamePath.Length - 1)
                            End If
                            Exit Sub
                        End If
                    End If
                    If GamePath Is Nothing And GameVersionFor >= version Then
                        keyname = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\FIFA" & version.ToString & ".exe"
                        If Not Manager.ReadKey(keyname, "Path") Is Nothing Then
                            GameVersionOn = version
                            GamePath = Manager.ReadKey(keyname, "Path")
                            If GamePath.EndsWith("\") Then
                                GamePath = GamePath.Substring(0, GamePath.Length - 1)
                            End If
                            Exit Sub
                        End If
                    End If
                    If GamePath Is Nothing And GameVersionFor >= version Then
                        keyname = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\fifaconfig.exe"
                        If Not Manager.ReadKey(keyname, "Path") Is Nothing Then
                            GameVersionOn = version
                            If Right(Manager.ReadKey(keyname, "Game Registry"), 4) = "Demo" Then
                                GameVersionOn = version - 10
                            End If
                            GamePath = Manager.ReadKey(keyname, "Path")
                            If GamePath.EndsWith("\") Then
                                GamePath = GamePath.Substring(0, GamePath.Length - 1)
                            End If
                            Exit Sub
                        End If
                    End If
                Next
                '   Try to find game path in distributed files:

                Dim SM As New SystemManager
                Dim searchpath As String = "Fifa 11"
                Try
                    ' Every location is tried for Fifa 11 before any is tried for Fifa 10, and the
                    ' first match sets GamePath and GameVersionOn and stops the loop.
                    For version = 11 To 10 Step -1
                        ' Each version looks for its own folder name, within GameVersionFor as above.
                        searchpath = "Fifa " & version.ToString
                        If GameVersionFor < version Then Continue For
                        If SM.SearchSingleFile("C:\Program Files (x86)\EASports", searchpath) Then
                            GamePath = searchpath
                            GameVersionOn = version
                            Exit For
                        End If
                        If SM.SearchSingleFile("C:\Program Files (x86)\EA Sports", searchpath) Then
                            GamePath = searchpath
                            GameVersionOn = version
                            Exit For
                        End If
                        If SM.SearchSingleFile("C:\Games\", searchpath) Then
                            GamePath = searchpath
                            GameVersionOn = version
                            Exit For
                        End If
                        If SM.SearchSingleFolder("C:\Fifa\", searchpath) Then
                            GamePath = searchpath
                            GameVersionOn = version
                            Exit For
                        End If
                        If SM.SearchSingleFolder("C:\", searchpath) Then
                            GamePath = searchpath
                            GameVersionOn = version
                            Exit For
                        End If
                    Next

                Catch ex As Exception

                End Try

        End Select


    End Sub
#End Region

End Class
