''' <summary>
''' Minimap lookup table: map codes with and without their number prefix, the map picture
''' versions and the client versions they start from, read together by position.
''' </summary>
Public Class Cls_EU_Picts_Minimap
    Public кодыКарт() As String = {}
    Public кодыКартБезПрефикса() As String = {}
    Public версииКарт() As String = {}
    Public версииКлиентаИгры() As String = {}
End Class
