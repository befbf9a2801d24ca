''' <summary>
''' The legend of the colours the client paths window gives its folders and clients (the older
''' tree).
''' </summary>
Public Class frm_UI_ColorLegend

    Private Sub frm_UI_ColorLegend_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = fonColor
        Label_Fits.BackColor = col_4_good
        РазместитьМоюФормуПоЦентруДругой(Me, frm_UI_ClientPaths, False)
    End Sub
End Class
