Public Class Frm_DEV_IndexingGamersStatus
    Private Sub Frm_DEV_IndexingGamersStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Under Mono the window scaled to its font keeps too little client height for the bar.
        ClientSize = New Size(ClientSize.Width, ProgressBar1.Bottom + 8)
        ' Centres this window over Frm_DEV_PacketsAnalyzer using outer sizes; the halved values
        ' are rounded into the Point.
        Dim newSenterPosition As New Point
        newSenterPosition.X = Frm_DEV_PacketsAnalyzer.Location.X + (Frm_DEV_PacketsAnalyzer.Size.Width / 2) - (Size.Width / 2)
        newSenterPosition.Y = Frm_DEV_PacketsAnalyzer.Location.Y + (Frm_DEV_PacketsAnalyzer.Size.Height / 2) - (Size.Height / 2)
        Location = newSenterPosition
    End Sub
End Class
