Imports System.Drawing.Text
Imports System.IO

''' <summary>
''' The fonts of the interface, made from the program's font resources. Where a resource holds no
''' font (a placeholder), an installed sans-serif font stands in for it.
''' </summary>
Public Class cls_Шрифты
    Private Shared ReadOnly Семейства As New Dictionary(Of String, FontFamily)
    ''' <summary>The loaded fonts live as long as their collection, so it is kept with them.</summary>
    Private Shared ReadOnly Коллекция As New PrivateFontCollection

    Public Function Использовать_Cuprum_Bold(size As Single) As Font
        Return New Font(Семейство("CUPRUM_BOLD", My.Resources.CUPRUM_BOLD), size, FontStyle.Bold)
    End Function

    Public Function Использовать_Cuprum_Regular(size As Single) As Font
        Return New Font(Семейство("CUPRUM", My.Resources.CUPRUM), size, FontStyle.Regular)
    End Function

    Public Function Использовать_Univers_Bold(size As Single) As Font
        Return New Font(Семейство("UNIVERS_CONDENSED_MEDIUM", My.Resources.UNIVERS_CONDENSED_MEDIUM), size, FontStyle.Bold)
    End Function

    ''' <summary>
    ''' The font file is written once into FontsPath and loaded from there.
    ''' </summary>
    Private Shared Function Семейство(имя As String, данные As Byte()) As FontFamily
        If Семейства.ContainsKey(имя) Then Return Семейства(имя)
        Dim семья As FontFamily = FontFamily.GenericSansSerif
        If данные.Length > 0 Then
            Directory.CreateDirectory(FontsPath)
            Dim файл As String = Path.Combine(FontsPath, имя & ".ttf")
            If Not File.Exists(файл) Then File.WriteAllBytes(файл, данные)
            Dim было As FontFamily() = Коллекция.Families
            Коллекция.AddFontFile(файл)
            семья = Коллекция.Families.First(Function(f) Not было.Contains(f))
        End If
        Семейства.Add(имя, семья)
        Return семья
    End Function
End Class
