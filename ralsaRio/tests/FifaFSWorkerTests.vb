''' <summary>FifaFSWorker as the program calls it, against the stand-in archive tool.</summary>
Public Class FifaFSWorkerTests

    ''' <summary>
    ''' PrintFileList is expected to write the entry names, one a line, to
    ''' WorkingPath\CurrentBigFile.txt (game\data0.txt here). The listing therefore follows whatever
    ''' WorkingPath holds at the call.
    ''' </summary>
    Private Function Listing(ByVal w As FifaFSWorker) As String()
        w.PrintFileList()
        Return File.ReadAllLines(Path.Combine(w.WorkingPath, w.CurrentBigFile & ".txt"))
    End Function

    <Fact>
    Public Sub CreatesImportsListsExtractsAndDeletes()
        Dim game As String = NewFolder()
        Dim w As FifaFSWorker = Worker(game)
        File.WriteAllText(Path.Combine(game, "a.txt"), "kit A")
        File.WriteAllText(Path.Combine(game, "b.txt"), "kit B")
        ' A new archive must list no entries.
        Assert.True(w.CreateBigFile())
        Assert.Empty(Listing(w))

        ' With no source path given, the file is expected to come from the game folder, which is
        ' also WorkingPath here. True stores the entry compressed, as the raw extract below shows.
        w.WorkingFile = "data/x/a.txt"
        w.ImportFile(True)
        w.WorkingFile = "data/x/b.txt"
        ' An explicit source with False stores b.txt as it is, so ExtractFileAs later reads "kit
        ' B" without decompressing.
        w.ImportFile(Path.Combine(game, "b.txt"), False)
        Assert.Equal({"data/x/a.txt", "data/x/b.txt"}, Listing(w))

        ' A fresh working folder keeps the extracted a.txt apart from the source a.txt in the game
        ' folder.
        w.WorkingPath = NewFolder()
        w.WorkingFile = "data/x/a.txt"
        w.ExtractFile()
        Dim extracted As String = Path.Combine(w.WorkingPath, "a.txt")
        ' The entry was imported compressed, so the raw extract differs from the text.
        ' DecompressFile with no argument works on that extracted file in place.
        Assert.NotEqual("kit A", File.ReadAllText(extracted))
        w.DecompressFile()
        Assert.Equal("kit A", File.ReadAllText(extracted))
        w.WorkingFile = "data/x/b.txt"
        w.ExtractFileAs(Path.Combine(w.WorkingPath, "plain.txt"))
        Assert.Equal("kit B", File.ReadAllText(Path.Combine(w.WorkingPath, "plain.txt")))

        ' DeleteFile removes the entry named by WorkingFile, now data/x/b.txt.
        w.DeleteFile()
        Assert.Equal({"data/x/a.txt"}, Listing(w))
    End Sub

    <Fact>
    Public Sub MakesTheIndexAndDeletesFromItOnly()
        Dim game As String = NewFolder()
        Dim w As FifaFSWorker = Worker(game)
        File.WriteAllText(Path.Combine(game, "a.txt"), "kit A")
        w.CreateBigFile()
        ' The same source file is imported under two entry names.
        For Each name As String In {"data/x/a.txt", "data/x/c.txt"}
            w.WorkingFile = name
            w.ImportFile(Path.Combine(game, "a.txt"), False)
        Next
        Dim bh As String = Path.Combine(game, "Game/data0.bh")
        ' The index is expected at Game/data0.bh beside the archive, with one line for each entry.
        w.GenerateBHFile()
        Assert.Equal(2, File.ReadAllLines(bh).Length)

        w.WorkingFile = "data/x/a.txt"
        ' DeleteBHReference drops only the index line of data/x/a.txt. The remaining line starts
        ' with its name and a tab, and the archive listing still has both entries.
        w.DeleteBHReference()
        Assert.StartsWith("data/x/c.txt" & vbTab, File.ReadAllLines(bh).Single)
        Assert.Equal(2, Listing(w).Length)

        ' The regeneration script rebuilds the index of the archive named by CurrentBigFile.
        w.ScriptName = "Fifa11 Regenerate BH Files"
        ' The archive still holds both entries, so the rebuilt index is back to two lines.
        Assert.True(w.ExecuteWork())
        Assert.Equal(2, File.ReadAllLines(bh).Length)
    End Sub

    <Fact>
    Public Sub CompressesAndDecompressesInPlace()
        Dim folder As String = NewFolder()
        ' WorkingFile is the entry name, folders and all; the file sits flat in WorkingPath, as ExtractFile leaves it.
        Dim w As New FifaFSWorker With {.ProgramPath = Folder, .WorkingPath = folder, .WorkingFile = "data/sceneassets/kit/kit.rx3"}
        Dim name As String = Path.Combine(folder, "kit.rx3")
        File.WriteAllText(name, "kit data")
        w.CompressFile()
        ' A GZip stream always begins with the byte &H1F, so this shows CompressFile rewrote the
        ' file in place.
        Assert.Equal(&H1F, File.ReadAllBytes(name)(0))
        w.DecompressFile(name)
        Assert.Equal("kit data", File.ReadAllText(name))
        ' A file that is not compressed stays as it is.
        w.DecompressFile(name)
        Assert.Equal("kit data", File.ReadAllText(name))
    End Sub

    <Fact>
    Public Sub ExecuteScriptRunsEachLineAndNeedsAName()
        Dim game As String = NewFolder()
        Dim w As FifaFSWorker = Worker(game)
        Dim big As String = Path.Combine(game, "Game\data0.big")
        Dim script As String = Path.Combine(game, "script.txt")
        File.WriteAllText(Path.Combine(game, "a.txt"), "kit A")
        ' The script has two commands, one a line: the first creates Game\data0.big, and the
        ' second adds a.txt under the entry name data/x/a.txt.
        File.WriteAllLines(script, {"-createbig """ & big & """", "-ar """ & big & """ ""data/x/a.txt""|c """ & Path.Combine(game, "a.txt") & """"})

        Assert.True(w.ExecuteScript(script, Folder))
        Assert.Equal({"data/x/a.txt"}, Listing(w))
        ' An empty script name must give False.
        Assert.False(w.ExecuteScript("", Folder))
    End Sub

End Class
