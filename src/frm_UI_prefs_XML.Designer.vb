<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UI_prefs_XML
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
        Me.Label_01 = New System.Windows.Forms.Label()
        Me.PictureBox_01 = New System.Windows.Forms.PictureBox()
        Me.Label_02 = New System.Windows.Forms.Label()
        Me.PictureBox_02 = New System.Windows.Forms.PictureBox()
        Me.Label_03 = New System.Windows.Forms.Label()
        Me.PictureBox_03 = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'Label_01
        '
        Me.Label_01.Location = New System.Drawing.Point(50, 12)
        Me.Label_01.Size = New System.Drawing.Size(300, 20)
        Me.Label_01.Name = "Label_01"
        '
        'PictureBox_01
        '
        Me.PictureBox_01.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox_01.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox_01.Name = "PictureBox_01"
        '
        'Label_02
        '
        Me.Label_02.Location = New System.Drawing.Point(50, 48)
        Me.Label_02.Size = New System.Drawing.Size(300, 20)
        Me.Label_02.Name = "Label_02"
        '
        'PictureBox_02
        '
        Me.PictureBox_02.Location = New System.Drawing.Point(12, 48)
        Me.PictureBox_02.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox_02.Name = "PictureBox_02"
        '
        'Label_03
        '
        Me.Label_03.Location = New System.Drawing.Point(50, 84)
        Me.Label_03.Size = New System.Drawing.Size(300, 20)
        Me.Label_03.Name = "Label_03"
        '
        'PictureBox_03
        '
        Me.PictureBox_03.Location = New System.Drawing.Point(12, 84)
        Me.PictureBox_03.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox_03.Name = "PictureBox_03"
        '
        'frm_UI_prefs_XML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.Controls.Add(Me.PictureBox_03)
        Me.Controls.Add(Me.Label_03)
        Me.Controls.Add(Me.PictureBox_02)
        Me.Controls.Add(Me.Label_02)
        Me.Controls.Add(Me.PictureBox_01)
        Me.Controls.Add(Me.Label_01)
        Me.Name = "frm_UI_prefs_XML"
        Me.Text = ""
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_01 As Label
    Friend WithEvents PictureBox_01 As PictureBox
    Friend WithEvents Label_02 As Label
    Friend WithEvents PictureBox_02 As PictureBox
    Friend WithEvents Label_03 As Label
    Friend WithEvents PictureBox_03 As PictureBox
End Class
