''' <summary>
''' Tests RX3File on the kit file FM.rx3 in the tests' folder: reading it, listing its textures,
''' decoding them and replacing one from a PNG. DefaultKit reads the file and then loads the texture
''' definitions, the order every test keeps. OneColourPng writes a single-colour PNG of a chosen
''' size into a new folder, so import results can be checked pixel by pixel.
''' </summary>
Public Class RX3FileTests

    Private Function DefaultKit() As RX3File
        Dim kit As New RX3File With {.FileName = Path.Combine(Folder, "FM.rx3")}
        kit.Read()
        kit.LoadTexturesDefinitions()
        Return kit
    End Function

    Private Function OneColourPng(ByVal size As Size, ByVal colour As Color) As String
        Dim name As String = Path.Combine(NewFolder(), "colour.png")
        Using image As New Bitmap(size.Width, size.Height)
            Using g As Graphics = Graphics.FromImage(image)
                g.Clear(colour)
            End Using
            image.Save(name, Imaging.ImageFormat.Png)
        End Using
        Return name
    End Function

    <Fact>
    Public Sub TheDefaultKitHoldsTheFiveTexturesInOrder()
        Dim kit As RX3File = DefaultKit()
        ' The expected order is logo, shirt, shirt map, short and short map.
        Dim sizes As Size() = {New FifaKit().SizeLogo, New FifaKit().SizeShirt, New FifaKit().SizeShirtMap, New FifaKit().SizeShort, New FifaKit().SizeShortMap}
        Assert.Equal(sizes, kit.TextureList.Select(Function(t) New Size(t.Width, t.Height)))
        Assert.Equal(RX3Texture.TextureFormats.DXT5, kit.TextureList(0).Format)
        For counter As Integer = 0 To 4
            ' Each texture must decode from the shared DataStream into an image of its own size.
            Assert.Equal(sizes(counter), kit.TextureList(counter).Render(kit.DataStream).Size)
        Next
    End Sub

    <Fact>
    Public Sub AnImportedImageIsRenderedAndKeptThroughWriteAndRead()
        Dim kit As RX3File = DefaultKit()
        Dim length As Long = kit.DataStream.Length
        Dim picture As New PictureBox
        ' ImportTexture is expected to show the image in the picture box and to overwrite the
        ' texture's bytes in place, leaving the stream length unchanged.
        kit.TextureList(1).ImportTexture(OneColourPng(New FifaKit().SizeShirt, Color.FromArgb(255, 200, 30, 60)), picture, kit.DataStream)
        Assert.Equal(New FifaKit().SizeShirt, picture.Image.Size)
        Assert.Equal(length, kit.DataStream.Length)

        Dim saved As String = Path.Combine(NewFolder(), "saved.rx3")
        kit.Write(saved)
        Dim again As New RX3File With {.FileName = saved}
        again.Read()
        again.LoadTexturesDefinitions()
        Dim pixel As Color = CType(again.TextureList(1).Render(again.DataStream), Bitmap).GetPixel(500, 500)
        ' DXT1 keeps colours in 5-6-5 bits.
        Assert.InRange(pixel.R, 192, 208)
        ' Green keeps six bits, so its step is about 4 against about 8 for red and blue, hence the
        ' narrower window around 30.
        Assert.InRange(pixel.G, 26, 34)
        Assert.InRange(pixel.B, 52, 68)
        ' The shirt map beside it is untouched.
        Assert.Equal(CType(DefaultKit().TextureList(2).Render(DefaultKit().DataStream), Bitmap).GetPixel(9, 9), CType(again.TextureList(2).Render(again.DataStream), Bitmap).GetPixel(9, 9))
    End Sub

    <Fact>
    Public Sub AnImageOfAnotherSizeIsRefused()
        Dim kit As RX3File = DefaultKit()
        Dim before As Byte() = kit.DataStream.ToArray
        ' A 64 by 64 image does not match the logo size, so it is refused and the stream bytes
        ' stay exactly as before.
        Assert.Throws(Of ArgumentException)(Sub() kit.TextureList(0).ImportTexture(OneColourPng(New Size(64, 64), Color.Red), New PictureBox, kit.DataStream))
        Assert.Equal(before, kit.DataStream.ToArray)
    End Sub

    <Fact>
    Public Sub AFileThatIsNotRX3FailsToLoad()
        Dim name As String = Path.Combine(NewFolder(), "kit.rx3")
        File.WriteAllText(name, "not a kit file at all")
        Dim kit As New RX3File With {.FileName = name}
        ' Read accepts any bytes, and the check of the format comes only when the texture
        ' definitions are loaded.
        kit.Read()
        Assert.Throws(Of InvalidDataException)(Sub() kit.LoadTexturesDefinitions())
    End Sub

End Class
