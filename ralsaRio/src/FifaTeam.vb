''' <summary>
''' Holds one team's IDs, names, adboard ID and the kit-type sum GetTeamKits builds.
''' </summary>
Public Class FifaTeam
    Public Property ID As Integer
    Public Property CountryID As Integer
    Public Property OfficialName As String
    Public Property ShortName As String
    Public Property AdboardID As Integer
    Public Property KitsCollection As Integer


End Class
