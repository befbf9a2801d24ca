<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UI_ColorLegend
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
        Me.Label_NoFolder = New System.Windows.Forms.Label()
        Me.Label_Folder = New System.Windows.Forms.Label()
        Me.Label_Client = New System.Windows.Forms.Label()
        Me.Label_Repeated = New System.Windows.Forms.Label()
        Me.Label_Fits = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_NoFolder
        '
        Me.Label_NoFolder.BackColor = System.Drawing.Color.White
        Me.Label_NoFolder.ForeColor = System.Drawing.Color.Red
        Me.Label_NoFolder.Location = New System.Drawing.Point(10, 10)
        Me.Label_NoFolder.Name = "Label_NoFolder"
        Me.Label_NoFolder.Size = New System.Drawing.Size(280, 30)
        Me.Label_NoFolder.TabIndex = 0
        Me.Label_NoFolder.Text = "папка не найдена"
        Me.Label_NoFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Folder
        '
        Me.Label_Folder.BackColor = System.Drawing.Color.White
        Me.Label_Folder.ForeColor = System.Drawing.Color.Black
        Me.Label_Folder.Location = New System.Drawing.Point(10, 46)
        Me.Label_Folder.Name = "Label_Folder"
        Me.Label_Folder.Size = New System.Drawing.Size(280, 30)
        Me.Label_Folder.TabIndex = 1
        Me.Label_Folder.Text = "папка из списка"
        Me.Label_Folder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Client
        '
        Me.Label_Client.BackColor = System.Drawing.Color.White
        Me.Label_Client.ForeColor = System.Drawing.Color.Green
        Me.Label_Client.Location = New System.Drawing.Point(10, 82)
        Me.Label_Client.Name = "Label_Client"
        Me.Label_Client.Size = New System.Drawing.Size(280, 30)
        Me.Label_Client.TabIndex = 2
        Me.Label_Client.Text = "клиент игры"
        Me.Label_Client.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Repeated
        '
        Me.Label_Repeated.BackColor = System.Drawing.Color.Yellow
        Me.Label_Repeated.ForeColor = System.Drawing.Color.Green
        Me.Label_Repeated.Location = New System.Drawing.Point(10, 118)
        Me.Label_Repeated.Name = "Label_Repeated"
        Me.Label_Repeated.Size = New System.Drawing.Size(280, 30)
        Me.Label_Repeated.TabIndex = 3
        Me.Label_Repeated.Text = "клиент уже есть в другой папке"
        Me.Label_Repeated.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Fits
        '
        Me.Label_Fits.ForeColor = System.Drawing.Color.Black
        Me.Label_Fits.Location = New System.Drawing.Point(10, 154)
        Me.Label_Fits.Name = "Label_Fits"
        Me.Label_Fits.Size = New System.Drawing.Size(280, 30)
        Me.Label_Fits.TabIndex = 4
        Me.Label_Fits.Text = "клиент подходит к реплею"
        Me.Label_Fits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_UI_ColorLegend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 194)
        Me.Controls.Add(Me.Label_NoFolder)
        Me.Controls.Add(Me.Label_Folder)
        Me.Controls.Add(Me.Label_Client)
        Me.Controls.Add(Me.Label_Repeated)
        Me.Controls.Add(Me.Label_Fits)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_UI_ColorLegend"
        Me.Text = "Цвета клиентов"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_NoFolder As Label
    Friend WithEvents Label_Folder As Label
    Friend WithEvents Label_Client As Label
    Friend WithEvents Label_Repeated As Label
    Friend WithEvents Label_Fits As Label
End Class
