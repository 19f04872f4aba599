''' <summary>
''' Describes one adboard: its IDs, .rx3 file name and texture, an install mode stored as an integer
''' from AdboardInstallModes, and a fixed 512 by 1024 size; a new instance starts with ID 0,
''' Standard mode and a default file name.
''' </summary>
Public Class FifaAdboard

    Enum AdboardInstallModes
        Standard = 0
        TeamGroup = 1
        SpecificTeam = 2
    End Enum

    Public Property ID As Integer
    Public Property GroupID As Integer
    Public Property TeamID As Integer
    Public Property FileName As String
    ''' <summary>
    ''' Holds an AdboardInstallModes value; the constructor starts it at Standard.
    ''' </summary>
    Public Property InstallMode As Integer
    Public Property Texture As RX3File = New RX3File
    Public ReadOnly Property Size As Size
        Get
            Return New Size(512, 1024)
        End Get

    End Property

    Sub New()
        ID = 0
        InstallMode = AdboardInstallModes.Standard
        FileName = "adboard_1_0.rx3"
    End Sub

End Class
