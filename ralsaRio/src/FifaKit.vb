''' <summary>
''' Describes one team kit: its IDs, file name and RX3File, with KitID holding a KitTypes value that
''' starts at Home. The read-only sizes are fixed dimensions for the logo, shirt, short and their
''' maps, built as a new Size on every read; nothing here checks a texture against them.
''' </summary>
Public Class FifaKit

    Public Enum KitTypes
        Home = 0
        Away = 1
        Goalie = 2
        Third = 3
        Alternative = 4
        CreateNew = 5
    End Enum

    Public Property ID As Integer
    Public Property TeamID As Integer
    Public Property KitID As Integer
    Public Property FileName As String
    Public Property RX3File As New RX3File


    Sub New()
        KitID = KitTypes.Home
    End Sub

    Public ReadOnly Property SizeLogo As Size
        Get
            Return New Size(128, 128)
        End Get
    End Property
    Public ReadOnly Property SizeShirt As Size
        Get
            Return New Size(1024, 1024)
        End Get
    End Property
    Public ReadOnly Property SizeShirtMap As Size
        Get
            Return New Size(256, 512)
        End Get
    End Property
    Public ReadOnly Property SizeShort As Size
        Get
            Return New Size(1024, 512)
        End Get
    End Property
    Public ReadOnly Property SizeShortMap As Size
        Get
            Return New Size(512, 256)
        End Get
    End Property
End Class
