Imports System.Text.RegularExpressions

''' <summary>
''' Finds the pieces of text that stand between two markers.
''' </summary>
Public Class Cls_SearchWithRegex
    ''' <summary>
    ''' Every match of start, pattern, finish in the text, in order; each piece is the pattern's
    ''' first group (the markers are matched literally).
    ''' </summary>
    Public Function ПолучитьВсеСовпадения(text As String, start As String, finish As String, pattern As String) As List(Of String)
        Dim найдено As New List(Of String)
        For Each совпадение As Match In Regex.Matches(text, Regex.Escape(start) & pattern & Regex.Escape(finish))
            найдено.Add(совпадение.Groups(1).Value)
        Next
        Return найдено
    End Function
End Class
