Imports System.Globalization
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Turns JSON text into a ДжейсонОбъект.
''' </summary>
Public Class Cls_JsonParserNMS
    ''' <summary>
    ''' Parses one JSON text. An object's scalars go to Кортежи as text (numbers in their invariant
    ''' form with a dot, "true"/"false", null as "null", strings as they are: dates are not converted),
    ''' nested objects to Словари, arrays of objects to ПеречисленияОбъектов and every other array to
    ''' ПеречисленияПростые. A top-level array is stored the same way under the name "" (so the
    ''' replay's second block gives its objects in ПеречисленияОбъектов("")), a top-level scalar in
    ''' Кортежи(""). Empty text (a failed download) gives an empty object.
    ''' </summary>
    Public Function ParseJsonString(json As String) As ДжейсонОбъект
        Dim результат As New ДжейсонОбъект
        If String.IsNullOrWhiteSpace(json) Then Return результат

        Dim корень As JToken
        Using reader As New JsonTextReader(New StringReader(json)) With {
            .DateParseHandling = DateParseHandling.None,
            .FloatParseHandling = FloatParseHandling.Decimal
        }
            корень = JToken.ReadFrom(reader)
        End Using

        Select Case корень.Type
            Case JTokenType.Object
                ЗаполнитьОбъект(результат, CType(корень, JObject))
            Case JTokenType.Array
                ЗаписатьПеречисление(результат, "", CType(корень, JArray))
            Case Else
                результат.Кортежи.Add("", ТекстЗначения(корень))
        End Select
        Return результат
    End Function

    Private Sub ЗаполнитьОбъект(объект As ДжейсонОбъект, источник As JObject)
        For Each свойство As JProperty In источник.Properties()
            Select Case свойство.Value.Type
                Case JTokenType.Object
                    Dim вложенный As New ДжейсонОбъект
                    ЗаполнитьОбъект(вложенный, CType(свойство.Value, JObject))
                    объект.Словари.Add(свойство.Name, вложенный)
                Case JTokenType.Array
                    ЗаписатьПеречисление(объект, свойство.Name, CType(свойство.Value, JArray))
                Case Else
                    объект.Кортежи.Add(свойство.Name, ТекстЗначения(свойство.Value))
            End Select
        Next
    End Sub

    Private Sub ЗаписатьПеречисление(объект As ДжейсонОбъект, имя As String, массив As JArray)
        ' Only a non-empty array of objects goes to ПеречисленияОбъектов; any other (scalars, empty,
        ' nested arrays such as [x, y] pairs, mixed) goes to ПеречисленияПростые, an element that is
        ' itself an array or object kept as its compact JSON text, e.g. "[1,2]".
        If массив.Count > 0 AndAlso массив.All(Function(элемент) элемент.Type = JTokenType.Object) Then
            Dim элементы As New Dictionary(Of Integer, ДжейсонОбъект)
            For i = 0 To массив.Count - 1
                Dim элемент As New ДжейсонОбъект
                ЗаполнитьОбъект(элемент, CType(массив(i), JObject))
                элементы.Add(i, элемент)
            Next
            объект.ПеречисленияОбъектов.Add(имя, элементы)
        Else
            Dim элементы As New Dictionary(Of Integer, String)
            For i = 0 To массив.Count - 1
                элементы.Add(i, ТекстЗначения(массив(i)))
            Next
            объект.ПеречисленияПростые.Add(имя, элементы)
        End If
    End Sub

    Private Function ТекстЗначения(значение As JToken) As String
        Select Case значение.Type
            Case JTokenType.Null
                Return "null"
            Case JTokenType.String
                Return CStr(CType(значение, JValue).Value)
            Case JTokenType.Boolean
                Return If(CBool(CType(значение, JValue).Value), "true", "false")
            Case JTokenType.Integer, JTokenType.Float
                Return Convert.ToString(CType(значение, JValue).Value, CultureInfo.InvariantCulture)
            Case Else
                Return значение.ToString(Formatting.None)
        End Select
    End Function
End Class
