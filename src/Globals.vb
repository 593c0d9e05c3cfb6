''' <summary>
''' Shared game state, starting with an empty player array, zero players and the game not yet begun.
''' </summary>
Module Globals
    Public GameStarted = False
    Public Players(-1)
    Public NumOfPlayers As Integer = 0
    Public i = 0
End Module
