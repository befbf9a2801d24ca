''' <summary>
''' Known packet types: packet type → (Cls_PacketTypeSample.КлючПакета → sample).
''' </summary>
Public Class Cls_PacketTypesLibrary

    Public Function Build() As Dictionary(Of Integer, Dictionary(Of String, Cls_PacketTypeSample))
        Throw New NotImplementedException()
    End Function

End Class
