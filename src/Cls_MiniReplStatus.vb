''' <summary>
''' State of the current collection operation, written by the worker that loads or scans the
''' collection and read by the progress display: the operation text ("Операция N из 4: …") and how
''' far it has got, ProgressVal out of ProgressMax.
''' </summary>
Public Class Cls_MiniReplStatus

    Public Property Operation As String = ""
    Public Property ProgressVal As Integer = 0
    Public Property ProgressMax As Integer = 0

End Class
