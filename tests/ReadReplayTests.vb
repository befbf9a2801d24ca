Imports System.IO
Imports System.Text
Imports source

''' <summary>
''' Reading a replay file as the main window reads it, on files the tests write themselves.
''' </summary>
Public Class ReadReplayTests

    Private Shared Function ЗаписатьФайл(имя As String, блоки As String(), бинарнаяЧасть As Byte()) As String
        Dim путь As String = Path.Combine(Path.GetTempPath(), имя)
        Using writer As New BinaryWriter(File.Create(путь))
            writer.Write(&H11343212)
            writer.Write(блоки.Length)
            For Each блок In блоки
                Dim байты = Encoding.UTF8.GetBytes(блок)
                writer.Write(байты.Length)
                writer.Write(байты)
            Next
            If бинарнаяЧасть IsNot Nothing Then
                writer.Write(бинарнаяЧасть.Length)
                writer.Write(0)
                writer.Write(бинарнаяЧасть)
            End If
        End Using
        Return путь
    End Function

    <Fact>
    Public Sub FileThatIsNotAReplayEndsWithItsError()
        Dim путь As String = Path.Combine(Path.GetTempPath(), "not_a_replay.wotreplay")
        File.WriteAllText(путь, "это не реплей")

        ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForUI)

        Assert.False(ThisReplay.FileOnHdd.ThisIsReplay)
        Assert.Contains("не является реплеем", ThisReplay.GetErrorsText())
    End Sub

    <Fact>
    Public Sub FileLayoutOfOneBlockAndBinaryPart()
        Dim путь = ЗаписатьФайл("one_block.wotreplay", {"{""playerName"":""Тестер""}"}, {1, 2, 3, 4, 5, 6, 7, 8, 9})

        ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForUI)

        Dim файл = ThisReplay.FileOnHdd
        Assert.True(файл.ThisIsReplay)
        Assert.Equal(1, файл.BlocksCounter)
        Assert.True(файл.IsNotFullReplay)
        Assert.False(файл.IsFullReplay)
        Assert.Equal("{""playerName"":""Тестер""}", ThisReplay.JsonStrings(0))
        Assert.Equal(New Byte() {1, 2, 3, 4, 5, 6, 7, 8, 9}, ThisReplay.BinaryPart.SourceDataBlock)
        Assert.Equal(".wotreplay", файл.РасширениеРеплея)
    End Sub

    <Fact>
    Public Sub FullReplayWithoutBinaryPart()
        Dim путь = ЗаписатьФайл("two_blocks.wotreplay", {"{}", "[{""common"": {}}, {}, {}]"}, Nothing)

        ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForUI)

        Assert.True(ThisReplay.FileOnHdd.IsFullReplay)
        Assert.Equal(2, ThisReplay.FileOnHdd.BlocksLen.Count)
        Assert.True(ThisReplay.BinaryPart.NotExist)
        Assert.Equal(4, ReplayObjects.Count)
    End Sub

End Class
