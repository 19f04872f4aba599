''' <summary>
''' The game database that FifaManager.Database holds; no member is read from it yet.
''' </summary>
Public Class DBFile

End Class
