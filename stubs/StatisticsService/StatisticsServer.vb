' STAND-IN: the HTTP server of the statistics stand-in (see Program.vb), answering from accounts.json.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' The HTTP server of the stand-in. accounts.json holds, per account id, "info" (the object the
''' service gives under data.&lt;id&gt; of /wot/account/info/) and "tanks" (the array it gives under
''' data.&lt;id&gt; of /wot/tanks/stats/). An id the file doesn't hold answers null, as the real service
''' does for a hidden or deleted account. The query's application_id, fields and language are not
''' checked.
''' </summary>
Public Class StatisticsServer
    Private ReadOnly Accounts As JObject
    Private ReadOnly Listener As New HttpListener

    Public Property Address As String = ""

    Public Sub New(accountsFile As String)
        Accounts = JObject.Parse(File.ReadAllText(accountsFile, Encoding.UTF8))
    End Sub

    ''' <summary>Listens on http://127.0.0.1:port/ and answers on a background thread.</summary>
    Public Sub Start(port As Integer)
        Address = "http://127.0.0.1:" & port
        Listener.Prefixes.Add(Address & "/")
        Listener.Start()
        Dim worker As New Thread(AddressOf Listen) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Close()
    End Sub

    Private Sub Listen()
        While Listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = Listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Answer(context)
        End While
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim reply As JObject
        Dim part As String = ""
        Select Case context.Request.Url.AbsolutePath.TrimEnd("/"c)
            Case "/wot/account/info"
                part = "info"
            Case "/wot/tanks/stats"
                part = "tanks"
        End Select

        If part = "" Then
            context.Response.StatusCode = 404
            reply = New JObject From {{"status", "error"}, {"error", New JObject From {{"code", 404}, {"message", "METHOD_NOT_FOUND"}}}}
        Else
            Dim data As New JObject
            For Each id In If(context.Request.QueryString("account_id"), "").Split(","c)
                If id = "" OrElse data.ContainsKey(id) Then Continue For
                Dim account = TryCast(Accounts(id), JObject)
                data.Add(id, If(account Is Nothing, JValue.CreateNull(), account(part).DeepClone()))
            Next
            reply = New JObject From {{"status", "ok"}, {"meta", New JObject From {{"count", data.Count}}}, {"data", data}}
        End If

        Dim bytes = Encoding.UTF8.GetBytes(reply.ToString(Formatting.None))
        context.Response.ContentType = "application/json; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub
End Class
