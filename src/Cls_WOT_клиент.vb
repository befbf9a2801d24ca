' Identifies a game client installed in a folder and describes it: its cluster from launcher or
' game-info config text, its client type, its version from version.xml and app_type.xml, and a
' name for an archive of it. Cluster detection feeds both ВычислитьТипКлиента and
' СоздатьИмяАрхива. The three structures hold the marker strings searched for in config files and
' the names returned. Version strings are normalised into fixed-width keys so they compare as text
' or as a Long. Date lookup can first run an external archiver over update packages in the updates
' subfolder to reset version.xml's write time.
Imports System.IO

Public Class Cls_WOT_клиент
    ''' <summary>
    ''' Launcher update-server addresses; ВычислитьКластерКлиента looks for each as a substring of
    ''' WoTLauncher.cfg text. These are Shared fields rather than constants, so they can be
    ''' reassigned at run time.
    ''' </summary>
    Public Structure WotLauncherClusters
        Public Shared asia As String = "http://update.worldoftanks.asia"
        Public Shared china As String = "http://update.worldoftanks.cn"
        Public Shared eu As String = "http://update.worldoftanks.eu"
        Public Shared ru1 As String = "http://update.wot.ru.wargaming.net"
        Public Shared ru2 As String = "http://update.worldoftanks.ru"
        Public Shared sandbox As String = "http://upd-sandbox.worldoftanks.com"
        Public Shared test As String = "http://update-ct.worldoftanks.net"
        Public Shared usa As String = "http://update.worldoftanks.com"
    End Structure
    ' https://forum.worldoftanks.asia/index.php?/topic/18432-how-to-access-the-asia-common-test-server/
    Public Structure ClusterName
        ''' <summary>
        ''' Cluster names returned by ВычислитьКластерКлиента and matched in ВычислитьТипКлиента;
        ''' ruLesta has the same value as ru and testRuLesta the same as testLesta, so a returned
        ''' name alone cannot tell those pairs apart.
        ''' </summary>
        Public Const asia As String = "Asia"
        Public Const china As String = "China"
        Public Const eu As String = "EU"
        Public Const sandbox As String = "Sandbox"
        Public Const ru As String = "RU"
        Public Const sandbox2 As String = "SandBox2"
        Public Const test As String = "Common Test"
        Public Const testLesta As String = "Public Test"
        Public Const usa As String = "USA"
        Public Const ruLesta As String = "RU" ' игра ЛестаГейминг это RU
        Public Const testRuLesta As String = "Public Test" ' это тестовый регион Лесты, ЛестаГейминг, а не Тест-сервер RU Wargaming !!!!!

    End Structure
    ''' <summary>
    ''' Complete &lt;id&gt; elements are searched for verbatim in game_info.xml, tags included, so a
    ''' match needs the id written with no whitespace inside the element.
    ''' </summary>
    Public Structure WgcClusters
        Public Const asia As String = "<id>WOT.ASIA.PRODUCTION</id>"
        Public Const china As String = "<id>WOT.CN.PRODUCTION</id>"
        Public Const eu As String = "<id>WOT.EU.PRODUCTION</id>"
        Public Const ru As String = "<id>WOT.RU.PRODUCTION</id>"
        Public Const sandbox As String = "<id>WOT.SB.PRODUCTION</id>"
        Public Const sandbox2 As String = "<id>WOT.SB2.PRODUCTION</id>"
        Public Const test As String = "<id>WOT.CT.PRODUCTION</id>"
        Public Const testLesta As String = "<id>WOT.RPT.PRODUCTION</id>"
        Public Const usa As String = "<id>WOT.NA.PRODUCTION</id>"
        Public Const ruLesta As String = "<id>MT.RU.PRODUCTION</id>" ' игра ЛестаГейминг это RU
        Public Const testRuLesta As String = "<id>MT.PT.PRODUCTION</id>" ' это тестовый регион Лесты, ЛестаГейминг, а не Тест-сервер RU Wargaming !!!!!

    End Structure

    ''' <summary>
    ''' Resolves the client type from an executable path by handing its containing folder to
    ''' ВычислитьТипКлиента.
    ''' </summary>
    Function ВычислитьТипКлиентаПоЕхе(ехеФайл As String) As String
        Dim фи As New FileInfo(ехеФайл)
        Dim папкаРодительская As String = фи.DirectoryName
        Return ВычислитьТипКлиента(папкаРодительская)
    End Function




    ''' <summary>
    ''' Returns the first &lt;version&gt; line of version.xml with its tags stripped, plus, unless
    ''' безТипа is set, a space and the uppercased app type from Get_SD_or_HD_type; a missing folder
    ''' yields an empty string.
    ''' </summary>
    Function ПолучитьПолнуюВерсиюКлиентаИзXML(папка As String, Optional безТипа As Boolean = False)
        Dim v = ""
        If Directory.Exists(папка) = True Then
            If File.Exists(папка + "\version.xml") Then
                Dim lines() As String = File.ReadAllLines(папка + "\version.xml", System.Text.Encoding.Default)
                For i As Integer = 0 To lines.Length - 1
                    If InStr(lines(i), "<version>") > 0 Then
                        v = lines(i)
                        ' Tab-adjacent forms are removed before the bare tags so a tab sitting
                        ' beside a tag goes with it; stray tabs elsewhere are dropped afterwards.
                        v = Replace(v, vbTab + "<version>", "")
                        v = Replace(v, "</version>" + vbTab, "")
                        v = Replace(v, "<version>", "")
                        v = Replace(v, "</version>", "")
                        Exit For
                    End If
                Next
            End If
            If безТипа = True Then
            Else
                v &= " " & Get_SD_or_HD_type(папка)
            End If
        End If
        ' Cleanup runs on every result: tabs removed, the literal text Common Test deleted, one
        ' pass collapsing double spaces, then a trim; an empty version with type HD therefore
        ' becomes just HD.
        v = Replace(v, vbTab, "")
        v = Replace(v, "Common Test", "")
        v = Replace(v, "  ", " ")
        v = Trim(v)
        Return v

    End Function

    ''' <summary>
    ''' Reads app_type.xml in the given folder and returns the uppercased text of the first line
    ''' containing &lt;app_type&gt;, or an empty string when the file or the tag is absent.
    ''' </summary>
    Function Get_SD_or_HD_type(папка As String)
        Dim v = ""
        If File.Exists(папка + "\app_type.xml") Then
            Dim lines() As String = File.ReadAllLines(папка + "\app_type.xml", System.Text.Encoding.Default)
            For i As Integer = 0 To lines.Length - 1
                If InStr(lines(i), "<app_type>") > 0 Then
                    Dim line = lines(i)
                    line = Replace(line, "<app_type>", "")
                    line = Replace(line, "</app_type>", "")
                    line = Replace(line, vbTab, "")
                    line = Trim(line)
                    v = UCase(line)
                    Exit For
                End If
            Next
        End If
        Return v
    End Function


    ' ВычислитьКластерКлиента -----------------------------------------------------------------------------
    ' отличие от ВычислитьТипКлиента в том, что тест, пабтест и сандбоксы в приоритете над регионом и 
    ' возвращается название версии, а не категории-типа: боевой/тестовый/песочный
    ' НЕ ОТЛИЧИТ РОССИЯ ОТ ЕЛП-ЛЕСТА
    ' папкаИгры (реквизит) - папка клиента игры
    ' Возвращаемое значение
    '   Строка - имя кластера: продакш/тест/песок/
    '   узнаём имя кластера из конфигурационных файлов игры: из WoTLauncher.cfg или game_info.xml
    Function ВычислитьКластерКлиента(папкаИгры As String) As String
        ' получаем папку рассматриваемого клиента
        ' получаем путь конфигурационного файла по порядку поиска: новая клава -> старая клава
        Dim файлЛончера = IO.Path.Combine(папкаИгры, "WoTLauncher.cfg")
        'new keyboard
        If Not IO.File.Exists(файлЛончера) Then файлЛончера = IO.Path.Combine(папкаИгры, "_notneeded", "WoTLauncher.cfg")
        ' если файл лончера существует, то он "старой клавиатуры" и в нём всегда можно зафиксировать сразу кластер
        If IO.File.Exists(файлЛончера) Then
            ' Markers are tried in the listed order and the first hit wins; InStr returns a
            ' 1-based position, so > 1 accepts a match anywhere except at the very first
            ' character. This branch never yields SandBox2, Public Test or the MT ids.
            Dim текст = IO.File.ReadAllText(файлЛончера, System.Text.Encoding.Default)
            If InStr(текст, WotLauncherClusters.asia) > 1 Then Return ClusterName.asia
            If InStr(текст, WotLauncherClusters.china) > 1 Then Return ClusterName.china
            If InStr(текст, WotLauncherClusters.eu) > 1 Then Return ClusterName.eu
            If InStr(текст, WotLauncherClusters.ru1) > 1 Then Return ClusterName.ru
            If InStr(текст, WotLauncherClusters.ru2) > 1 Then Return ClusterName.ru
            If InStr(текст, WotLauncherClusters.sandbox) > 1 Then Return ClusterName.sandbox
            If InStr(текст, WotLauncherClusters.test) > 1 Then Return ClusterName.test
            If InStr(текст, WotLauncherClusters.usa) > 1 Then Return ClusterName.usa
        Else
            ' иначе пробуем найти game_info.xml, он есть в папке как новой, так и старой клавы
            Dim файлИнфо = IO.Path.Combine(папкаИгры, "game_info.xml")
            'new keyboard
            If Not IO.File.Exists(файлИнфо) Then файлИнфо = IO.Path.Combine(папкаИгры, "_notneeded", "game_info.xml")
            ' зная что есть game_info.xml, можно получить имя кластера
            If IO.File.Exists(файлИнфо) Then
                ' Same first-hit rule as the launcher branch; the id strings differ, so the order
                ' only matters if a file holds several of them.
                Dim текст = IO.File.ReadAllText(файлИнфо, System.Text.Encoding.Default)
                If InStr(текст, WgcClusters.asia) > 1 Then Return ClusterName.asia
                If InStr(текст, WgcClusters.china) > 1 Then Return ClusterName.china
                If InStr(текст, WgcClusters.eu) > 1 Then Return ClusterName.eu
                If InStr(текст, WgcClusters.ru) > 1 Then Return ClusterName.ru
                If InStr(текст, WgcClusters.sandbox) > 1 Then Return ClusterName.sandbox
                If InStr(текст, WgcClusters.sandbox2) > 1 Then Return ClusterName.sandbox2
                If InStr(текст, WgcClusters.test) > 1 Then Return ClusterName.test
                If InStr(текст, WgcClusters.testLesta) > 1 Then Return ClusterName.testLesta
                If InStr(текст, WgcClusters.usa) > 1 Then Return ClusterName.usa
                If InStr(текст, WgcClusters.ruLesta) > 1 Then Return ClusterName.ruLesta
                If InStr(текст, WgcClusters.testRuLesta) > 1 Then Return ClusterName.testRuLesta
            End If
        End If
        ' Reached when neither config file exists or no known marker matched; ВычислитьТипКлиента
        ' then answers боевой and СоздатьИмяАрхива omits the cluster part.
        Return ""
    End Function

    ''' <summary>
    ''' Accepts either a client folder, to which version.xml is appended, or a direct path to a
    ''' version.xml file.
    ''' </summary>
    Function ПолучитьУсечённуюВерсиюКлиентаИзXML(папкаФайл As String, Optional включаяБилд As Boolean = False)
        ' обратите внимание например клиент Лесты ("4,2,1_95_#99")
        ' updates/4,2,1_95_#99/version.xml выглядит так: 
        ' <version>v.4.2.1 #99</version> 'Обратите внимание, что оно отличается от появления версии в игровом клиенте: 4.2.1_95_99
        Dim v As String = ""
        If Directory.Exists(папкаФайл) = True Then папкаФайл = IO.Path.Combine(папкаФайл, "version.xml")
        If File.Exists(папкаФайл) Then
            Dim lines() As String = File.ReadAllLines(папкаФайл, System.Text.Encoding.Default)
            For i As Integer = 0 To lines.Length - 1
                If InStr(lines(i), "<version>") > 0 Then
                    v = lines(i)
                    v = Replace(v, vbTab + "<version>", "")
                    v = Replace(v, "</version>" + vbTab, "")
                    v = Replace(v, "<version>", "")
                    v = Replace(v, "</version>", "")
                    ' Removes every v. occurrence; then, unless включаяБилд is set, cuts before
                    ' the first # so v.4.2.1 #99 gives 4.2.1 after trimming, or 4.2.1 #99 with the
                    ' build kept.
                    v = Replace(v, "v.", "")
                    If включаяБилд = False AndAlso InStr(v, "#") > 0 Then
                        v = Left(v, InStr(v, "#") - 1)
                    End If
                    Exit For
                End If
            Next
            v = Replace(v, vbTab, "")
            v = Trim(v)
        End If
        Return v
    End Function


    ''' <summary>
    ''' Returns version.xml's last write time as yyyy.MM.dd, or an empty string when the file is
    ''' missing. With корректировать_version_xml and a game_info.xml present, it first lets
    ''' НайтиАрхив_wgpkg_ИзвлечьДату_versionXml reset that time from an update package.
    ''' </summary>
    Function ПолучитьДатуИзмененияКлиентаИзXML(папкаИгры As String, Optional корректировать_version_xml As Boolean = False) As String
        ' для старого клиента Lesta, у которого заведомо меньше первая цифра - это номер сезона (например 5.) 
        ' --------------------------------------------
        If корректировать_version_xml Then
            If File.Exists(папкаИгры + "\" + "game_info.xml") = True Then
                НайтиАрхив_wgpkg_ИзвлечьДату_versionXml(папкаИгры)
            End If
        End If
        ' --------------------------------------------
        If File.Exists(папкаИгры + "\" + "version.xml") = True Then
            Dim f = New FileInfo(папкаИгры + "\" + "version.xml")
            ' The timestamp is converted with the current culture's format and its first ten
            ' characters are read as dd.MM.yyyy. They are rearranged to yyyy.MM.dd by taking the
            ' last four, the middle two and the first two.
            Dim st As String = f.LastWriteTime
            Dim dt = Left(st, 10)
            dt = Right(dt, 4) + "." + Mid(dt, 4, 2) + "." + Left(dt, 2)
            Return dt
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Ищет архив относящийся к игровой папке. В папке updates в папке игры. Извлекает оттуда version.xml и обновляет её по дате последней записи в архиве. 7zip должен находиться рядом с программой!
    ''' </summary>
    ''' <param name="папкаИгры">Папка игры</param>
    Sub НайтиАрхив_wgpkg_ИзвлечьДату_versionXml(папкаИгры As String)
        '----------------------------- !!!! zip    zip 7z.exe должен находиться рядом с программой!  zip    zip -----------------------------
        ' https://www.7-zip.org/
        Dim путь7z = Application.StartupPath + "\" + "7z.exe"
        ' Without the archiver the user is warned and version.xml keeps its write time.
        If Not File.Exists(путь7z) Then
            MsgBox("7z.exe не доступен, положите его рядом с этой программой!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim папкаИгрыОбновления As String = папкаИгры + "\" + "updates"
        If Not Directory.Exists(папкаИгрыОбновления) Then Exit Sub
        Dim подпапки = IO.Directory.GetDirectories(папкаИгрыОбновления)
        Dim архивы As New ArrayList
        For Each папка In подпапки
            ' Only subfolders with exactly one *client.wgpkg file contribute; zero or several
            ' matches are skipped.
            Dim files = IO.Directory.GetFiles(папка, "*client.wgpkg")
            If files.Count = 1 Then
                Dim fi As New FileInfo(files(0))
                ' Prefixing the archive's write time as yyyy.MM.dd HH.mm.ss plus a | separator
                ' makes the text sort below order the archives chronologically.
                Dim датаАрхива As String = fi.LastWriteTime.ToString("yyyy.MM.dd HH.mm.ss") + "|"
                архивы.Add(датаАрхива + files(0))
            End If
        Next
        архивы.Sort()
        ' lastUpdate.txt is compared with archive paths, so it is expected to hold the path of an
        ' archive already handled; reaching that archive ends the whole routine.
        Dim lastUpdatesFileName = папкаИгрыОбновления + "\" + "lastUpdate.txt"
        Dim lastUpdate = ""
        If File.Exists(lastUpdatesFileName) Then lastUpdate = File.ReadAllText(lastUpdatesFileName)
        Dim имяVersionXml = "version.xml"
        Dim извлечённыйVersionXml = Path.Combine(папкаИгрыОбновления, имяVersionXml)
        Dim versionXmlКлиента = Path.Combine(папкаИгры, имяVersionXml)
        Dim ver = ""
        If File.Exists(versionXmlКлиента) Then
            ' The client's current version including its build is the value each extracted copy
            ' must match.
            ver = ПолучитьУсечённуюВерсиюКлиентаИзXML(versionXmlКлиента, True)
        End If
        Dim путь7zВКавычках As String = """" + путь7z + """" ' 7zip
        ' Walks the sorted list from the end, newest archive first.
        For i = 0 To архивы.Count - 1
            Dim части = Split(архивы(архивы.Count - 1 - i), "|")
            Dim архив = части(1)
            If lastUpdate = архив Then Exit Sub
            ' The e switch with -o pointing at the updates folder and version.xml as the entry to
            ' pull places the copy directly in updates, without the archive's subfolders.
            Dim cmd = " e " + """" + архив + """" + " -o" + """" + папкаИгрыОбновления + """ " + """" + имяVersionXml + """"
            Dim pr As New Process
            pr.StartInfo.Arguments = cmd
            pr.StartInfo.FileName = путь7zВКавычках
            pr.StartInfo.UseShellExecute = False
            pr.StartInfo.CreateNoWindow = True
            pr.Start()
            ' Waiting for exit ensures extraction has finished before the extracted file is
            ' checked.
            pr.WaitForExit()
            If File.Exists(извлечённыйVersionXml) Then
                If File.Exists(versionXmlКлиента) = False Then
                    ' When the client has no version.xml, the extracted copy is moved into place
                    ' and the loop goes on to the next older archive.
                    File.Move(извлечённыйVersionXml, versionXmlКлиента)
                Else
                    Dim v1 As String = ПолучитьУсечённуюВерсиюКлиентаИзXML(извлечённыйVersionXml, True)
                    ' Only an archive whose version and build equal the client's has its
                    ' version.xml write time copied onto the client's file and its path passed to
                    ' ЗаписатьТекстВФайл with lastUpdate.txt. Either way the extracted copy is
                    ' deleted and the loop stops after this first comparison.
                    If v1 = ver Then
                        Dim fi As New FileInfo(versionXmlКлиента)
                        fi.LastWriteTime = New FileInfo(извлечённыйVersionXml).LastWriteTime
                        ЗаписатьТекстВФайл(архив, lastUpdatesFileName)
                    End If
                    ' удаляем извлечённую копию
                    File.Delete(извлечённыйVersionXml)
                    Exit For
                End If

            End If
        Next
    End Sub


    '''  --------------------------------------------------------------------------------------
    ''' <summary>
    ''' Тип клиента: боевой/тестовый/песочный, вычисляется по кластеру клиента
    ''' </summary>
    ''' <param name="папкаИгры"></param>
    ''' <returns></returns>
    Function ВычислитьТипКлиента(папкаИгры As String) As String
        ' Maps the cluster name: Common Test and Public Test give тестовый, Sandbox gives
        ' песочный, and everything else gives боевой, including SandBox2 and an empty result.
        Dim кластер = ВычислитьКластерКлиента(папкаИгры)
        Select Case кластер
            Case ClusterName.test 'тестовый
                Return "тестовый"
            Case ClusterName.testLesta, ClusterName.testRuLesta 'тестовый
                Return "тестовый"
            Case ClusterName.sandbox 'песочный
                Return "песочный"
        End Select
        Return "боевой"
    End Function

    ''' <summary>
    ''' Pads each of up to six dot-separated parts of the first space-delimited token to two digits
    ''' and joins them with dashes, dropping any build; 0.9.13 gives 00-09-13-00-00-00. Parts past
    ''' the sixth are ignored, and parts of three or more digits stay unpadded.
    ''' </summary>
    Function ВычислитьУниверсальныйКодВерсииКлиента(версия As String)
        ' возвращает побуквенно сравниваемый ключ-строку "00-00-00-00-00-00" вместо "11.11.11.11.11.11 #1111"
        версия = Replace(версия, "v.", "")
        Dim ss0 = Split(версия, " ")
        If ss0.Count > 0 Then
            версия = ss0(0)
            Dim ss = Split(версия, ".")
            версия = ""
            For i = 0 To 5
                Dim gg = "00"
                If ss.Count > i Then
                    gg = ss(i)
                    If gg.Count = 1 Then gg = "0" + gg
                End If
                версия = версия + gg
                If i < 5 Then версия = версия + "-"
            Next
        End If
        Return версия
    End Function
    ''' <summary>
    ''' Strips v. and keeps the text before the first space, so v.1.2.3 #45 becomes 1.2.3.
    ''' </summary>
    Function УсечьВерсиюКлиента(версия As String)
        версия = Replace(версия, "v.", "")
        Dim ss0 = Split(версия, " ")
        If ss0.Count > 0 Then версия = ss0(0)
        Return версия
    End Function
    ''' <summary>
    ''' Builds the same six-part key as ВычислитьУниверсальныйКодВерсииКлиента and appends the
    ''' build. The build is the last space-separated token, or #0 when there is none. Its # becomes
    ''' an underscore plus enough zeros to make five digits, for builds of one to five digits.
    ''' </summary>
    Function ВычислитьУниверсальныйКлючВерсииКлиента(версия As String)
        ' возвращает побуквенно сравниваемый ключ-строку "00-00-00-00-00-00" вместо "11.11.11.11.11.11 #1111"
        версия = Replace(версия, "v.", "")
        Dim сборка = ""
        Dim ss0 = Split(версия, " ")
        If ss0.Count > 0 Then
            версия = ss0(0)
            сборка = If(ss0.Count > 1, ss0(ss0.Count - 1), "#0")
            Dim сборкаПуста As String = ""
            ' Padding depends on the token's length including the #: #99 has length 3, gets _000
            ' and becomes _00099, so v.1.18.0.2 #1234 yields 01-18-00-02-00-00_01234. Tokens of
            ' seven or more characters just lose the #.
            Select Case сборка.Count
                Case 2
                    сборкаПуста = "_0000"
                Case 3
                    сборкаПуста = "_000"
                Case 4
                    сборкаПуста = "_00"
                Case 5
                    сборкаПуста = "_0"
                Case 6
                    сборкаПуста = "_"
            End Select
            сборка = Replace(сборка, "#", сборкаПуста)
            Dim ss = Split(версия, ".")
            версия = ""
            For i = 0 To 5
                Dim gg = "00"
                If ss.Count > i Then
                    gg = ss(i)
                    If gg.Count = 1 Then gg = "0" + gg
                End If
                версия = версия + gg
                If i < 5 Then версия = версия + "-"
            Next
        End If
        Return версия + сборка
    End Function

    ''' <summary>
    ''' Removes the dashes and the underscore from the key and parses the digits as a Long:
    ''' 01-18-00-02-00-00_01234 becomes 1180002000001234. Any text CLng cannot convert leaves 0.
    ''' </summary>
    Function ВычислитьLongВерсииКлиента(версия As String)
        Dim v1 As String = ВычислитьУниверсальныйКлючВерсииКлиента(версия)
        v1 = Replace(v1, "-", "")
        v1 = Replace(v1, "_", "")
        Dim ll As Long = 0
        Try
            ll = CLng(v1)
        Catch ex As Exception

        End Try
        Return ll
    End Function

    ''' <summary>
    ''' Builds Клиент WoT &lt;full version&gt; (&lt;cluster&gt;) (&lt;yyyy.MM.dd&gt;) and leaves out
    ''' the cluster parentheses when no cluster was found. The date call requests correction, so it
    ''' may run the archiver over update packages first.
    ''' </summary>
    Function СоздатьИмяАрхива(папкаИгры As String) As String
        Dim кластер As String = ВычислитьКластерКлиента(папкаИгры)
        If Len(кластер) > 0 Then кластер = " (" + кластер + ")"
        Dim имяАрхива As String = "Клиент WoT " & ПолучитьПолнуюВерсиюКлиентаИзXML(папкаИгры) & кластер & " (" & ПолучитьДатуИзмененияКлиентаИзXML(папкаИгры, True) & ")"
        имяАрхива = Replace(имяАрхива, vbTab, " ")
        имяАрхива = Replace(имяАрхива, "  ", " ")
        Return имяАрхива
    End Function

    Function ОбрезатьНольСправаНомераВерсии(версия As String) As String
        If версия Is Nothing Then Return ""
        Dim inN = 0
        For i = 0 To версия.Count - 1
            If версия(i) = "." Then inN = inN + 1
        Next
        If inN > 2 Then
            If Right(версия, 2) = ".0" Then версия = Left(версия, Len(версия) - 2)
        End If
        Return версия
    End Function
    ''' <summary>
    ''' Для панели системы если версия имеет 4 знака разделенные точкой, или больше
    ''' </summary>
    ''' <param name="версия"></param>
    ''' <returns></returns>
    Function ОбрезатьВерсиюДоДвухТочек(версия As String) As String
        Dim part4 = Split(версия, ".")
        If part4.Count < 4 Then Return версия
        Return part4(0) + "." + part4(1) + "." + part4(2)
    End Function
    ''' <summary>
    ''' Returns True when every character is a digit or a dot, so an empty string passes and the
    ''' number of dots is not checked.
    ''' </summary>
    Function ВерсияДвеТочкиКорректна(версия As String) As Boolean
        Dim sss() As String = {".", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
        For i = 0 To версия.Count - 1
            Dim ch As String = версия(i)
            If Array.IndexOf(sss, ch) = -1 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Shows in a message box the keys produced for 0.9.13 and for an empty string.
    ''' </summary>
    Sub ТестВычисления()
        MsgBox("0.9.13 = " & ВычислитьУниверсальныйКодВерсииКлиента("0.9.13") & vbCrLf & "v.0.9.13 #92 = " & ВычислитьУниверсальныйКодВерсииКлиента(""))
    End Sub
End Class
