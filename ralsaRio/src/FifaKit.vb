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
        KitID = 0
    End Sub

    ''' <summary>
    ''' Sizes are fixed per texture and do not depend on the kit. Size is a structure, so each
    ''' caller gets its own copy.
    ''' </summary>
    Public ReadOnly Property SizeLogo As Size
        Get
            Dim dim_ As Size = New Size
            dim_.Width = 128
            dim_.Height = 128
            Return dim_
        End Get
    End Property
    Public ReadOnly Property SizeShirt As Size
        Get
            Dim dim_ As Size = New Size
            dim_.Width = 1024
            dim_.Height = 1024
            Return dim_
        End Get
    End Property
    ''' <summary>
    ''' The shirt map is 256 by 512, one eighth the area of the 1024 square shirt.
    ''' </summary>
    Public ReadOnly Property SizeShirtMap As Size
        Get
            Dim dim_ As Size = New Size
            dim_.Width = 256
            dim_.Height = 512
            Return dim_
        End Get
    End Property
    Public ReadOnly Property SizeShort As Size
        Get
            Dim dim_ As Size = New Size
            dim_.Width = 1024
            dim_.Height = 512
            Return dim_
        End Get
    End Property
    ''' <summary>
    ''' The short map is half the short's width and height: 512 by 256 against 1024 by 512.
    ''' </summary>
    Public ReadOnly Property SizeShortMap As Size
        Get
            Dim dim_ As Size = New Size
            dim_.Width = 512
            dim_.Height = 256
            Return dim_
        End Get
    End Property
End Class
