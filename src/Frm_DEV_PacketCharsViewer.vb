''' <summary>
''' A window where the packet analyser shows decoded characters and chat messages in RichTextBox1.
''' </summary>
Public Class Frm_DEV_PacketCharsViewer

End Class
