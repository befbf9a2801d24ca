<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UI_Main
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button_Open = New System.Windows.Forms.Button()
        Me.Button_BattleResult = New System.Windows.Forms.Button()
        Me.Button_Play = New System.Windows.Forms.Button()
        Me.Button_ClientPaths = New System.Windows.Forms.Button()
        Me.Button_MyCollection = New System.Windows.Forms.Button()
        Me.Button_PacketsAnalyzer = New System.Windows.Forms.Button()
        Me.Button_Chat = New System.Windows.Forms.Button()
        Me.Button_Routes = New System.Windows.Forms.Button()
        Me.TextBox_Summary = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'Button_Open
        '
        Me.Button_Open.Location = New System.Drawing.Point(440, 12)
        Me.Button_Open.Size = New System.Drawing.Size(148, 30)
        Me.Button_Open.Text = "Открыть реплей..."
        Me.Button_Open.UseVisualStyleBackColor = True
        Me.Button_Open.Name = "Button_Open"
        '
        'Button_BattleResult
        '
        Me.Button_BattleResult.Location = New System.Drawing.Point(440, 54)
        Me.Button_BattleResult.Size = New System.Drawing.Size(148, 30)
        Me.Button_BattleResult.Text = "Результат боя"
        Me.Button_BattleResult.UseVisualStyleBackColor = True
        Me.Button_BattleResult.Enabled = False
        Me.Button_BattleResult.Name = "Button_BattleResult"
        '
        'Button_Play
        '
        Me.Button_Play.Location = New System.Drawing.Point(440, 96)
        Me.Button_Play.Size = New System.Drawing.Size(148, 30)
        Me.Button_Play.Text = "Воспроизвести"
        Me.Button_Play.UseVisualStyleBackColor = True
        Me.Button_Play.Enabled = False
        Me.Button_Play.Name = "Button_Play"
        '
        'Button_ClientPaths
        '
        Me.Button_ClientPaths.Location = New System.Drawing.Point(440, 138)
        Me.Button_ClientPaths.Size = New System.Drawing.Size(148, 30)
        Me.Button_ClientPaths.Text = "Клиенты игры"
        Me.Button_ClientPaths.UseVisualStyleBackColor = True
        Me.Button_ClientPaths.Name = "Button_ClientPaths"
        '
        'Button_MyCollection
        '
        Me.Button_MyCollection.Location = New System.Drawing.Point(440, 180)
        Me.Button_MyCollection.Size = New System.Drawing.Size(148, 30)
        Me.Button_MyCollection.Text = "Моя коллекция"
        Me.Button_MyCollection.UseVisualStyleBackColor = True
        Me.Button_MyCollection.Name = "Button_MyCollection"
        '
        'Button_PacketsAnalyzer
        '
        Me.Button_PacketsAnalyzer.Location = New System.Drawing.Point(440, 222)
        Me.Button_PacketsAnalyzer.Size = New System.Drawing.Size(148, 30)
        Me.Button_PacketsAnalyzer.Text = "Анализ пакетов"
        Me.Button_PacketsAnalyzer.UseVisualStyleBackColor = True
        Me.Button_PacketsAnalyzer.Visible = False
        Me.Button_PacketsAnalyzer.Enabled = False
        Me.Button_PacketsAnalyzer.Name = "Button_PacketsAnalyzer"
        '
        'Button_Chat
        '
        Me.Button_Chat.Location = New System.Drawing.Point(440, 264)
        Me.Button_Chat.Size = New System.Drawing.Size(72, 30)
        Me.Button_Chat.Text = "Чат"
        Me.Button_Chat.UseVisualStyleBackColor = True
        Me.Button_Chat.Enabled = False
        Me.Button_Chat.Name = "Button_Chat"
        '
        'Button_Routes
        '
        Me.Button_Routes.Location = New System.Drawing.Point(516, 264)
        Me.Button_Routes.Size = New System.Drawing.Size(72, 30)
        Me.Button_Routes.Text = "Маршруты"
        Me.Button_Routes.UseVisualStyleBackColor = True
        Me.Button_Routes.Enabled = False
        Me.Button_Routes.Name = "Button_Routes"
        '
        'TextBox_Summary
        '
        Me.TextBox_Summary.Location = New System.Drawing.Point(12, 12)
        Me.TextBox_Summary.Size = New System.Drawing.Size(416, 306)
        Me.TextBox_Summary.Multiline = True
        Me.TextBox_Summary.TabStop = False
        Me.TextBox_Summary.ReadOnly = True
        Me.TextBox_Summary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Summary.Text = "Откройте реплей кнопкой «Открыть реплей...» или перетащите его файл в это окно."
        Me.TextBox_Summary.Name = "TextBox_Summary"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Реплеи (*.wotreplay)|*.wotreplay|Все файлы (*.*)|*.*"
        '
        'frm_UI_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 330)
        Me.Controls.Add(Me.TextBox_Summary)
        Me.Controls.Add(Me.Button_Routes)
        Me.Controls.Add(Me.Button_Chat)
        Me.Controls.Add(Me.Button_PacketsAnalyzer)
        Me.Controls.Add(Me.Button_MyCollection)
        Me.Controls.Add(Me.Button_ClientPaths)
        Me.Controls.Add(Me.Button_Play)
        Me.Controls.Add(Me.Button_BattleResult)
        Me.Controls.Add(Me.Button_Open)
        Me.AllowDrop = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.KeyPreview = True
        Me.Name = "frm_UI_Main"
        Me.Text = ""
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button_Open As Button
    Friend WithEvents Button_BattleResult As Button
    Friend WithEvents Button_Play As Button
    Friend WithEvents Button_ClientPaths As Button
    Friend WithEvents Button_MyCollection As Button
    Friend WithEvents Button_PacketsAnalyzer As Button
    Friend WithEvents Button_Chat As Button
    Friend WithEvents Button_Routes As Button
    Friend WithEvents TextBox_Summary As TextBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
End Class
