''' <summary>
''' A popup form that, each time it becomes visible, repaints its background image and resizes
''' itself to fit. If Строка is under 12 characters and is a key among the opponents of the author's
''' vehicle "0" in ThisReplay, it draws that opponent's vehicle summary, the critical-hit count and
''' one icon row per crit. Otherwise it draws Строка as plain text. Both paths draw on an oversized
''' bitmap, measure the text, add a one-pixel border, swap the image in and set Size to the measured
''' box.
''' </summary>
Public Class Frm_UI_PopUp_BattleEff

  Dim Шрифты As New cls_Шрифты
  Friend Строка As String = ""

  Private Sub Frm_BattleEff_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

    If Visible Then
      ' AndAlso stops at the first failed test, so a long or unknown Строка goes to plain text
      ' without a dictionary lookup on a missing key.
      If Строка.Count < 12 _
        AndAlso ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).Vehicles.ContainsKey("0") _
        AndAlso ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).Vehicles("0").Opponents.ContainsKey(Строка) Then

        НарисоватьКриты(Строка)

      Else
        НарисоватьСтроку()
      End If
    End If

  End Sub


  Sub НарисоватьСтроку()

    ' The canvas is fixed, so text larger than 512x317 is clipped, yet the form is still sized to
    ' the full measured text.
    Dim battleEffBitmap As New Bitmap(512, 317)
    Dim battleEffBitmapGr As Graphics = Graphics.FromImage(battleEffBitmap)
    Dim battleEffBitmapBr As New SolidBrush(Color.FromArgb(25, 23, 17))
    battleEffBitmapGr.FillRectangle(battleEffBitmapBr, 0, 0, battleEffBitmap.Width, battleEffBitmap.Height)

    Dim fnt = Шрифты.Использовать_Cuprum_Regular(11)
    Dim br = New SolidBrush(Color.LightGray)

    battleEffBitmapGr.DrawString(Строка, fnt, br, 5, 5)

    Dim sz = battleEffBitmapGr.MeasureString(Строка, fnt)

    ' The 10 adds 5 px on each side, matching the draw offset of 5.
    Dim w As Integer = sz.Width + 10
    Dim h As Integer = sz.Height + 10
    Dim newSize As New Size(w, h)

    Dim clr As Color = Color.FromArgb(60, 58, 48)
    Dim bs As New SolidBrush(clr)

    battleEffBitmapGr.FillRectangle(bs, 0, 0, 1, h)
    battleEffBitmapGr.FillRectangle(bs, 0, 0, w, 1)
    battleEffBitmapGr.FillRectangle(bs, w - 1, 0, 1, h)
    battleEffBitmapGr.FillRectangle(bs, 0, h - 1, w, h)

    battleEffBitmapGr.Dispose()
    battleEffBitmapBr.Dispose()
    br.Dispose()
    bs.Dispose()

    Dim oldImage As Image = Me.BackgroundImage
    Me.BackgroundImage = battleEffBitmap
    ' The old image is disposed only after the new one is assigned, so the form never shows a
    ' disposed image.
    If oldImage IsNot Nothing Then oldImage.Dispose()
    Me.Size = newSize

  End Sub

  Sub НарисоватьКриты(battleID As String)

    Dim battleEffBitmap As New Bitmap(512, 512)
    Dim battleEffBitmapGr As Graphics = Graphics.FromImage(battleEffBitmap)
    Dim battleEffBitmapBr As New SolidBrush(Color.FromArgb(25, 23, 17))
    battleEffBitmapGr.FillRectangle(battleEffBitmapBr, 0, 0, battleEffBitmap.Width, battleEffBitmap.Height)

    Dim fnt = Шрифты.Использовать_Cuprum_Regular(11)
    Dim br = New SolidBrush(Color.LightGray)

    Dim BitmapGet As New Cls_GetBitmap
    Dim flag As Boolean

    Dim myID As String = ThisReplay.Author.BattleId
    Dim line1 As String = ThisReplay.Arena.Gamers(battleID).Vehicles("0").Prefs.ОМашинеДвеСтроки()
    Dim line2 As String = line1 & vbCrLf & "Нанесено критических повреждений: " & ThisReplay.Arena.Gamers(myID).Vehicles("0").Opponents(battleID).КритыКоличество
    battleEffBitmapGr.DrawString(line2, fnt, br, 5, 5)

    Dim sz = battleEffBitmapGr.MeasureString(line2, fnt)

    ' Icon rows start 6 px below the header text, and each row then takes 24 px.
    Dim y As Integer = 5 + sz.Height + 6
    Dim x As Integer = sz.Width + 10

    For Each criT As String In ThisReplay.Arena.Gamers(myID).Vehicles("0").Opponents(battleID).КритыСписок

      Dim critimg As String = "ui_crits_" & criT & ".png"
      Dim bmp_critImg As Bitmap = BitmapGet.FromSource(critimg, flag)
      ' A missing icon becomes a blank 16x16 bitmap, so its row keeps its place and its text.
      If Not flag Then bmp_critImg = New Bitmap(16, 16)

      ' A 24-px icon at (11, y-4) has the same centre (23, y+8) as a 16-px icon at (15, y).
      Select Case bmp_critImg.Width
        Case 16
          battleEffBitmapGr.DrawImage(bmp_critImg, 15, y, 16, 16)
        Case Else
          battleEffBitmapGr.DrawImage(bmp_critImg, 11, y - 4, 24, 24)
      End Select
      bmp_critImg.Dispose()

      Dim s = ThisReplay.Arena.Gamers(myID).Vehicles("0").Opponents(battleID).КритическиеПоврежденияРу(criT)
      battleEffBitmapGr.DrawString(s, fnt, br, 36, y - 1)

      ' The 41 is the text's x of 36 plus 5 px of right padding.
      Dim w As Integer = battleEffBitmapGr.MeasureString(s, fnt).Width + 41
      If w > x Then x = w

      y += 24

    Next

    y += 2
    If sz.Width > x Then x = sz.Width

    Dim resultBmp As New Bitmap(x, y)
    Dim resultGr As Graphics = Graphics.FromImage(resultBmp)
    ' Drawing at offset 1 moves the content inside the left and top border lines.
    resultGr.DrawImage(battleEffBitmap, 1, 1, battleEffBitmap.Width, battleEffBitmap.Height)

    Dim clr As Color = Color.FromArgb(60, 58, 48)
    Dim bs As New SolidBrush(clr)

    With resultGr
      .FillRectangle(bs, 0, 0, 1, y)
      .FillRectangle(bs, 0, 0, x, 1)
      .FillRectangle(bs, x - 1, 0, 1, y)
      .FillRectangle(bs, 0, y - 1, x, y)
    End With

    resultGr.Dispose()
    bs.Dispose()
    br.Dispose()
    battleEffBitmapBr.Dispose()
    battleEffBitmapGr.Dispose()
    battleEffBitmap.Dispose()

    Dim oldImage As Image = Me.BackgroundImage
    Me.BackgroundImage = resultBmp
    If oldImage IsNot Nothing Then oldImage.Dispose()
    Me.Size = New Size(x, y)

  End Sub


End Class
