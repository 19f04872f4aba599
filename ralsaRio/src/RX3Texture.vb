Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports BCnEncoder.Decoder
Imports BcEncoder = BCnEncoder.Encoder.BcEncoder
Imports BCnEncoder.Shared
Imports CommunityToolkit.HighPerformance

''' <summary>
''' One texture of an RX3File: its format, size, level count and the place of its largest level in
''' the file's DataStream.
''' </summary>
Public Class RX3Texture
    ''' <summary>
    ''' The values are the format byte that RX3File reads from a texture section. Any other byte is
    ''' handled as DXT1 by Compression.
    ''' </summary>
    Public Enum TextureFormats As Byte
        DXT1 = 1
        DXT5 = 5
    End Enum

    Public Property FileName As String
    Public Property Format As TextureFormats
    Public Property Width As Integer
    Public Property Height As Integer
    Public Property LevelCount As Integer
    ''' <summary>
    ''' RX3File sets this to the stream position just past the texture section's header, which is
    ''' where the largest level starts.
    ''' </summary>
    Public Property DataOffset As Long

    Private ReadOnly Property Compression As CompressionFormat
        Get
            If Format = TextureFormats.DXT5 Then Return CompressionFormat.Bc3
            Return CompressionFormat.Bc1
        End Get
    End Property

    ''' <summary>Decodes the largest level into a 32-bit ARGB bitmap of the texture's size.</summary>
    Public Function Render(ByVal DataStream As Stream) As Image
        ' BC formats store 4x4 pixel blocks, 16 bytes each for BC3 and 8 for BC1. Sizes are
        ' rounded up to whole blocks, so a 512x256 DXT1 texture reads 128*64*8 = 65536 bytes.
        Dim blockBytes As Integer = If(Format = TextureFormats.DXT5, 16, 8)
        Dim data(((Width + 3) \ 4) * ((Height + 3) \ 4) * blockBytes - 1) As Byte
        DataStream.Position = DataOffset
        DataStream.Read(data, 0, data.Length)

        Dim pixels As ColorRgba32() = New BcDecoder().DecodeRaw(data, Width, Height, Compression)
        Dim argb(pixels.Length * 4 - 1) As Byte
        For counter As Integer = 0 To pixels.Length - 1
            ' Format32bppArgb keeps each pixel in memory as B, G, R, A, so the channels are
            ' reordered from the decoder's RGBA.
            argb(counter * 4) = pixels(counter).b
            argb(counter * 4 + 1) = pixels(counter).g
            argb(counter * 4 + 2) = pixels(counter).r
            argb(counter * 4 + 3) = pixels(counter).a
        Next

        Dim image As New Bitmap(Width, Height, PixelFormat.Format32bppArgb)
        Dim bits As BitmapData = image.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        ' One copy covers the whole bitmap because a 32-bit row is exactly Width*4 bytes, so the
        ' stride has no padding.
        Marshal.Copy(argb, 0, bits.Scan0, argb.Length)
        image.UnlockBits(bits)
        Return image
    End Function

    ''' <summary>
    ''' Encodes the image file, which must have the texture's size, into every level of the texture
    ''' in DataStream, and shows it in Picture.
    ''' </summary>
    Public Sub ImportTexture(ByVal FileName As String, ByVal Picture As PictureBox, ByVal DataStream As Stream)
        ' The copy is taken and the source disposed so that GDI+ releases its lock on the image
        ' file, and the copy is the one later shown in Picture.
        Dim source As New Bitmap(FileName)
        Dim image As New Bitmap(source)
        source.Dispose()
        ' The new levels overwrite the old ones in place, so their lengths only match when the
        ' size matches.
        If image.Width <> Width Or image.Height <> Height Then
            Throw New ArgumentException(Path.GetFileName(FileName) & " is not " & Width & "x" & Height & ".")
        End If

        Dim argb(Width * Height * 4 - 1) As Byte
        Dim bits As BitmapData = image.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Marshal.Copy(bits.Scan0, argb, 0, argb.Length)
        image.UnlockBits(bits)
        Dim pixels(Width * Height - 1) As ColorRgba32
        For counter As Integer = 0 To pixels.Length - 1
            ' The locked bytes are B, G, R, A, so indexes 2, 1, 0 and 3 give red, green, blue and
            ' alpha.
            pixels(counter) = New ColorRgba32(argb(counter * 4 + 2), argb(counter * 4 + 1), argb(counter * 4), argb(counter * 4 + 3))
        Next

        Dim encoder As New BcEncoder(Compression)
        encoder.OutputOptions.GenerateMipMaps = True
        ' This caps the generated chain at the level count from the file header, so no more levels
        ' are written than the texture records.
        encoder.OutputOptions.MaxMipMapLevel = LevelCount
        ' ReadOnlyMemory2D takes rows then columns, so Height comes before Width.
        Dim levels As Byte()() = encoder.EncodeToRawBytes(New ReadOnlyMemory2D(Of ColorRgba32)(pixels, Height, Width))
        DataStream.Position = DataOffset
        ' Levels are written back to back from DataOffset, largest first, which is the order the
        ' file stores them.
        For Each level As Byte() In levels
            DataStream.Write(level, 0, level.Length)
        Next
        Picture.Image = image
    End Sub
End Class
