Partial Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents PictureTank As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents LabelЗапросСтаты1 As Label
    Friend WithEvents Stata_1 As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents WIN_1 As Label
    Friend WithEvents WN_1 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents РЭ_1 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents WG_1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents BTTL_1 As Label
    Friend WithEvents LabelHP1 As Label
    Friend WithEvents LabelHP2 As Label
    Friend WithEvents LabelTypes2 As Label
    Friend WithEvents LabelTypes1 As Label
    Friend WithEvents Timer_СтатистикиВсехИгроков As Timer
    Friend WithEvents Timer_ПоказатьСтаткуВыбранногоИгрока As Timer
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents RadioButton7 As RadioButton
    Friend WithEvents RadioButton0 As RadioButton
    Friend WithEvents Panel_Результаты As Panel
    Friend WithEvents ToolTip_ЛичноеДело As ToolTip
    Friend WithEvents PictureBox_Close As PictureBox
    Friend WithEvents PictureBox_TopLine As PictureBox
    Friend WithEvents CheckBox_realNames As CheckBox
    Friend WithEvents Xp2 As DataGridViewTextBoxColumn
    Friend WithEvents Damage2 As DataGridViewTextBoxColumn
    Friend WithEvents ассистFull2 As DataGridViewTextBoxColumn
    Friend WithEvents Frags2 As DataGridViewTextBoxColumn
    Friend WithEvents ContourIcon2 As DataGridViewImageColumn
End Class
