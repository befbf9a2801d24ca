Imports System.Reflection

' The windows of the tests share Mono's one WinForms thread state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's start: My.Application creates the main window, which takes its title and, while
''' the greeting is not done, shows the greeting window.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartCreatesMainWindowWithTitle()
        Dim app As New source.My.MyApplication()
        GetType(source.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim mainForm As Form = app.GetType().GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app)

        Assert.IsType(Of source.frm_UI_Main)(mainForm)
        mainForm.Show()
        Application.DoEvents()
        Assert.Equal(DirectCast(mainForm, source.frm_UI_Main).программаИмяВерсияДата, mainForm.Text)
        Assert.StartsWith("Просмотр реплеев 1.0.0 (", mainForm.Text)
        Assert.Equal(Not source.IsUserGreetingDone(), source.My.MyProject.Forms.Frm_DEV_UserGreeting.Visible)
        mainForm.Close()
    End Sub

End Class
