' Declares the packets analyzer form's state (a replay packet collection, a named DataTable, found
' packets, version strings, flags and fixed panel widths); the constructor builds the designer
' controls and Dispose releases them.
Partial Public Class Frm_DEV_PacketsAnalyzer
    Inherits System.Windows.Forms.Form

    'Является обязательной для конструктора форм Windows Forms

    Private RePaColl As New Cls_ReplayPacketsCollection
    Private Property VirTable As New DataTable("VirTable")
    Private цветИнтерпретатора As Color = Color.PaleGreen
    Private сообщение_пакетовНет As String = "Пакет не найден" 'ресурсы
    Private НайденныеПакеты As New List(Of OnePacketInfo)
    Private ВерсияКлиента As String = ""
    Private ВерсияКлиентаНабор As String = ""
    Private NeedRepaintMap As Boolean = False
    ''' <summary>
    ''' A VB array bound is the upper index, so this holds 1010 integers, indices 0 through 1009,
    ''' all starting at zero.
    ''' </summary>
    Private NeighboringPackets(1009) As Integer
    Private ReadOnly panel1_min_width As Integer = 560
    Private ReadOnly panel2_width As Integer = 260
    Private IndexingIsNeed As Boolean = True

    ''' <summary>
    ''' The field initializers above run before this body, so they are already set when
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base Dispose still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
