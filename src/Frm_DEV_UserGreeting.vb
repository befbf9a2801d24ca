' Shows a greeting form that writes a flag file and closes once its text box holds the expected
' code. Each edit is checked against the code from GetSecret. On a match, that same code is
' written to UserGreeting.done next to the executable, where IsUserGreetingDone reads it back.
Imports System.IO

Public Class Frm_DEV_UserGreeting

    Private Sub Frm_DEV_UserGreeting_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = frm_UI_Main.программаИмяВерсияДата
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Surrounding spaces are trimmed, so a pasted code with stray blanks still matches.
        Dim sample As String = Trim(TextBox1.Text)
        If SampleIsGood(sample) Then
            ' The file is written before closing because its content is what IsUserGreetingDone
            ' compares on the next start.
            CreateFile()
            Dim стрТекст1 As String = String.Format("Спасибо, что посетили форум!{0}{1}Эта форма снова появится только после следующего обновления.",
                                                       vbCrLf, vbCrLf)
            MsgBox(стрТекст1, MsgBoxStyle.OkOnly, frm_UI_Main.программаИмяВерсияДата)
            Me.Close()
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim ссылка As String =
        "http://forum.tanki.su/index.php?/topic/1733561-rir-%d0%bf%d1%80%d0%be%d1%81%d0%bc%d0%be%d1%82%d1%80-%d0%b8%d0%bd%d1%84%d0%be%d1%80%d0%bc%d0%b0%d1%86%d0%b8%d0%b8-%d1%80%d0%b5%d0%bf%d0%bb%d0%b5%d1%8f-%d0%b0%d0%b2%d1%82%d0%be%d0%b7%d0%b0%d0%bf%d1%83%d1%81%d0%ba-%d0%b2-%d0%bf%d0%be%d0%b4%d1%85/page__st__520__pid__57808098#entry57808098"
        ОткрытьПапкуИлиСсылку(ссылка)
        LinkLabel1.LinkVisited = True
    End Sub

    Public Sub CreateFile()
        Dim pathFile As String = IO.Path.Combine(Application.StartupPath, "UserGreeting.done")
        File.WriteAllText(pathFile, GetSecret(), System.Text.Encoding.UTF8)
    End Sub
End Class
