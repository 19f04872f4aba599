Imports System.Reflection
Imports ralsaRio

''' <summary>The Manager form as the program joins it, on the stand-in game.</summary>
Public Class ManagerTests

    ''' <summary>
    ''' Looks up the form's team list box by its control name, so each test reads and drives the
    ''' team selection through the same control the user works with.
    ''' </summary>
    Private Function Teams(ByVal form As Manager) As ListBox
        Return Find(Of ListBox)(form, "lboxTeams")
    End Function

    ''' <summary>
    ''' Checks the state StartManager leaves: the teams in list order with the last one selected,
    ''' the kit pointing at FM.rx3 under the manager's service path, a 1024 by 1024 shirt image, the
    ''' ready message, an enabled patch button and a visible extension check box.
    ''' </summary>
    <Fact>
    Public Sub TheStartWorkLoadsTheTeamsAndTheDefaultKit()
        Using form As Manager = StartManager()
            ' Items.Cast(Of String) turns the ObjectCollection into a sequence, so Assert.Equal
            ' compares it item by item against the array, order included.
            Assert.Equal({"Athletic", "City", "Harbour", "Rovers", "World XI"}, Teams(form).Items.Cast(Of String))
            Assert.Equal("World XI", Teams(form).SelectedItem)
            Assert.Equal(form.myFifaManager.ServicePath & "\FM.rx3", form.myKit.RX3File.FileName)
            Assert.Equal(New Size(1024, 1024), Find(Of PictureBox)(form, "imgShirt").Image.Size)
            ' Trim drops any surrounding whitespace on the status label, so only the message words
            ' are compared.
            Assert.Equal("Default images loaded.", Find(Of Label)(form, "lblMain").Text.Trim)
            Assert.True(Find(Of Control)(form, "btnGo").Enabled)
            Assert.True(Find(Of CheckBox)(form, "checkExt").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingATeamLoadsItsKitFromTheArchive()
        Using form As Manager = StartManager()
            ' Setting SelectedItem runs the list's selection handling, which loads that team's
            ' kit. City gives team ID 45, and texture 1 (the shirt, in the Logo, Shirt, ShirtMap,
            ' Short, ShortMap order the save test uses) turns red.
            Teams(form).SelectedItem = "City"
            Assert.Equal(45, form.myKit.TeamID)
            Assert.Equal(Color.Red.ToArgb, Pixel(form.myKit.RX3File, 1).ToArgb)
            Assert.Equal(4, Find(Of ComboBox)(form, "cbTypes").Items.Count)

            ' A loose kit that is no RX3 file is reported.
            File.WriteAllText(Path.Combine(GameFolder, "Game/data/sceneassets/kit/kit_73_0_0.rx3"), "no kit")
            ' AnswerMessages records the title of each message shown while its scope is open. One
            ' expected entry means the unreadable file produced exactly one message.
            Dim titles As New List(Of String)
            Using AnswerMessages(titles)
                Teams(form).SelectedItem = "Harbour"
            End Using
            ' The title names kit_73_0_0.rx3, the file written just above, so selecting Harbour
            ' read team 73's first kit from the loose file rather than the archive.
            Assert.Equal({"Error reading kit_73_0_0.rx3."}, titles)
        End Using
    End Sub

    ''' <summary>
    ''' With the default selection, World XI, the patch writes kit_111_0_0.rx3 as a loose file and
    ''' removes only that path from the data0.bh index.
    ''' </summary>
    <Fact>
    Public Sub PatchInstallsALooseKitAndDropsItsIndexEntry()
        Using form As Manager = StartManager()
            form.CaricaFileKit(Png(New Size(1024, 1024), Color.Blue))
            Click(form, "btnGo")
            Dim installed As String = Path.Combine(GameFolder, "Game/data/sceneassets/kit/kit_111_0_0.rx3")
            ' A byte-for-byte comparison with the kit's DataStream shows the installed file is
            ' exactly the in-memory kit. The blue shirt pixel shows it carries the image loaded on
            ' 46.
            Assert.Equal(form.myKit.RX3File.DataStream.ToArray, File.ReadAllBytes(installed))
            Assert.Equal(Color.Blue.ToArgb, Pixel(Kit(installed), 1).ToArgb)
            Dim index As String() = File.ReadAllLines(Path.Combine(GameFolder, "Game/data0.bh"))
            ' The index loses the kit_111_0_0 line, while the kit_111_1_0 line on 53 stays, so
            ' only the patched entry is dropped and the team's other kits remain listed.
            Assert.DoesNotContain(index, Function(line) line.StartsWith("data/sceneassets/kit/kit_111_0_0.rx3"))
            Assert.Contains(index, Function(line) line.StartsWith("data/sceneassets/kit/kit_111_1_0.rx3"))
            Assert.Equal("Installation completed.", Find(Of Label)(form, "lblMain").Text)
            Assert.True(Find(Of CheckBox)(form, "checkExt").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RegenerateRebuildsTheIndexesThenDropsTheLooseKitsEntry()
        Using form As Manager = StartManager()
            Click(form, "btnGo")
            Dim index As String = Path.Combine(GameFolder, "Game/data0.bh")
            Dim titles As New List(Of String)
            Using AnswerMessages(titles)
                ' Two rounds show that a second regeneration on an already patched game gives the
                ' same result. The index is blanked first each time, so its lines must come from
                ' the rebuild and not from leftovers.
                For counter As Integer = 1 To 2
                    File.WriteAllText(index, "")
                    ' The menu item is found by name in the form's ContextMenuStrip. PerformClick
                    ' runs its Click handler before the assertions read the index.
                    CType(form.ContextMenuStrip.Items("mnuDxSTDRegenerate"), ToolStripMenuItem).PerformClick()
                    Assert.Equal({"Regeneration procedure requested."}, titles)
                    Assert.Contains(File.ReadAllLines(index), Function(line) line.StartsWith("data/sceneassets/kit/kit_111_1_0.rx3"))
                    Assert.DoesNotContain(File.ReadAllLines(index), Function(line) line.StartsWith("data/sceneassets/kit/kit_111_0_0.rx3"))
                    Assert.Equal("Regeneration completed.", Find(Of Label)(form, "lblMain").Text)
                    ' Clearing the titles lets the next round again expect exactly one message.
                    titles.Clear()
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Clearing checkExt switches the patch to overwrite mode. The kit goes into the data0 archive,
    ''' no loose file is written, and the index keeps its kit_111_0_0 line.
    ''' </summary>
    <Fact>
    Public Sub PatchInOverwriteModePutsTheEditedKitIntoTheArchive()
        Using form As Manager = StartManager()
            Find(Of CheckBox)(form, "checkExt").Checked = False
            form.CaricaFileKit(Png(New Size(1024, 1024), Color.Green))
            Click(form, "btnGo")
            ' The worker is pointed at the game folder, the data0 archive and the kit's internal
            ' path, so ExtractFileAs copies that archived entry to the given file.
            Dim worker As New FifaFSWorker With {.FifaPath = GameFolder, .ProgramPath = Folder, .CurrentBigFile = "data0", .WorkingFile = "data/sceneassets/kit/kit_111_0_0.rx3"}
            Dim extracted As String = Path.Combine(Folder, "extracted.rx3")
            worker.ExtractFileAs(extracted)
            ' The extracted copy is decompressed in place before its bytes are compared with the
            ' uncompressed DataStream.
            worker.DecompressFile(extracted)
            Assert.Equal(form.myKit.RX3File.DataStream.ToArray, File.ReadAllBytes(extracted))
            Assert.Equal(Color.Green.ToArgb, Pixel(Kit(extracted), 1).ToArgb)
            Assert.False(File.Exists(Path.Combine(GameFolder, "Game/data/sceneassets/kit/kit_111_0_0.rx3")))
            Assert.Contains(File.ReadAllLines(Path.Combine(GameFolder, "Game/data0.bh")), Function(line) line.StartsWith("data/sceneassets/kit/kit_111_0_0.rx3"))
        End Using
    End Sub

    <Fact>
    Public Sub LoadPutsAnImageIntoTheTextureOfItsSizeAndAnRX3FileAsTheKit()
        Using form As Manager = StartManager()
            Dim sizes As Size() = {form.myKit.SizeLogo, form.myKit.SizeShirt, form.myKit.SizeShirtMap, form.myKit.SizeShort, form.myKit.SizeShortMap}
            Dim colours As Color() = {Color.Red, Color.Blue, Color.Lime, Color.Yellow, Color.Magenta}
            ' Each image is matched to a texture by its size. The sizes array follows texture
            ' order, so afterwards texture n holds colours(n): the Lime image of SizeShirtMap ends
            ' up in texture 2.
            For counter As Integer = 0 To 4
                form.CaricaFileKit(Png(sizes(counter), colours(counter)))
            Next
            For counter As Integer = 0 To 4
                Assert.Equal(colours(counter).ToArgb, Pixel(form.myKit.RX3File, counter).ToArgb)
            Next

            ' The kit is saved, then replaced by FM.rx3, then reloaded from the saved file. This
            ' shows an .rx3 path replaces the whole kit and its FileName, and Magenta returns in
            ' texture 4.
            Dim saved As String = Path.Combine(Folder, "saved.rx3")
            form.myKit.RX3File.Write(saved)
            form.CaricaFileKit(Path.Combine(PatchFiles, "FM.rx3"))
            form.CaricaFileKit(saved)
            Assert.Equal(saved, form.myKit.RX3File.FileName)
            Assert.Equal(Color.Magenta.ToArgb, Pixel(form.myKit.RX3File, 4).ToArgb)

            ' A kit type in the name, with its team already selected, loads that kit for the image.
            Teams(form).SelectedItem = "City"
            ' With City (ID 45) selected, the word Away in the name picks kit type 1, so the kit
            ' switches to kit_45_1_0.rx3 before the blue image goes into its shirt.
            form.CaricaFileKit(Png(form.myKit.SizeShirt, Color.Blue, "City_Away.png"))
            Assert.Equal("Away Kit", Find(Of ComboBox)(form, "cbTypes").Text)
            Assert.EndsWith("kit_45_1_0.rx3", form.myKit.FileName)
            Assert.Equal(Color.Blue.ToArgb, Pixel(form.myKit.RX3File, 1).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub TheModeButtonsSwitchToMapsAndToManualLoading()
        Using form As Manager = StartManager()
            ' After the switch to maps the mode button reads KITS, the way back, and both previews
            ' take the map sizes.
            Click(form, "btnMode")
            Assert.Equal("KITS", Find(Of i68Ars11.i68BevelButton)(form, "btnMode").Caption)
            Assert.Equal(form.myKit.SizeShirtMap, Find(Of PictureBox)(form, "imgShirt").Image.Size)
            Assert.Equal(form.myKit.SizeShortMap, Find(Of PictureBox)(form, "imgShort").Image.Size)

            Click(form, "btnAutomate")
            Assert.Equal("AUTO", Find(Of i68Ars11.i68BevelButton)(form, "btnAutomate").Caption)
            form.CaricaFileKit(Png(form.myKit.SizeShirt, Color.Blue, "City_Away.png"))
            ' World XI stays selected although the file name says City and Away. After btnAutomate
            ' reads AUTO, the image loads into the current kit and the name does not choose the
            ' team.
            Assert.Equal("World XI", Teams(form).SelectedItem)
            Assert.Equal(Color.Blue.ToArgb, Pixel(form.myKit.RX3File, 1).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheFiveTexturesBesideAPngName()
        Using form As Manager = StartManager()
            form.CaricaFileKit(Png(form.myKit.SizeShortMap, Color.Magenta))
            ' Only the folder of this fresh PNG is used, as the place where the textures are
            ' saved. The 1 by 1 image plays no other part.
            Dim folder As String = Path.GetDirectoryName(Png(New Size(1, 1), Color.Red))
            ' From kit.png the outputs are kitLogo.png through kitShortMap.png: the name without
            ' its extension followed by each texture name.
            form.SalvaKit(Path.Combine(folder, "kit.png"))
            Dim names As String() = {"Logo", "Shirt", "ShirtMap", "Short", "ShortMap"}
            For counter As Integer = 0 To 4
                Using image As New Bitmap(Path.Combine(folder, "kit" & names(counter) & ".png"))
                    Assert.Equal(New Size(form.myKit.RX3File.TextureList(counter).Width, form.myKit.RX3File.TextureList(counter).Height), image.Size)
                End Using
            Next
            Using image As New Bitmap(Path.Combine(folder, "kitShortMap.png"))
                ' The pixel at (5,5) checks the content of the ShortMap texture loaded on 143, not
                ' just its size.
                Assert.Equal(Color.Magenta.ToArgb, image.GetPixel(5, 5).ToArgb)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub IndividuaKitTakesTheKitTypeThenTheTeamByNameOrByID()
        Using form As Manager = StartManager()
            ' City_Away selects City, sets KitID 1 and moves the kit type combo to index 1.
            form.IndividuaKit(Png(New Size(8, 8), Color.Red, "City_Away.png"))
            Assert.Equal("City", Teams(form).SelectedItem)
            Assert.Equal(1, form.myKit.KitID)
            Assert.Equal(1, Find(Of ComboBox)(form, "cbTypes").SelectedIndex)

            ' kit_10_keeper selects Rovers by team ID 10, and the word keeper gives KitID 2.
            form.IndividuaKit(Png(New Size(8, 8), Color.Red, "kit_10_keeper.png"))
            Assert.Equal("Rovers", Teams(form).SelectedItem)
            Assert.Equal(2, form.myKit.KitID)

            ' With no type word the kit type stays; a team the file does not name stays selected.
            form.IndividuaKit(Png(New Size(8, 8), Color.Red, "kit_73_shirt.png"))
            Assert.Equal("Harbour", Teams(form).SelectedItem)
            Assert.Equal(0, form.myKit.KitID)
            ' No listed team has ID 999, so Harbour, found by ID 73 on 171, stays selected.
            form.IndividuaKit(Png(New Size(8, 8), Color.Red, "home_999.png"))
            Assert.Equal("Harbour", Teams(form).SelectedItem)
        End Using
    End Sub

    <Fact>
    Public Sub FullNamesListTheOfficialNamesAndPickATeamByIt()
        Using form As Manager = StartManager()
            ' Clicking the label switches the list to official names, and the label then offers
            ' the other view. Picking City United still loads team 45's red kit.
            Click(form, "lblNames")
            Assert.Equal({"Athletic Sporting Club", "City United", "Harbour Town", "Rovers Football Club", "World XI All Stars"}, Teams(form).Items.Cast(Of String))
            Assert.Equal("Short Names", Find(Of Label)(form, "lblNames").Text)
            Teams(form).SelectedItem = "City United"
            Assert.Equal(45, form.myKit.TeamID)
            Assert.Equal(Color.Red.ToArgb, Pixel(form.myKit.RX3File, 1).ToArgb)

            Click(form, "lblNames")
            Assert.Equal({"Athletic", "City", "Harbour", "Rovers", "World XI"}, Teams(form).Items.Cast(Of String))
            Assert.Equal("Full Names", Find(Of Label)(form, "lblNames").Text)
        End Using
    End Sub

    <Fact>
    Public Sub FullShowsTheTextureOfTheButtonAndModeUntilEsc()
        Using form As Manager = StartManager()
            form.CaricaFileKit(Png(form.myKit.SizeShortMap, Color.Magenta))
            For Each mode As String In {"KITS", "MAPS"}
                Click(form, If(mode = "KITS", "btnFullShirt", "btnFullShort"))
                ' Single also requires exactly one open Viewer, so a viewer left open by the first
                ' pass would fail the second.
                Dim viewer As Viewer = Application.OpenForms.OfType(Of Viewer).Single
                Dim image As Bitmap = Find(Of PictureBox)(viewer, "pboxTexture").Image
                Assert.Equal(If(mode = "KITS", form.myKit.SizeShirt, form.myKit.SizeShortMap), image.Size)
                Assert.Equal(image.Size, Find(Of PictureBox)(viewer, "pboxTexture").Size)
                ' In KITS mode btnFullShirt shows texture 1. After btnMode switches to MAPS,
                ' btnFullShort shows texture 4. Either way the viewer's picture box is sized to
                ' the texture.
                Assert.Equal(Pixel(form.myKit.RX3File, If(mode = "KITS", 1, 4)).ToArgb, image.GetPixel(20, 20).ToArgb)
                ' OnKeyDown is protected on Control, so reflection calls it to deliver Escape as a
                ' key press. The viewer must then be disposed.
                GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(viewer, {New KeyEventArgs(Keys.Escape)})
                Assert.True(viewer.IsDisposed)
                Click(form, "btnMode")
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheNullLogoMakesTheLogoTransparentAndAPatchInstallsIt()
        Using form As Manager = StartManager()
            ' lblNullLogo gives the logo texture zero alpha, and the patch on 218 carries that
            ' transparency into the installed kit_111_0_0.rx3.
            Click(form, "lblNullLogo")
            Assert.Equal(0, CInt(Pixel(form.myKit.RX3File, 0).A))
            Click(form, "btnGo")
            Assert.Equal(0, CInt(Pixel(Kit(Path.Combine(GameFolder, "Game/data/sceneassets/kit/kit_111_0_0.rx3")), 0).A))
        End Using
    End Sub

    <Fact>
    Public Sub CaricaElencoKitsDisponibiliListsTheTeamsKitTypes()
        ' A bare New Manager loads no game, so only the kit type combo and myKit take part.
        Using form As New Manager
            Dim types As ComboBox = Find(Of ComboBox)(form, "cbTypes")
            form.myKit.KitID = 3
            ' The expected lists match KitsCollection read bit by bit. 11 is 1011 in binary,
            ' giving bits 0, 1 and 3 (Home, Away, Third), so KitID 3 is kept.
            form.CaricaElencoKitsDisponibili(New FifaTeam With {.KitsCollection = 11})
            Assert.Equal({"Home Kit", "Away Kit", "Third Kit"}, types.Items.Cast(Of String))
            Assert.Equal(3, form.myKit.KitID)

            ' A kit type the team lacks, or beyond its highest, falls back to Home.
            form.myKit.KitID = 2
            ' KitID 2 is bit 2, which 11 lacks, so the kit falls back to 0. With 17 (10001) only
            ' Home and bit 4, shown as 4° Kit, are listed, and KitID 5 also falls back to 0.
            form.CaricaElencoKitsDisponibili(New FifaTeam With {.KitsCollection = 11})
            Assert.Equal(0, form.myKit.KitID)
            form.myKit.KitID = 5
            form.CaricaElencoKitsDisponibili(New FifaTeam With {.KitsCollection = 17})
            Assert.Equal({"Home Kit", "4° Kit"}, types.Items.Cast(Of String))
            Assert.Equal(0, form.myKit.KitID)
        End Using
    End Sub

    <Fact>
    Public Sub TheSearchBoxFindsNextClosesAndIsLost()
        Using form As New Manager
            Teams(form).Items.AddRange({"Athletic", "City", "Harbour", "Rovers", "World XI"})
            Dim search As TextBox = Find(Of TextBox)(form, "textSearch")
            Dim button As i68Ars11.i68BevelButton = Find(Of i68Ars11.i68BevelButton)(form, "btnSearch")
            Click(form, "lblSearchTeam")
            search.Text = "r"
            ' "r" skips Athletic and City, which have none, and stops at Harbour, the first item
            ' containing it. Each NEXT then moves on in list order to Rovers and World XI.
            Assert.Equal("Harbour", Teams(form).SelectedItem)
            Assert.Equal("NEXT", button.Caption)
            Click(form, "btnSearch")
            Assert.Equal("Rovers", Teams(form).SelectedItem)
            Click(form, "btnSearch")
            Assert.Equal("World XI", Teams(form).SelectedItem)
            ' World XI is the last match, so the button turns dark red with CLOSE, and its next
            ' click hides pnlSearch.
            Assert.Equal("CLOSE", button.Caption)
            Assert.Equal(Color.DarkRed, button.BackColor)
            Click(form, "btnSearch")
            Assert.False(form.Controls.Find("pnlSearch", True).Single.Visible)

            search.Text = ""
            Assert.Equal("LOST", button.Caption)
        End Using
    End Sub

End Class
