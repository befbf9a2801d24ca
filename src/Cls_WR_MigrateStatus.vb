''' <summary>
''' Per-section Integer values for one replay. Each new instance starts them at 0.
''' </summary>
Public Class Cls_WR_MigrateStatus
    ''' <summary>
    ''' Each value is a public read-write auto-property with no validation, so any Integer,
    ''' including a negative one, is accepted, and setting one property never changes another.
    ''' </summary>
    Public Property CommonTags_Block0 As Integer = 0
    Public Property CommonTags_Block0_serverSettings As Integer = 0

    Public Property CommonTags_Block1 As Integer = 0
    Public Property CommonTags_Block1_personal_avatar As Integer = 0
    Public Property CommonTags_Block1_common As Integer = 0

    Public Property TeamsHealth_Block1_common_teamHealth As Integer = 0

    Public Property Gamers_Block0_vehicles As Integer = 0

    Public Property Gamers_Block1_vehicles As Integer = 0
    Public Property Gamers_Block1_vehicles_RollOutCount As Integer = 0
    ''' <summary>
    ''' WgId_BattleId_Matrix sits among the Gamers_Block1 values without that prefix, yet it works
    ''' the same way and starts at 0.
    ''' </summary>
    Public Property WgId_BattleId_Matrix As Integer = 0
    Public Property Gamers_Block1_avatars As Integer = 0
    Public Property Gamers_Block1_players As Integer = 0
    Public Property Gamers_Block1_personal_dossierPopUps As Integer = 0
    Public Property Gamers_Block1_vehicles_achievements As Integer = 0

    Public Property Gamers_Block2_battleId_ENDtags As Integer = 0
    Public Property Gamers_Block2_battleId_badges As Integer = 0
    Public Property Gamers_Block2_battleId_frags As Integer = 0

    ''' <summary>
    ''' The two Boolean flags also start False on each new instance and are set independently of the
    ''' Integer values.
    ''' </summary>
    Public Property МножественныеМашиныНевозможны As Boolean = False
    Public Property GorgeousOldBlock3 As Boolean = False

End Class
