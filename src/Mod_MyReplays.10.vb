Imports System.IO

Partial Module Mod_MyReplays

    ''' <summary>
    ''' Reads the replay file into a new ThisReplay, for the given GlobalPref.ReadModes mode.
    ''' </summary>
    Public Sub ПрочитатьРеплей(путь As String, режимЧтения As String)
        Throw New NotImplementedException()
    End Sub

End Module
