Imports System.Reflection
Imports ralsaRio

''' <summary>
''' Test helper: links the program's PrgData where the program looks for it (Application.StartupPath,
''' which is the test host's folder here), puts the stand-in archive tool on PATH, builds a stand-in
''' game once and points Mono's registry at it. StartManager gives each test a fresh copy of that
''' game and a Manager whose start work has completed.
''' </summary>
Public Module StandIns
    Public ReadOnly Folder As String = Path.GetDirectoryName(GetType(StandIns).Assembly.Location)
    Public ReadOnly PatchFiles As String = Path.Combine(Folder, "PrgData/PatchFiles")
    Public ReadOnly GameFolder As String = Path.Combine(Folder, "game")
    Private ReadOnly Template As String = Path.Combine(Folder, "game-template")
    Private ReadOnly Link As String = Path.Combine(Application.StartupPath, "PrgData")

    Sub New()
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Folder, "registry"))
        Dim key As String = Path.Combine(Folder, "registry/LocalMachine/software/wow6432node/ea sports/fifa 11")
        Directory.CreateDirectory(key)
        File.WriteAllText(Path.Combine(key, "values.xml"), "<values><value name=""Install Dir"" type=""string"">" & GameFolder & "</value></values>")
        Run("ln", "-sfn """ & Path.Combine(Folder, "PrgData") & """ """ & Link & """")
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf CleanUp
        ' GDI+ opens image files by their literal name, which MONO_IOMAP does not map.
        Run("cp", """" & Path.Combine(PatchFiles, "NullLogo.png") & """ """ & Application.StartupPath & "\PrgData\PatchFiles\NullLogo.png""")

        ' The game: every kit of Teamkits.txt is the default kit, but City's kits have a red shirt.
        Dim redKit As RX3File = Kit(Path.Combine(PatchFiles, "FM.rx3"))
        redKit.TextureList(1).ImportTexture(Png(New Size(1024, 1024), Color.Red), New PictureBox, redKit.DataStream)
        redKit.Write(Path.Combine(Folder, "City.rx3"))
        If Directory.Exists(Template) Then Directory.Delete(Template, True)
        Directory.CreateDirectory(Path.Combine(Template, "Game/data/sceneassets/kit"))
        File.WriteAllText(Path.Combine(Template, "Game/fifa.exe"), "")
        Dim worker As New FifaFSWorker With {.FifaPath = Template, .ProgramPath = Folder, .CurrentBigFile = "data0"}
        worker.CreateBigFile()
        Dim kits As New TXTFile With {.Path = PatchFiles, .FullName = "Teamkits.txt", .EncodingSet = "unicode"}
        kits.LoadTable()
        For Each row As DataRow In kits.Table.Rows
            worker.WorkingFile = "data/sceneassets/kit/kit_" & row(22) & "_" & row(1) & "_0.rx3"
            worker.ImportFile(Path.Combine(If(row(22) = "45", Folder & "/City.rx3", PatchFiles & "/FM.rx3")), True)
        Next
        worker.GenerateBHFile()
    End Sub

    Private Sub Run(ByVal program As String, ByVal arguments As String)
        Using process As Process = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False})
            process.WaitForExit()
        End Using
    End Sub

    ''' <summary>Removes the link and the images that GDI+ wrote under their literal names beside the test host.</summary>
    Private Sub CleanUp(ByVal sender As Object, ByVal e As EventArgs)
        File.Delete(Link)
        For Each name As String In Directory.GetFiles(Path.GetDirectoryName(Application.StartupPath), "*.png")
            If name.Contains("\") Then Run("rm", "-f """ & name & """")
        Next
    End Sub

    Public Function Kit(ByVal FileName As String) As RX3File
        Dim result As New RX3File With {.FileName = FileName}
        result.Read()
        result.LoadTexturesDefinitions()
        Return result
    End Function

    Public Function Png(ByVal size As Size, ByVal colour As Color, Optional ByVal name As String = "colour.png") As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ixveRex-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Using image As New Bitmap(size.Width, size.Height)
            Using g As Graphics = Graphics.FromImage(image)
                g.Clear(colour)
            End Using
            image.Save(Path.Combine(folder, name), Imaging.ImageFormat.Png)
        End Using
        Return Path.Combine(folder, name)
    End Function

    Public Function Pixel(ByVal kit As RX3File, ByVal texture As Integer) As Color
        Return CType(kit.TextureList(texture).Render(kit.DataStream), Bitmap).GetPixel(20, 20)
    End Function

    ''' <summary>A fresh copy of the stand-in game and a Manager shown as the program shows it, once its start work has completed.</summary>
    Public Function StartManager() As Manager
        If Directory.Exists(GameFolder) Then Run("rm", "-rf """ & GameFolder & """")
        Run("cp", "-a """ & Template & """ """ & GameFolder & """")
        ' The code names the folder both Game and game; MONO_IOMAP does not map the case of a folder.
        Run("ln", "-s Game """ & Path.Combine(GameFolder, "game") & """")
        For Each name As String In Directory.GetFiles(PatchFiles, "Work*")
            File.Delete(name)
        Next
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        ' Mono starts a program with the cross-thread check off; a PATCH of an earlier test may have turned it on.
        Control.CheckForIllegalCrossThreadCalls = False
        ' The program's main form is its default instance, which the Viewer reads.
        Dim forms As Object = GetType(Manager).Assembly.GetType("ixveRex.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim form As Manager = forms.GetType.GetProperty("Manager").GetValue(forms)
        form.Show()
        WaitFor(Function() form.myOperation = "Wait")
        Return form
    End Function

    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(60)
        Do Until condition() OrElse Now > limit
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Assert.True(condition())
    End Sub

    ''' <summary>
    ''' While it runs, presses the first button of each message box shown (Yes or OK), on the box's
    ''' own thread, and keeps the box's title in Titles.
    ''' </summary>
    Public Function AnswerMessages(ByVal Titles As List(Of String)) As Windows.Forms.Timer
        Dim timer As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   For Each box As i68Ars11.i68MsgBox In Application.OpenForms.OfType(Of i68Ars11.i68MsgBox).Where(Function(b) b.Tag Is Nothing).ToArray
                                       box.Tag = "answered"
                                       Titles.Add(box.Text)
                                       box.BeginInvoke(New MethodInvoker(AddressOf CType(box.AcceptButton, Button).PerformClick))
                                   Next
                               End Sub
        Return timer
    End Function

    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True).Single, T)
    End Function

    ''' <summary>Clicks a control as the mouse does.</summary>
    Public Sub Click(ByVal form As Form, ByVal name As String)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.Controls.Find(name, True).Single, {EventArgs.Empty})
    End Sub
End Module
