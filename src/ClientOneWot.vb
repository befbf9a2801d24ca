' Holds one game client's descriptive strings and derives related fields inside property setters.
' Setting ClientVer fills the one-dot and two-dot prefixes. Setting ClientXml fills
' ClientSpeciality and the build fields. Setting ClientType rebuilds ClientDescription from
' ClientXml, ClientCluster and ClientName, so those must be set first. The matching function
' compares a replay version with ClientXml and ClientVer and returns one of the structure's three
' strings.
Imports System.Linq

Public Class Cls_OneWotClient

  'OneWot_1.5.2.0_Common Test #431

  Public Property FolderPath As String = ""
  Public Property ClientPath As String = ""

  Dim _ClientVer As String = ""
  Public Property ClientVer As String
    Get
      Return _ClientVer
    End Get
    Set(value As String)
      _ClientVer = value

      Dim k As Integer = 0
      Dim kk As Integer = 0
      For i As Integer = 0 To value.Count - 1
        Dim d As String = value(i)
        If d = "." Then
          If k = 1 Then
            ClientVerOneDot = Microsoft.VisualBasic.Left(value, i)
          ElseIf k = 2 Then
            ClientVerTwoDot = Microsoft.VisualBasic.Left(value, i)
            Exit For
          End If
          k += 1
        End If
      Next
      ' With one dot, such as "1.5", ClientVerOneDot becomes "1.5" and ClientVerTwoDot becomes
      ' "1.5.0". With two dots, ClientVerTwoDot is the whole value.
      If ClientVerOneDot.Count = 0 Then
        ClientVerOneDot = value
        ClientVerTwoDot = value & ".0"
      ElseIf ClientVerTwoDot.Count = 0 Then
        ClientVerTwoDot = value
      End If

    End Set
  End Property

  Public Property ClientVerOneDot As String = ""
  Public Property ClientVerTwoDot As String = ""

  Public Property ClientMods As String = ""
  Public Function ClientModsFolderName() As String
    If ClientSpeciality = "Common Test" Then
      Return ClientMods & " " & ClientSpeciality
    Else
      Return ClientMods
    End If
  End Function

  Dim _ClientXml As String = ""
  Public Property ClientXml As String
    Get
      Return _ClientXml
    End Get
    Set(value As String)
      _ClientXml = value

      ' "v.1.5.2.0 Common Test #431" splits into four words. Removing the first and last leaves
      ' "Common Test" as ClientSpeciality, and "#431" gives ClientOnlyBuildInt 431.
      Dim f() As String = Microsoft.VisualBasic.Split(value, " ")
      If f.Count > 2 Then
        Dim specs As String = value
        specs = Microsoft.VisualBasic.Replace(specs, f(0), "")
        specs = Microsoft.VisualBasic.Replace(specs, f(f.Count - 1), "")
        ClientSpeciality = Microsoft.VisualBasic.Trim(specs)
      End If

      If f(f.Count - 1).Contains("#") Then
        ClientOnlyBuild = f(f.Count - 1)
        Dim sss As String = Microsoft.VisualBasic.Replace(ClientOnlyBuild, "#", "")
        Try
          ClientOnlyBuildInt = Convert.ToInt32(sss)
        Catch ex As Exception

        End Try

      End If

    End Set
  End Property

  Public Property ClientName As String = ""
  Public Property ClientNameWithFold As String = ""

  'OneWot v.1.6.1.0 #431
  Dim _ClientExe As String = ""
  Public Property ClientExe As String
    Get
      Return _ClientExe
    End Get
    Set(value As String)
      Dim spaceIdx As Integer = InStr(value, " ")
      If spaceIdx > 0 Then
        value = Left(value, spaceIdx - 1)
      End If
      value = Replace(value, "v.", "")
      _ClientExe = value
    End Set

  End Property

  Public Property ClientDateForSort As String = ""

  Public Property ClientCluster As String = ""
  Public Property ClientKey As String = ""
  Dim _ClientType As String = ""
  Public Property ClientType As String
    Get
      Return _ClientType
    End Get
    Set(value As String)
      _ClientType = value

      ' Drops "Common Test " from ClientXml and appends whatever ClientName has beyond ClientXml.
      ClientDescription = $"{Replace(ClientXml, "Common Test ", "")} {_ClientType} ({ClientCluster}){Replace(ClientName, ClientXml, "")}"

    End Set
  End Property

  Public Property ClientDescription As String = ""

  Public Function ЧтоСовпало_уРеплея_иКлиента(версияРеплея As String) As String
    версияРеплея = $"v.{Replace(версияРеплея, "v.", "")}"
    Dim версияРеплея2 As String = Replace(версияРеплея, ".0 ", " ")
    If (ClientXml = версияРеплея) OrElse (ClientXml = версияРеплея2) Then
      Return ВариантыСовпадений_уРеплея_иКлиента.Версия_иБилд
    ElseIf (Replace(версияРеплея, "Common Test ", "").Contains($"v.{_ClientVer} #")) Then
      Return ВариантыСовпадений_уРеплея_иКлиента.ТолькоВерсия
    ElseIf (Replace(версияРеплея2, "Common Test ", "").Contains($"v.{_ClientVer} #")) Then
      Return ВариантыСовпадений_уРеплея_иКлиента.ТолькоВерсия
    Else
      Return ВариантыСовпадений_уРеплея_иКлиента.Ничего
    End If
  End Function

  Public Property ClientSpeciality As String = ""
  Public Property ClientOnlyBuild As String = ""
  Public Property ClientOnlyBuildInt As Integer = -1

  Public Sub New()
  End Sub
End Class
''' <summary>
''' Варианты совпадений сборок. Частичные совпадения для определения вероятного клиента на основе дивиженных реплеев
''' </summary>
Structure ВариантыСовпадений_уРеплея_иКлиента
  Public Shared ReadOnly Property Ничего As String = "Ничего"
  Public Shared ReadOnly Property ТолькоВерсия As String = "ТолькоВерсия"
  Public Shared ReadOnly Property Версия_иБилд As String = "Версия_иБилд"
End Structure
