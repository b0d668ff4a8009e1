Imports System.Globalization
Imports System.Threading

Public Class DrawingTests
    <Fact>
    Public Sub StringHelpers()
        ' The start index is zero-based and the third argument is a length, so index 1 plus three
        ' characters gives bcd.
        Assert.Equal("bcd", GetStringPart("abcdef", 1, 3))
        ' The key is matched without regard to case, so name= finds Name=, and the rest of the
        ' line is returned.
        Assert.Equal("Model1", GetStringAfter("Begin Brush Name=Model1", "name="))
        Assert.Equal("Brush", GetStringAfter("Class=Brush Name=B", "class=", " "c))
        ' With a terminator, reading stops at the first space after the key; here a space follows
        ' A= directly, so the value is empty.
        Assert.Equal("", GetStringAfter("A= B", "a=", " "c))
        Assert.Equal("B", GetStringAfter("Class=Brush Name=B", "name=", " "c))
        Assert.True(Eq("Name", "NAME"))

        Dim culture = Thread.CurrentThread.CurrentCulture
        ' de-DE writes 1.5 as 1,5, so both assertions show that NumToStr and StrToNum use a point
        ' whatever the thread culture; Finally restores the culture for later tests on this
        ' thread.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Assert.Equal("1.500000", NumToStr(1.5))
            Assert.Equal(-2.5, StrToNum("-2.5"))
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub InsideTriangleWorksForBothWindingsAndCountsEdges()
        Dim a As New PointF(0, 0), b As New PointF(4, 0), c As New PointF(0, 4)
        Assert.True(BehindLine(a, b, New PointF(1, -1)))
        Assert.False(BehindLine(a, b, New PointF(1, 1)))
        ' (2,0) lies on edge a-b and (2,2) on edge b-c, so edge points count as inside, in either
        ' winding.
        For Each pt In {New PointF(1, 1), New PointF(2, 0), New PointF(2, 2)}
            Assert.True(InsideTriangle(a, b, c, pt))
            Assert.True(InsideTriangle(a, c, b, pt))
        Next
        Assert.False(InsideTriangle(a, b, c, New PointF(3, 3)))
        Assert.False(InsideTriangle(a, c, b, New PointF(-1, 1)))
    End Sub

    <Fact>
    Public Sub DrawTriangleBlendsTheVertexColours()
        Dim bmp As New Bitmap(5, 5)
        Dim fp As New FastPixel(bmp)
        fp.Lock()
        fp.Clear(Color.Black)
        ' Red sits at (0,0), Lime at (4,0) and Blue at (0,4); a pixel's colour mixes them by its
        ' distance along each edge.
        DrawTriangle(fp, New PointF(0, 0), New PointF(4, 0), New PointF(0, 4), Color.Red, Color.Lime, Color.Blue)
        ' Vertices in a line, as when a polygon has a vertex on an edge, cover no area.
        DrawTriangle(fp, New PointF(0, 0), New PointF(2, 0), New PointF(4, 0), Color.Blue, Color.Blue, Color.Blue)
        ' GetPixel reads the bitmap, which holds the drawn pixels only after Unlock(True) copies
        ' them back.
        fp.Unlock(True)

        Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(0, 0).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(0, 4).ToArgb())
        ' (2,0) is halfway from Red to Lime: 255 * 0.5 = 127.5, which rounds to 128 in both red
        ' and green.
        Assert.Equal(Color.FromArgb(128, 128, 0).ToArgb(), bmp.GetPixel(2, 0).ToArgb())
        ' At (1,1) the weights are Red 0.5, Lime 1/4 = 0.25 and Blue 0.25, giving 128, 64 and 64.
        Assert.Equal(Color.FromArgb(128, 64, 64).ToArgb(), bmp.GetPixel(1, 1).ToArgb())
        ' (4,4) lies outside the triangle, so it keeps the Clear colour.
        Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(4, 4).ToArgb())
    End Sub

    <Fact>
    Public Sub ClipByteClampsThenRounds()
        Assert.Equal(CByte(255), ClipByte(300.0F))
        Assert.Equal(CByte(0), ClipByte(-0.5F))
        ' Values below 255 are rounded, not truncated: 254.6 gives 255.
        Assert.Equal(CByte(255), ClipByte(254.6F))
        Assert.Equal(CByte(255), ClipByte(256))
        Assert.Equal(CByte(0), ClipByte(-1))
    End Sub

    <Fact>
    Public Sub HeightmapRules()
        Dim window As New BrushToHeightmap()
        Assert.Equal(&HFF000080, window.GetColor(0).ToArgb())
        Assert.Equal(&HFF008000, window.GetColor(1).ToArgb())
        Assert.Equal(&HFF800080, window.GetColor(4).ToArgb())
        Assert.Equal(&HFF000040, window.GetColor(7).ToArgb())
        ' 128 of the range 0 to 512 is 128 / 512 * 255 = 63.75.
        Assert.Equal(63.75F, window.TransformRange(128, 0, 512))

        Dim min, max As Vector
        window.GetBoundingBox(T3D.FromFile(T3DTests.LevelPath).FindActor("Ramp"), min, max)
        Assert.Equal(New Vector(0, 0, 0), min)
        Assert.Equal(New Vector(256, 256, 192), max)
    End Sub
End Class
