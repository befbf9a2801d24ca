Imports System.IO

''' <summary>
''' The index of the replay collection ("Моя коллекция") and its files.
''' </summary>
Module Mod_MyCollection

    ''' <summary>
    ''' Files index: full path of a replay file → MiniKey of the replay in it. Several files can
    ''' hold the same replay, so this can have more entries than MiniReplay_Datas.
    ''' </summary>
    Public MiniReplay_Files As New Dictionary(Of String, String)

    ''' <summary>
    ''' Replay index: MiniKey → summary of that replay.
    ''' </summary>
    Public MiniReplay_Datas As New Dictionary(Of String, Cls_Mini_OneReplay)

    ''' <summary>
    ''' Progress of the collection operation that is running now.
    ''' </summary>
    Public MiniReplStatus As New Cls_MiniReplStatus

    ''' <summary>
    ''' The files index on disk: one line a file, its path and its MiniKey split by a tab. Its time
    ''' of writing is the time of the last saved index.
    ''' </summary>
    Public ReadOnly Property ФайлИндексаФайлов As String
        Get
            Return Path.Combine(PrefsPath, "mycollection_files")
        End Get
    End Property

    ''' <summary>
    ''' The replay index on disk: one line a replay, its Cls_Mini_OneReplay.GetJson.
    ''' </summary>
    Public ReadOnly Property ФайлИндексаРеплеев As String
        Get
            Return Path.Combine(PrefsPath, "mycollection_datas")
        End Get
    End Property

    Public Sub Load_MiniReplay_Files_FromFile()
        MiniReplStatus.Operation = "Операция 1 из 4: Загрузка индекса файлов"
        MiniReplay_Files.Clear()
        If Not File.Exists(ФайлИндексаФайлов) Then Exit Sub
        For Each строка In File.ReadAllLines(ФайлИндексаФайлов)
            Dim части = строка.Split(ControlChars.Tab)
            MiniReplay_Files(части(0)) = части(1)
        Next
    End Sub

    Public Sub Load_MiniReplay_Datas_FromFile()
        MiniReplStatus.Operation = "Операция 2 из 4: Загрузка индекса реплеев"
        MiniReplay_Datas.Clear()
        If Not File.Exists(ФайлИндексаРеплеев) Then Exit Sub
        For Each строка In File.ReadAllLines(ФайлИндексаРеплеев)
            Dim мини As New Cls_Mini_OneReplay
            мини.SetFromJson(строка)
            MiniReplay_Datas(мини.MiniKey) = мини
        Next
    End Sub

    Public Sub Save_MiniReplay_Files_ToFile()
        File.WriteAllLines(ФайлИндексаФайлов, MiniReplay_Files.Select(Function(пара) пара.Key & ControlChars.Tab & пара.Value))
    End Sub

    Public Sub Save_MiniReplay_Datas_ToFile()
        File.WriteAllLines(ФайлИндексаРеплеев, MiniReplay_Datas.Values.Select(Function(мини) мини.GetJson()))
    End Sub

    ''' <summary>
    ''' Erases the saved collection index; the callers clear MiniReplay_Datas and MiniReplay_Files
    ''' themselves.
    ''' </summary>
    Public Sub ResetMyCollection()
        File.Delete(ФайлИндексаФайлов)
        File.Delete(ФайлИндексаРеплеев)
    End Sub

    ''' <summary>
    ''' Moves the file to the recycle bin. Mono deletes a file for good when asked for the recycle
    ''' bin, so off Windows the file goes into PrefsPath\trash instead, replacing one of that name.
    ''' </summary>
    Public Sub УдалитьВКорзину(ByVal FileName As String)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            My.Computer.FileSystem.DeleteFile(FileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        Else
            Dim корзина As String = Path.Combine(PrefsPath, "trash")
            Directory.CreateDirectory(корзина)
            Dim вКорзине As String = Path.Combine(корзина, Path.GetFileName(FileName))
            File.Delete(вКорзине)
            File.Move(FileName, вКорзине)
        End If
    End Sub

    ''' <summary>Opens a folder or a link the way Explorer does; off Windows it goes to xdg-open.</summary>
    Public Sub ОткрытьПапкуИлиСсылку(ByVal адрес As String)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Process.Start(адрес)
        Else
            Process.Start("xdg-open", """" & адрес & """")
        End If
    End Sub

End Module
