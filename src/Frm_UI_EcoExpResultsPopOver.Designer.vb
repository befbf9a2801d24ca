<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_UI_EcoExpResultsPopOver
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

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button_RePaint = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button_RePaint
        '
        Me.Button_RePaint.Location = New System.Drawing.Point(574, 1)
        Me.Button_RePaint.Name = "Button_RePaint"
        Me.Button_RePaint.Size = New System.Drawing.Size(33, 23)
        Me.Button_RePaint.TabIndex = 0
        Me.Button_RePaint.Text = "RE"
        Me.Button_RePaint.UseVisualStyleBackColor = True
        '
        'Frm_UI_EcoExpResultsPopOver
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(609, 648)
        Me.Controls.Add(Me.Button_RePaint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_UI_EcoExpResultsPopOver"
        Me.Text = "Frm_EcoExpResultsPopOver"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button_RePaint As Button
End Class
