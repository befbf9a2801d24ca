' Holds the analyzer form's designer component container, five buttons for reading data as
' unsigned integers, and private state for the last loaded packet, type and length choices,
' indexing progress and status, and a change-tracking flag.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Frm_DEV_PacketsAnalyzer
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handlers bind to these buttons through Handles clauses, and assigning a new
    ''' instance to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents Button_InterpretOneBlanckAsUInt32 As Button
    Friend WithEvents Button_InterpretOneBlanckAsUInt64 As Button
    Friend WithEvents Button_InterpretBlanckAsUInt64 As Button
    Friend WithEvents Button_InterpretBlanckAsUInt32 As Button
    Friend WithEvents Button_InterpretBlanckAsUInt16 As Button

#Region "Global vars"
    Dim TypeLensSum As Integer

#Region "Переменные поиска"
    Dim lastLoadedPacket As Integer '- Помещается номер пакета который был только что загружен
#End Region '- Переменные поиска


#End Region '- Global vars


    ''' <summary>
    ''' These are Strings, so until assigned they hold Nothing rather than an empty string.
    ''' </summary>
    Dim comboBox_Type_For_BW As String
    Dim comboBox_Len_For_BW As String

#Region "Переменные картирования"
#End Region

#Region "Переменные таблицы индексирования геймеров"

    ''' <summary>
    ''' Both counters start at zero when the form is created.
    ''' </summary>
    Dim IndexingProgressMax As Integer
    Dim IndexingProgressValue As Integer
    Dim IndexingStatus As String
    Dim IndexingStatusSetted As String
#End Region

#Region "Переменные общего назначения"
    Dim IsNotUserChangeValue As Boolean
#End Region

End Class
