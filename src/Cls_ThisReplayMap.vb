''' <summary>
''' Holds the background and foreground map layers for one replay, with the replay identified only
''' by its packet count. Each incoming picture is stretched to 650×1010 and marked with green ticks,
''' and callers always receive copies. Done and showed flags record whether each layer has been
''' produced and fetched. AddBackMap clears the front layer, so the front layer must be added after
''' the back. Each layer, or the two combined, can be written as a PNG into the startup folder.
''' </summary>
Public Class Cls_ThisReplayMap
    Dim BackMap As Bitmap
    Dim FrontMap As Bitmap
    Dim BackMapDone As Boolean
    Dim FrontMapDone As Boolean
    Dim BackMapShowed As Boolean
    Dim FrontMapShowed As Boolean
    Dim ReplayPacketsCount As Integer

    Dim pictH As Integer = 1010
    Dim pictW As Integer = 650
    ''' <summary>
    ''' On a packet-count mismatch this treats the input as a different replay, resets both layers
    ''' and returns False. The field starts at 0, so the first call with a nonzero count always
    ''' resets.
    ''' </summary>
    Public Function ThisReplayOK(ByVal packetsCount As Integer) As Boolean
        If ReplayPacketsCount <> packetsCount Then
            Reset(packetsCount)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The 1×1 placeholders let later Get and Save calls work on a real bitmap before any layer
    ''' arrives.
    ''' </summary>
    Public Sub Reset(ByVal packetsCount As Integer)
        ReplayPacketsCount = packetsCount
        If BackMap IsNot Nothing Then BackMap.Dispose()
        BackMap = New Bitmap(1, 1)
        If FrontMap IsNot Nothing Then FrontMap.Dispose()
        FrontMap = New Bitmap(1, 1)
        BackMapDone = False
        FrontMapDone = False
        BackMapShowed = False
        FrontMapShowed = False
    End Sub
    ''' <summary>
    ''' This takes ownership of pict and disposes it. A new back layer invalidates the front, so the
    ''' front is replaced and its flags are cleared.
    ''' </summary>
    Public Sub AddBackMap(ByVal pict As Bitmap)
        If BackMap IsNot Nothing Then BackMap.Dispose()
        Using stretched As Bitmap = ПриспособитьПикчу(pict)
            BackMap = New Bitmap(stretched)
        End Using
        If FrontMap IsNot Nothing Then FrontMap.Dispose()
        FrontMap = New Bitmap(1, 1)
        BackMapDone = True
        BackMapShowed = False
        FrontMapDone = False
        FrontMapShowed = False
        pict.Dispose()
    End Sub
    ''' <summary>
    ''' A copy is returned, so the caller may dispose it without harming the stored layer. BackMap
    ''' must already be set by Reset or AddBackMap.
    ''' </summary>
    Public Function GetBackMap() As Bitmap
        BackMapShowed = True
        Return New Bitmap(BackMap)
    End Function
    ''' <summary>
    ''' Unlike AddBackMap, this leaves the back layer and its flags untouched.
    ''' </summary>
    Public Sub AddFrontMap(ByVal pict As Bitmap)
        If FrontMap IsNot Nothing Then FrontMap.Dispose()
        Using stretched As Bitmap = ПриспособитьПикчу(pict)
            FrontMap = New Bitmap(stretched)
        End Using
        FrontMapDone = True
        FrontMapShowed = False
        pict.Dispose()
    End Sub

    Public Function MapWidth() As Integer
        Return pictW
    End Function 'Отсюда берём ширину картинки на которую будем накладывать все объекты
    ''' <summary>
    ''' With 1010 and 650 this gives about 1.554.
    ''' </summary>
    Public Function СоотношениеСторон() As Single
        Return (pictH / pictW)
    End Function 'чтобы правильно позиционировать объекты
    ''' <summary>
    ''' Input of any size is stretched to 650×1010 without keeping its aspect. Minor ticks go every
    ''' 10 px (X 6 to 646, 65 ticks) on the top and bottom rows. Major ticks, three px wide and
    ''' taller, go every 40 px (6, 46 … 646, 17 ticks). The bounds are literal, so changing pictW or
    ''' pictH does not move them.
    ''' </summary>
    Private Function ПриспособитьПикчу(ByVal пикча As Bitmap) As Bitmap
        Dim newMap As New Bitmap(pictW, pictH)
        Using g As Graphics = Graphics.FromImage(newMap)
            g.DrawImage(пикча, 0, 0, pictW, pictH)
            Using tickPen As New Pen(Color.FromArgb(76, 255, 0))
                For X1 As Integer = 6 To 649 Step 10
                    g.DrawLine(tickPen, X1, 3, X1, 5)
                    g.DrawLine(tickPen, X1, 1005, X1, 1007)
                Next
                For X1 As Integer = 6 To 649 Step 40
                    g.DrawLine(tickPen, X1, 2, X1, 5)
                    g.DrawLine(tickPen, X1 + 1, 2, X1 + 1, 5)
                    g.DrawLine(tickPen, X1 - 1, 2, X1 - 1, 5)
                    g.DrawLine(tickPen, X1, 1005, X1, 1008)
                    g.DrawLine(tickPen, X1 + 1, 1005, X1 + 1, 1008)
                    g.DrawLine(tickPen, X1 - 1, 1005, X1 - 1, 1008)
                Next
            End Using
        End Using
        Return newMap
    End Function

    Public Function GetFrontMap() As Bitmap
        FrontMapShowed = True
        Return New Bitmap(FrontMap)
    End Function
    Public Function BackMapIsDone() As Boolean
        Return BackMapDone
    End Function
    Public Function FrontMapIsDone() As Boolean
        Return FrontMapDone
    End Function
    Public Function BackMapIsShowed() As Boolean
        Return BackMapShowed
    End Function
    Public Function FrontMapIsShowed() As Boolean
        Return FrontMapShowed
    End Function

    ''' <summary>
    ''' The front layer is drawn over a copy of the back, so the front's transparent pixels let the
    ''' back show through. Each save overwrites the same fixed file.
    ''' </summary>
    Public Sub SaveCombineMapToHdd()
        Dim resultMap As New Bitmap(BackMap)
        Using g As Graphics = Graphics.FromImage(resultMap)
            Using NewFrontLayer As New Bitmap(FrontMap)
                g.DrawImage(NewFrontLayer, 0, 0, pictW, pictH)
            End Using
        End Using
        Dim FilePath As String = IO.Path.Combine(Application.StartupPath, "3 CombineMap.png")
        resultMap.Save(FilePath, Imaging.ImageFormat.Png)
        resultMap.Dispose()
        ОткрытьПапкуИлиСсылку(Application.StartupPath)
    End Sub
    ''' <summary>
    ''' This saves the stored layer as is, which is the 1×1 placeholder if no back map has been
    ''' added.
    ''' </summary>
    Public Sub SaveBackMapToHdd()
        Dim FilePath As String = IO.Path.Combine(Application.StartupPath, "1 BackMap.png")
        BackMap.Save(FilePath, Imaging.ImageFormat.Png)
    End Sub

    Public Sub SaveFrontMapToHdd()
        Dim FilePath As String = IO.Path.Combine(Application.StartupPath, "2 FrontMap.png")
        FrontMap.Save(FilePath, Imaging.ImageFormat.Png)
    End Sub
End Class
