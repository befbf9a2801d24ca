Partial Class Frm_ReplaysManager
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox_ЧистыйОпыт As CheckBox
    Friend WithEvents CheckBox_Доход As CheckBox
    Friend WithEvents CheckBox_Наград As CheckBox
    Friend WithEvents CheckBox_Заблокировано As CheckBox
    Friend WithEvents CheckBox_Боны As CheckBox
    Friend WithEvents CheckBox_Голда As CheckBox
    Friend WithEvents CheckBox_УронКотметке As CheckBox
    Friend WithEvents CheckBox_Насвет As CheckBox
    Friend WithEvents CheckBox_Стан As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents CheckBox_Полный As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents CheckBox_КодМашины As CheckBox
    Friend WithEvents CheckBox_КодКарты As CheckBox
    Friend WithEvents CheckBox_WgId As CheckBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents Button_ResetToDefault As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents DGV_Folders As DataGridView
    Friend WithEvents BW_ScanToCollection As System.ComponentModel.BackgroundWorker
    Friend WithEvents ТаймерПрогноза As Timer
    Friend WithEvents CheckBox_AuthorInSquad As CheckBox
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents CheckBox_Roll_VersionWithoutBuild As CheckBox
    Friend WithEvents CheckBox_Roll_VersionTwoDots As CheckBox
    Friend WithEvents CheckBox_Roll_VersionOnlyBuild As CheckBox
    Friend WithEvents Timer_ЗагрузкиКоллекции As Timer
    Friend WithEvents BW_LoadCollectionToUI As System.ComponentModel.BackgroundWorker
    Friend WithEvents CheckedListBox_Filters As CheckedListBox
    Friend WithEvents Button_SelectFavouriteFolder As Button
    Friend WithEvents Label_FavouriteFolder As Label
    Friend WithEvents FBD As FolderBrowserDialog
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents Button_ShowInGrid As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents AddToFavouritesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteThisOneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteAllInTableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Button_UpdateIndex As Button
End Class
