Imports System.IO

''' <summary>
''' The program's global preferences: its folders, modes and the lists other parts share.
''' </summary>
Public Module GlobalPref
    Public ReadOnly ProgramPath As String = AppDomain.CurrentDomain.BaseDirectory
    Public PrefsPath As String = Path.Combine(ProgramPath, "prefs")
    Public LibsPath As String = Path.Combine(ProgramPath, "libs")
    Public FontsPath As String = Path.Combine(ProgramPath, "fonts")
    Public PicturesPath As String = Path.Combine(ProgramPath, "pictures")
    Public ФайлПутейкКлиентам As String = Path.Combine(PrefsPath, "clients_paths")

    ''' <summary>Turned on by the start switch /dev.</summary>
    Public РежимРазработчикаВключен As Boolean = False
    Public dev_режимСовместимостиВерсийВключен As Boolean = False
    ''' <summary>True: the clients are found and chosen the 2022 way (Cls_WorkWithClients).</summary>
    Public РаботаСКлиентами2022 As Boolean = True

    Public AllMyClients As New Dictionary(Of String, Cls_OneWotClient)
    Public AllMyClientsKeys As New List(Of String)
    Public AllMyClientsGroups As New Dictionary(Of String, List(Of String))
    Public FoldersWithoutClient As New List(Of String)
    Public FullMatchedClients As New List(Of String)
    Public PartialMatchedClients As New Dictionary(Of String, Integer)

    ''' <summary>FolderNaming entries: the folder a replay is sorted into.</summary>
    Public FileSortingMask As New List(Of String)
    ''' <summary>FileNaming entries: the name a replay is renamed to.</summary>
    Public FileRenameMask As New List(Of String)

    ''' <summary>What a replay is read for; Cls_WR_FileOnHdd.ReadMode holds one of these.</summary>
    Public Structure ReadModes
        Public Const ForUI As String = "ForUI"
        Public Const ForManager As String = "ForManager"
        Public Const ForUnicSearch As String = "ForUnicSearch"
        Public Const ForTypeCompDescrSearch As String = "ForTypeCompDescrSearch"
    End Structure

    ''' <summary>Parts of the folder a replay is sorted into.</summary>
    Public Structure FolderNaming
        Public Const battleType As String = "battleType"
        Public Const BattleTypeRus As String = "BattleTypeRus"
        Public Const BlogerAllyTeam As String = "BlogerAllyTeam"
        Public Const BlogerEnemyTeam As String = "BlogerEnemyTeam"
        Public Const ClassSign As String = "ClassSign"
        Public Const ClientVer As String = "ClientVer"
        Public Const Cluster As String = "Cluster"
        Public Const finishReason As String = "finishReason"
        Public Const GameMode As String = "GameMode"
        Public Const gameplayID As String = "gameplayID"
        Public Const GameVer As String = "GameVer"
        Public Const Map As String = "Map"
        Public Const MapRus As String = "MapRus"
        Public Const NickName As String = "NickName"
        Public Const NickWithClan As String = "NickWithClan"
        Public Const Rang As String = "Rang"
        Public Const Respawn As String = "Respawn"
        Public Const Result As String = "Result"
        Public Const ResultExt As String = "ResultExt"
        Public Const Server As String = "Server"
        Public Const Shevron As String = "Shevron"
        Public Const VehicleRus As String = "VehicleRus"
        Public Const VehicleType As String = "VehicleType"
    End Structure

    ''' <summary>Parts of the name a replay is renamed to.</summary>
    Public Structure FileNaming
        Public Const BattleDate As String = "BattleDate"
        Public Const BattleLevel As String = "BattleLevel"
        Public Const BattleTypeRus As String = "BattleTypeRus"
        Public Const ClassSign As String = "ClassSign"
        Public Const ClientVer As String = "ClientVer"
        Public Const MapRus As String = "MapRus"
        Public Const NickName As String = "NickName"
        Public Const Result As String = "Result"
        Public Const Server As String = "Server"
        Public Const StandartWgName As String = "StandartWgName"
        Public Const VehicleRus As String = "VehicleRus"
    End Structure
End Module
