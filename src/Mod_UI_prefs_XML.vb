''' <summary>
''' Holds state shared with the prefs form: item names, checkbox flags and that form's controls,
''' plus a mapping from code to value.
''' </summary>
Module Mod_UI_prefs_XML
  Public названияЭлементов_UI_prefs_XML As String()

  ''' <summary>
  ''' Declared with upper bound 3, so it holds four flags, at indices 0 to 3.
  ''' </summary>
  Public состояниеЧекбоксов_UI_prefs_XML(3) As Boolean

  ''' <summary>
  ''' Each label is followed by its picture box, and the pairs come in the order 01, 03, 02.
  ''' </summary>
  Public элементыИнтерфейса_UI_prefs_XML() As Object =
    New Object() {
      frm_UI_prefs_XML.Label_01,
      frm_UI_prefs_XML.PictureBox_01,
      frm_UI_prefs_XML.Label_03,
      frm_UI_prefs_XML.PictureBox_03,
      frm_UI_prefs_XML.Label_02,
      frm_UI_prefs_XML.PictureBox_02}

  ''' <summary>
  ''' Codes 1, 2 and 3 give 170, 190 and 210; any other code, including zero or negative, gives 0.
  ''' </summary>
  Function clr(код As Integer) As Integer
    Select Case код
      Case 1
        Return 170
      Case 2
        Return 190
      Case 3
        Return 210
      Case Else
        Return (0)
    End Select
  End Function

End Module
