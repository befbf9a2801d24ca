''' <summary>
''' Finds the pieces of text that stand between two markers.
''' </summary>
Public Class Cls_SearchWithRegex
    Public Function ПолучитьВсеСовпадения(text As String, start As String, finish As String, pattern As String) As List(Of String)
        Throw New NotImplementedException()
    End Function
End Class
