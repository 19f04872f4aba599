Imports System.IO

''' <summary>
''' A kit texture file. Little-endian: "RX3l", version (4), file size, section count, then a table
''' of sections (type, offset, size, reserved). A texture section holds its format, three reserved
''' bytes, width, height and level count, two reserved bytes, then each level from the largest
''' down. Sections of other types are kept as they are.
''' </summary>
Public Class RX3File
    Private Const SectionTexture As UInteger = 1

    Public Property FileName As String
    ''' <summary>The whole file in memory, so no file stays open while a kit is loaded.</summary>
    Public Property DataStream As MemoryStream
    Public Property TextureList As List(Of RX3Texture) = New List(Of RX3Texture)

    Public Sub Read()
        DataStream = New MemoryStream(File.ReadAllBytes(FileName))
    End Sub

    ''' <summary>Fills TextureList from DataStream, in file order; throws when it is no RX3 file.</summary>
    Public Sub LoadTexturesDefinitions()
        Dim reader As New BinaryReader(DataStream, Text.Encoding.ASCII, True)
        Dim sectionCount As UInteger
        Dim sectionType As UInteger
        Dim sectionOffset As UInteger
        Dim texture As RX3Texture

        DataStream.Position = 0
        If DataStream.Length < 16 OrElse Text.Encoding.ASCII.GetString(reader.ReadBytes(4)) <> "RX3l" Then
            Throw New InvalidDataException(FileName & " is not an RX3 file.")
        End If
        reader.ReadUInt32()
        reader.ReadUInt32()
        sectionCount = reader.ReadUInt32()
        TextureList.Clear()
        For counter As Integer = 0 To CInt(sectionCount) - 1
            DataStream.Position = 16 + counter * 16
            sectionType = reader.ReadUInt32()
            sectionOffset = reader.ReadUInt32()
            If sectionType = SectionTexture Then
                DataStream.Position = sectionOffset
                texture = New RX3Texture
                texture.Format = reader.ReadByte()
                reader.ReadBytes(3)
                texture.Width = reader.ReadUInt16()
                texture.Height = reader.ReadUInt16()
                texture.LevelCount = reader.ReadUInt16()
                reader.ReadBytes(2)
                texture.DataOffset = DataStream.Position
                TextureList.Add(texture)
            End If
        Next
    End Sub

    Public Sub Write(ByVal Path As String)
        File.WriteAllBytes(Path, DataStream.ToArray)
    End Sub
End Class
