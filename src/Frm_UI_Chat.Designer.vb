<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_UI_Chat
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RichTextBox_Chat = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'RichTextBox_Chat
        '
        Me.RichTextBox_Chat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox_Chat.Name = "RichTextBox_Chat"
        Me.RichTextBox_Chat.ReadOnly = True
        Me.RichTextBox_Chat.TabIndex = 0
        Me.RichTextBox_Chat.Text = ""
        '
        'Frm_UI_Chat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 400)
        Me.Controls.Add(Me.RichTextBox_Chat)
        Me.Name = "Frm_UI_Chat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Чат"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RichTextBox_Chat As RichTextBox
End Class
