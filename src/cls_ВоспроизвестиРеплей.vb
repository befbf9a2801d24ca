Imports System.IO

''' <summary>
''' The older way (РаботаСКлиентами2022 off) to find the game clients and the one for the replay.
''' It fills the PlayReplay lists that the older client tree and client selector read.
''' </summary>
Public Class cls_ВоспроизвестиРеплей

    Private ReadOnly вычислить As New Cls_WOT_клиент

    ''' <summary>
    ''' Searches every folder of the client-folder list (and its subfolders) for game clients:
    ''' their exe paths, names and names with the folder, and in arrClientDateForSort their indexes
    ''' ordered by version.
    ''' </summary>
    Public Sub НайтиВсехКлиентов()
        arrClientPaths.Clear()
        arrClientNames.Clear()
        arrClientNamesWithFold.Clear()
        arrClientDateForSort.Clear()

        If Not File.Exists(GlobalPref.ФайлПутейкКлиентам) Then Exit Sub
        Dim ключиСортировки As New List(Of String)
        For Each папка In Split(File.ReadAllText(GlobalPref.ФайлПутейкКлиентам, System.Text.Encoding.Default), "|")
            If папка <> "" Then НайтиКлиентовВПапке(папка, ключиСортировки)
        Next

        ключиСортировки.Sort()
        For Each ключ In ключиСортировки
            arrClientDateForSort.Add(CInt(Split(ключ, "|")(1)))
        Next
    End Sub

    Private Sub НайтиКлиентовВПапке(папка As String, ключиСортировки As List(Of String))
        If Cls_WorkWithClients.ЭтоПапкаКлиента(папка) Then
            Dim ехе As String = Cls_WorkWithClients.GetGameExe(папка)
            If arrClientPaths.Contains(ехе) Then Exit Sub
            Dim версия As String = вычислить.ПолучитьПолнуюВерсиюКлиентаИзXML(папка, True)
            Dim имя As String = $"{версия} ({New FileInfo(Path.Combine(папка, "version.xml")).LastWriteTime:yyyy-MM-dd})"
            arrClientPaths.Add(ехе)
            arrClientNames.Add(имя)
            arrClientNamesWithFold.Add($"{имя}, папка ""{New DirectoryInfo(папка).Name}""")
            ' "<17-digit version>|<index>" sorts as text in version order.
            ключиСортировки.Add(CStr(вычислить.ВычислитьLongВерсииКлиента(версия)).PadLeft(17, "0"c) & "|" & (arrClientPaths.Count - 1))
            Exit Sub
        End If
        If Not Directory.Exists(папка) Then Exit Sub
        Try
            For Each подпапка In Directory.GetDirectories(папка)
                НайтиКлиентовВПапке(подпапка, ключиСортировки)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Puts into arrTempPaths/arrTempNames the found clients whose version (without the build)
    ''' is the replay's.
    ''' </summary>
    Public Sub НайтиКлиентаДляРеплея()
        arrTempPaths.Clear()
        arrTempNames.Clear()
        Dim версияРеплея As String = вычислить.ОбрезатьНольСправаНомераВерсии(ThisReplay.ClientVersion.BasicNoBuild)
        For i = 0 To arrClientPaths.Count - 1
            Dim версияКлиента As String = вычислить.УсечьВерсиюКлиента(arrClientNames(i))
            If вычислить.ОбрезатьНольСправаНомераВерсии(версияКлиента) = версияРеплея Then
                arrTempPaths.Add(arrClientPaths(i))
                arrTempNames.Add(arrClientNames(i))
            End If
        Next
    End Sub
End Class
