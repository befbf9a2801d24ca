Imports System.IO
Imports System.Data.OleDb
Module БД_объектов
    Dim файл_бд_объектов As String = ""
    ''' <summary>
    ''' Until a file is assigned the path is empty, so this initial connection has an empty data
    ''' source.
    ''' </summary>
    Friend подключение_к_бд_объектов As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & файл_бд_объектов)
    Function БД_объектовДоступна() As Boolean
        Return File.Exists(файл_бд_объектов)
    End Function
    ''' <summary>
    ''' Opening an already open OleDbConnection throws, which lands in the catch and returns False
    ''' with a message.
    ''' </summary>
    Function БД_объектовПодключена() As Boolean
        If БД_объектовДоступна() = True Then
            Try
                подключение_к_бд_объектов.Open()
                Return True
            Catch ex As Exception
                MsgBox("Ошибка: " + ex.ToString, MsgBoxStyle.Exclamation)
                Return False
            End Try
        Else
            If Len(файл_бд_объектов) = 0 Then
                MsgBox("Ошибка: файл базы объектов не подключен" + vbCrLf + файл_бд_объектов, MsgBoxStyle.Exclamation)
            Else
                MsgBox("Ошибка: файл базы недоступен" + vbCrLf + файл_бд_объектов, MsgBoxStyle.Exclamation)
            End If
            Return False
        End If
    End Function
    Function БД_объектовОтключена() As Boolean
        Try
            подключение_к_бд_объектов.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Needs an assigned path; returns the folder holding the database file.
    ''' </summary>
    Function ПутьБД_объектов() As String
        Dim fi As New FileInfo(файл_бд_объектов)
        Return fi.DirectoryName
    End Function
    Sub НазначитьБД_объектов(файлБД As String)
        If File.Exists(файлБД) Then
            файл_бд_объектов = файлБД
            подключение_к_бд_объектов = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + файл_бд_объектов)
        End If
    End Sub
    ''' <summary>
    ''' A missing file leaves the previous path and connection in place, and the connect attempt
    ''' then runs against those.
    ''' </summary>
    Function Назначить_иПодключить_БД_объектов(файлБД As String) As Boolean
        If File.Exists(файлБД) Then
            файл_бд_объектов = файлБД
            подключение_к_бд_объектов = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + файл_бд_объектов)
        End If
        Return БД_объектовПодключена()
    End Function
End Module
