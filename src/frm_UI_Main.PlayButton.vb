Partial Public Class frm_UI_Main

    ''' <summary>
    ''' Colours the Play button by how well the found clients fit the replay: green for an exact
    ''' client, the colour of the closest candidate as in the client paths tree when a client
    ''' probably fits, and red when none does.
    ''' </summary>
    Public Sub РаскраситьКнопку_Play()
        Dim цвет As Color = Color.LightCoral
        If GlobalPref.FullMatchedClients.Count > 0 Then
            цвет = Color.PaleGreen
        ElseIf GlobalPref.PartialMatchedClients.Count > 0 Then
            Select Case GlobalPref.PartialMatchedClients.Values.Min
                Case Is > 100
                    цвет = Color.MistyRose
                Case Is > 6
                    цвет = Color.LemonChiffon
                Case Else
                    цвет = Color.Yellow
            End Select
        End If
        Button_Play.UseVisualStyleBackColor = False
        Button_Play.BackColor = цвет
    End Sub

    ''' <summary>
    ''' The Play button: one fitting client plays the replay at once, several are offered in the
    ''' client selector, and with none the user is told so.
    ''' </summary>
    Public Sub ВыбратьКлиентИВоспроизвести()
        Dim клиенты As List(Of String)
        If GlobalPref.РаботаСКлиентами2022 Then
            клиенты = If(GlobalPref.FullMatchedClients.Count > 0, GlobalPref.FullMatchedClients, GlobalPref.PartialMatchedClients.Keys.ToList())
        Else
            клиенты = PlayReplay.arrTempPaths
        End If
        Select Case клиенты.Count
            Case 0
                MsgBox($"Не найден клиент игры для версии реплея {ThisReplay.ClientVersion.Basic}." & vbNewLine &
                       "Добавьте папки с клиентами в окне ""Клиенты игры"".", MsgBoxStyle.Exclamation)
            Case 1
                ВоспроизвестиРеплей_newUI(клиенты(0))
            Case Else
                frm_UI_ClientSelector.Show()
        End Select
    End Sub

    ''' <summary>
    ''' Starts the replay in the game client of that path: its game program (the win64 one when
    ''' there is one) with the replay's path as the argument, as the .wotreplay association does.
    ''' </summary>
    Public Sub ВоспроизвестиРеплей_newUI(путьКлиента As String)
        Process.Start(Cls_WorkWithClients.GetGameExeForRePlay(путьКлиента), """" & ThisReplay.FileOnHdd.Adress & """")
    End Sub
End Class
