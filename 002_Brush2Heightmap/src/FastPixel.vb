Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Sets a bitmap's pixels in one copy of its bits, taken by Lock as 32-bit ARGB, instead of
''' calling Bitmap.SetPixel for each one.
''' </summary>
Public Class FastPixel
    Private ReadOnly bitmap As Bitmap
    Private data As BitmapData
    Private pixels() As Integer

    Public Sub New(ByVal bmp As Bitmap)
        bitmap = bmp
    End Sub

    Public ReadOnly Property Width() As Integer
        Get
            Return bitmap.Width
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return bitmap.Height
        End Get
    End Property

    Public Sub Lock()
        data = bitmap.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        ReDim pixels((data.Stride \ 4) * Height - 1)
        Marshal.Copy(data.Scan0, pixels, 0, pixels.Length)
    End Sub

    ''' <summary>
    ''' Only valid between Lock and Unlock.
    ''' </summary>
    Public Sub Clear(ByVal col As Color)
        For i As Integer = 0 To pixels.Length - 1
            pixels(i) = col.ToArgb()
        Next
    End Sub

    ''' <summary>
    ''' Only valid between Lock and Unlock.
    ''' </summary>
    Public Sub SetPixel(ByVal x As Integer, ByVal y As Integer, ByVal col As Color)
        pixels(y * (data.Stride \ 4) + x) = col.ToArgb()
    End Sub

    ''' <summary>
    ''' With setPixels True the copy, and every pixel set in it, is written back into the bitmap
    ''' before the lock is released.
    ''' </summary>
    Public Sub Unlock(ByVal setPixels As Boolean)
        If setPixels Then Marshal.Copy(pixels, 0, data.Scan0, pixels.Length)
        bitmap.UnlockBits(data)
        pixels = Nothing
    End Sub
End Class
