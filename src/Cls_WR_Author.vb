''' <summary>
''' The replay's author: his keys in the arena and what he alone was awarded in the battle.
''' </summary>
Public Class Cls_WR_Author
    Public Property BattleId As String = ""
    Public Property WgId As String = ""
    Public Property Team As String = ""
    Public Property SquadId As String = ""
    Public Property Squaders As New List(Of String)
    Public Property DefaultVehicleIsNotZeroSymbolInKey As Boolean
    Public Property НацияДляОтметок As String = ""
    Public Property Result As New AuthorResult

    Public Class AuthorResult
        Public Property ПолученаОтметка As Integer
        Public Property ПолученаСтепень As Integer
        Public Property ПолученаСтепеньВпервые As Boolean
    End Class
End Class
