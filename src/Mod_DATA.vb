''' <summary>
''' Text with keywords cluster_***
''' </summary>
Public Class cls_DATA_servers
    ''' <summary>
    ''' Each array lists the exact server names that belong to one cluster. ПолучитьКластер matches
    ''' a name against them with exact, case-sensitive equality, which is why variants such as "US
    ''' Central" and "US CENTRAL" are listed separately.
    ''' </summary>
    Private cluster_Asia As String() = {"W.o.T.", "ASIA", "ASIA1", "Singapore", "Hong Kong", "ANZ", "HONG KONG", "亚服"}
    Private cluster_Australia As String() = {"Australia"}
    Private cluster_China As String() = {"CH1", "CH2", "CH3", "CH4", "电信（华中/华东）", "电信（华南新区）", "联通（北方）", "电信（西南/西北）", "频道1", "频道2", "电信（南方）", "中国大区", "频道3"}
    Private cluster_EU As String() = {"EU1", "EU2", "EU3", "EU4", "EU5", "1st piece of shit", "2nd piece of shit", "HEAVEN 1", "HEAVEN 2", "DRECKSERVER1", "D-S-S EU1", "D-S-S EU2", "Bot2", "Leopard 1", "Leopard 2", "EU2 l2", "EU3 l2", "EU3 l4", "EU3 l3", "EU1 l4"}
    Private cluster_PL As String() = {"PL1", "PL2"}
    Private cluster_RU As String() = {"RU1", "RU2", "RU3", "RU4", "RU5", "RU6", "RU7", "RU8", "RU9", "RU10", "RU11", "TFB", "RU12", "RU13", "RU14", "Подставы на 10 сервере)", "RU2, Москва", "RU8, Красноярск"}
    Private cluster_Sandbox As String() = {"Sandbox1", "Sandbox2", "SB1", "SB2"}
    ''' <summary>
    ''' Names here resolve to the key "Test", while the single name in cluster_TestRu resolves to
    ''' the separate key "Тест"; both keys later map to the same image and cluster type.
    ''' </summary>
    Private cluster_Test As String() = {"CT", "W.o.T. Common Test", "CT1", "W.o.T. Common Test1", "CT2", "W.o.T. Common Test2", "CT3"}
    Private cluster_TestRu As String() = {"PT1"}
    Private cluster_USA As String() = {"US East", "NA East", "US West", "NA West", "US Central", "USA", "LATAM Test", "LATAM", "South America", "US CENTRAL"}


    ''' <summary>
    ''' Возвращает ключ изображения для кластера
    ''' </summary>
    ''' <param name="cluster">Это строковый ключ: Asia, Australia, China, EU, PL, RU, Sandbox, Test, TestRu (Тест), USA</param>
    Function ПолучитьКартинкуКластера(cluster As String) As String
        ' Maps a cluster key from ПолучитьКластер to an image key. The American cluster arrives as
        ' "NA", since that is the key ПолучитьКластер returns for cluster_USA names.
        Select Case cluster
            Case Is = "RU"
                Return "_cluster_ru"
            Case Is = "Test"
                Return "_cluster_test"
            Case Is = "Тест"
                Return "_cluster_test"
            Case Is = "NA"
                Return "_cluster_usa"
            Case Is = "EU"
                Return "_cluster_eu"
            Case Is = "Asia"
                Return "_cluster_asia"
            Case Is = "PL"
                Return "_cluster_pl"
            Case Is = "Sandbox"
                Return "_cluster_sandbox"
            Case Is = "China"
                Return "_cluster_china"
            Case Is = "Australia"
                Return "_cluster_australia"
            ' The unknown marker gets its own placeholder image, unlike an unrecognised key, which
            ' falls through to the empty string below.
            Case Is = "неизвестн"
                Return "_cluster_noimage"
        End Select
        Return ""
    End Function


    ''' <summary>
    ''' Если кластер неизвестный, то определяет вручную его с помощью IsDeveloper
    ''' </summary>
    Function ВычислитьКластер(сервер As String) As String
        ' The raw name is looked up first; only the unknown marker triggers the fallback below.
        Dim результат = ПолучитьКластер(сервер)


        ' неизвестный сервер?
        If результат = "неизвестн" Then
            ' алерт и конвертация неизвестного сервера "вручную"
            If GlobalPref.РежимРазработчикаВключен AndAlso ThisReplay.FileOnHdd.ReadMode = GlobalPref.ReadModes.ForUI Then
                ' The prompt appears only in developer mode while reading for the UI, and the
                ' lookup is then repeated with the name typed into the prompt.
                сервер = InputBox("Найден неизвестный сервер!" & vbNewLine & "Нужно добавить его в cls_DATA_servers",
                         "Неизвестный сервер!", сервер)
                результат = ПолучитьКластер(сервер)
            Else
                ' Outside the interactive case, the unknown marker is returned unchanged and the
                ' problem is recorded on the current replay instead.
                ThisReplay.EnrichErrors.Add("Найден неизвестный сервер")
            End If

        End If

        ' When the name typed into the prompt is still not listed, the result is again the unknown
        ' marker and no error entry is added.
        Return результат
    End Function


    ''' <summary>
    ''' Тип кластера
    ''' </summary>
    ''' <returns>Это строка RC, CommonTest, Sandbox. Если нет, то Unknown</returns>
    Function ВычислитьТипКластераПоКластеру(кластер As String) As String

        ' Every real cluster other than Sandbox and the two test keys counts as "RC"; for example,
        ' "PL" gives "RC" and "Тест" gives "CommonTest".
        Select Case кластер
            Case Is = "RU" : Return "RC"
            Case Is = "NA" : Return "RC"
            Case Is = "EU" : Return "RC"
            Case Is = "Asia" : Return "RC"
            Case Is = "China" : Return "RC"
            Case Is = "Australia" : Return "RC"
            Case Is = "PL" : Return "RC"
            Case Is = "Sandbox" : Return "Sandbox"
            Case Is = "Test" : Return "CommonTest"
            Case Is = "Тест" : Return "CommonTest"
            Case Is = "неизвестн" : Return "Unknown"
        End Select


        ' Reached only for keys outside the list above, such as an empty string. The unknown
        ' marker itself returns "Unknown" without recording an error.
        ThisReplay.EnrichErrors.Add("Не могу вычислить кластер сервера")
        Return "Unknown"

    End Function


    ''' <summary>
    ''' Проверяет: в каком кластере находится сервер
    ''' </summary>
    ''' <returns>Это строка</returns>
    Function ПолучитьКластер(сервер As String) As String
        'Если сервер найден в списке серверов кластера, то вернуть строковый ключ кластера

        If Array.IndexOf(cluster_RU, сервер) > -1 Then Return "RU"
        ' Checks run in a fixed order and the first array containing the name decides the cluster,
        ' so a name added to two arrays would resolve to the earlier one.
        If Array.IndexOf(cluster_Test, сервер) > -1 Then Return "Test"
        If Array.IndexOf(cluster_TestRu, сервер) > -1 Then Return "Тест"
        If Array.IndexOf(cluster_USA, сервер) > -1 Then Return "NA"
        If Array.IndexOf(cluster_EU, сервер) > -1 Then Return "EU"
        If Array.IndexOf(cluster_Asia, сервер) > -1 Then Return "Asia"
        If Array.IndexOf(cluster_PL, сервер) > -1 Then Return "PL"
        If Array.IndexOf(cluster_China, сервер) > -1 Then Return "China"
        If Array.IndexOf(cluster_Sandbox, сервер) > -1 Then Return "Sandbox"
        If Array.IndexOf(cluster_Australia, сервер) > -1 Then Return "Australia"

        ' ВычислитьКластер, ПолучитьКартинкуКластера and ВычислитьТипКластераПоКластеру all
        ' compare against this marker string, so changing it requires changing each of them.
        Return "неизвестн"
    End Function

End Class


''' <summary>
''' Formatting helpers that turn integers into display strings.
''' </summary>
Public Class cls_ОбщиеМетоды

    ''' <summary>
    ''' Вход 77, выход 1:17
    ''' </summary>
    Function ЧислоВМинутыСекунды(число As Integer) As String
        ' Integer division gives the whole minutes and the remainder gives the seconds; for 77,
        ' minutes is 1 and seconds is 17, giving "1:17". Minutes are not wrapped into hours, so
        ' 3725 gives "62:05".
        Dim мин = число \ 60
        Dim сек = число - (мин * 60)
        Dim сек00 = ""
        ' Pads single-digit seconds, so 65 becomes "1:05" rather than "1:5".
        If сек < 10 Then сек00 = "0"
        Return мин & ":" & сек00 & сек
    End Function


    ''' <summary>
    ''' 3123456 превращает в 3 123 456. Не форматирует дробные части
    ''' </summary>
    Function РазрядитьЧислоПробелами(число As Integer) As String
        ' Получение знака "-"
        Dim результат12 = ""
        ' The sign is removed and kept as a prefix so that only digits are grouped; -1234 gives "-
        ' 1 234", with a space after the minus.
        If число < 0 Then
            результат12 = "- "
            число = число * -1
        End If

        Dim строка = CStr(число)
        Dim результат = ""
        ' Digits are read from the last to the first, while a counter tracks how many have been
        ' added since the last separator.
        Dim i21 = строка.Count - 1
        Dim устойчивость = 0
        For i = 0 To i21
            устойчивость += 1
            результат = строка(i21 - i) & результат
            ' A space is inserted after every third digit unless that digit is the leading one.
            ' For 3123456, spaces go in after 456 and after 123, giving "3 123 456", while 123
            ' stays "123" with no leading space.
            If устойчивость = 3 And i < i21 Then
                результат = " " & результат
                устойчивость = 0
            End If
        Next

        Return результат12 & результат
    End Function

End Class


''' <summary>
''' Класс обработки версий игры, уже принятой в рассчеты
''' </summary>
Public Class cls_DATA_pref_xml

    ''' <summary>
    ''' Версии клиента игры
    ''' </summary>
    Private версииКлиента As String() = {
    "0.7.1.1",
    "0.7.2",
    "0.7.3",
    "0.7.4",
    "0.7.5",
    "0.8.0",
    "0.8.1",
    "0.8.2",
    "0.8.3",
    "0.8.4",
    "0.8.5",
    "0.8.6",
    "0.8.7",
    "0.8.8",
    "0.8.9",
    "0.8.10",
    "0.8.11",
    "0.9.0",
    "0.9.1",
    "0.9.2",
    "0.9.3",
    "0.9.4",
    "0.9.5",
    "0.9.6",
    "0.9.7",
    "0.9.8",
    "0.9.8.1",
    "0.9.9",
    "0.9.10",
    "0.9.12",
    "0.9.13",
    "0.9.14",
    "0.9.14.1",
    "0.9.15",
    "0.9.15.0.1",
    "0.9.15.1",
    "0.9.15.1.1",
    "0.9.15.2",
    "0.9.16",
    "0.9.17",
    "0.9.17.0.1",
    "0.9.17.0.2",
    "0.9.17.0.3",
    "0.9.17.1",
    "0.9.18",
    "0.9.19",
    "0.9.19.0.1",
    "0.9.19.0.2",
    "0.9.19.1",
    "0.9.19.1.1",
    "0.9.19.1.2",
    "0.9.20",
    "0.9.20.1.1",
    "0.9.20.1.2",
    "0.9.20.1.3",
    "0.9.20.1.4",
    "0.9.20.1",
    "0.9.21",
    "0.9.21.0.1",
    "0.9.21.0.2",
    "0.9.21.0.3",
    "0.9.22",
    "0.9.22.0.1",
   "1.0.0",
   "1.0.0.1",
   "1.0.0.2",
   "1.0.0.3",
   "1.0.1",
   "1.0.1.1",
   "1.0.2",
   "1.0.2.1",
   "1.0.2.2",
   "1.0.2.3",
   "1.0.2.4",
   "1.1.0",
   "1.1.0.1",
   "1.2.0",
   "1.2.0.1",
   "1.2.0.2",
   "1.3.0"
   }

    ''' <summary>
    ''' Коды preferences.xml для версий клиента
    ''' </summary>
    Private кодыPreferencesXml As String() = {
        "4",
        "4",
        "4",
        "4",
        "4",
        "5",
        "5",
        "5",
        "5",
        "5",
        "6",
        "6",
        "6",
        "7",
        "7",
        "8",
        "8",
        "8",
        "11",
        "11",
        "11",
        "12",
        "12",
        "12",
        "12",
        "13",
        "13",
        "13",
        "13",
        "17",
        "18",
        "21",
        "21",
        "23",
        "23",
        "24",
        "24",
        "24",
        "26",
        "27",
        "27",
        "27",
        "27",
        "27",
        "28",
        "31",
        "31",
        "31",
        "32",
        "32",
        "32",
        "32",
        "33",
        "33",
        "33",
        "33",
        "33",
        "33",
        "33",
        "33",
        "33",
        "33",
        "33",
        "34",
        "34",
        "34",
        "34",
        "34",
        "34",
        "34",
        "34",
        "35",
        "35",
        "35",
        "37",
        "37",
        "37",
        "37",
        "37",
        "38"
    }


    Function ПолучитьИндексПоВерсииКлиента(версияКлиента As String) As Integer
        ' Returns -1 when the version string is not listed; matching is exact, so "1.0" does not
        ' match "1.0.0".
        Return Array.IndexOf(версииКлиента, версияКлиента)
    End Function


    Function ПолучитьКодПоИндексу(индекс As Integer) As Integer
        ' The index must come from ПолучитьИндексПоВерсииКлиента and be checked first, since -1 or
        ' any index past the end raises IndexOutOfRangeException. The stored string is converted
        ' with CInt.
        Return CInt(кодыPreferencesXml(индекс))
    End Function

End Class
