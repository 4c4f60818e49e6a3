Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace Recognizer
''' <summary>
''' Třída s úpravami obrázku scény
''' </summary>
Public Class ImageFunctions

    ''' <summary>
    ''' Převede scénu na černobílou: pixely tmavší než práh zčernají, ostatní zbělají.
    ''' </summary>
    ''' <param name="oBmp">Bitmapa se scénou, upraví se na místě</param>
    ''' <param name="sngTreshold">Práh jasu od 0 do 1</param>
    Public Shared Sub ImageTreshold(ByVal oBmp As Bitmap, ByVal sngTreshold As Single)
        Dim oRectangle As New Rectangle(0, 0, oBmp.Width, oBmp.Height)
        Dim oData As BitmapData = oBmp.LockBits(oRectangle, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        Dim iBytes As Integer = Math.Abs(oData.Stride) * oData.Height
        Dim byBytes(iBytes - 1) As Byte
        Dim byValue As Byte

        Marshal.Copy(oData.Scan0, byBytes, 0, iBytes)
        ' Each pixel is blue, green, red and alpha; the alpha byte is left as it is.
        For i = 0 To iBytes - 4 Step 4
            byValue = If(Color.FromArgb(byBytes(i + 2), byBytes(i + 1), byBytes(i)).GetBrightness() < sngTreshold, 0, 255)
            byBytes(i) = byValue
            byBytes(i + 1) = byValue
            byBytes(i + 2) = byValue
        Next
        Marshal.Copy(byBytes, 0, oData.Scan0, iBytes)

        oBmp.UnlockBits(oData)
    End Sub

    ''' <summary>
    ''' Zakreslí do scény rámeček a jméno každé nalezené komponenty.
    ''' </summary>
    ''' <param name="oBmp">Bitmapa se scénou</param>
    ''' <param name="aoComponents">Nalezené komponenty</param>
    Public Shared Sub SetRecognizerResult(ByVal oBmp As Bitmap, ByVal aoComponents As List(Of Component))
        Using oGraphics As Graphics = Graphics.FromImage(oBmp), oPen As New Pen(Color.Red, 2), oFont As New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            For Each oComponent In aoComponents
                ' Borders are the lowest, rightmost, topmost and leftmost points.
                Dim oFrame As Rectangle = Rectangle.FromLTRB(oComponent.Borders(3).X, oComponent.Borders(2).Y, oComponent.Borders(1).X, oComponent.Borders(0).Y)
                oFrame.Inflate(3, 3)
                oGraphics.DrawRectangle(oPen, oFrame)
                oGraphics.DrawString(oComponent.Name, oFont, Brushes.Red, oFrame.Left, oFrame.Bottom + 2)
            Next
        End Using
    End Sub

End Class
End Namespace
