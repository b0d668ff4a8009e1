' Rasterises the top-down view of a brush's polygons into three bitmaps of the same size: a
' grayscale height map, a white-on-black visibility mask and a map that colors each polygon by its
' texture. ShowForBrush must run first, since it stores the brush that btnRender_Click reads. The
' render handler numbers the textures and takes the brush's bounding box to set the image size and
' origin. It then passes each selected polygon to DrawPolygon, which splits it into triangles for
' DrawingUtils.DrawTriangle. The save handlers write whichever map the picture boxes currently
' hold.
Imports System.Collections.Generic

Public Class BrushToHeightmap
    ''' <summary>
    ''' Set only by ShowForBrush and read by the render handler.
    ''' </summary>
    Dim brush As Actor

    Public Sub ShowForBrush(br As Actor)
        brush = br
        tbBrush.Text = brush.Name
        Me.Show()
    End Sub

    Public Sub GetBoundingBox(br As Actor, ByRef min As Vector, ByRef max As Vector)
        ' Seeded with infinities so the first vertex replaces every component; a brush with no
        ' vertices leaves min at positive infinity and max at negative infinity.
        min.X = Single.PositiveInfinity
        min.Y = Single.PositiveInfinity
        min.Z = Single.PositiveInfinity
        max.X = Single.NegativeInfinity
        max.Y = Single.NegativeInfinity
        max.Z = Single.NegativeInfinity
        For Each p In br.Model.PolyList
            For Each v In p.VertList
                If (v.X < min.X) Then min.X = v.X
                If (v.Y < min.Y) Then min.Y = v.Y
                If (v.Z < min.Z) Then min.Z = v.Z

                If (v.X > max.X) Then max.X = v.X
                If (v.Y > max.Y) Then max.Y = v.Y
                If (v.Z > max.Z) Then max.Z = v.Z
            Next
        Next
    End Sub

    ''' <summary>
    ''' Maps x linearly so that min becomes 0 and max becomes 255, e.g. x=5 in 0..10 gives 127.5;
    ''' values outside the range land outside 0..255.
    ''' </summary>
    Public Function TransformRange(ByVal x As Single, ByVal min As Single, ByVal max As Single) As Single
        Return (x - min) / (max - min) * 255
    End Function

    Private Sub btnRender_Click(sender As System.Object, e As System.EventArgs) Handles btnRender.Click
        ' Each distinct texture gets the next index in first-seen order, so num ends as the count
        ' of distinct textures.
        Dim tex As New Dictionary(Of String, Integer)()
        Dim num As Integer = 0
        For Each p In brush.Model.PolyList
            If (Not tex.ContainsKey(p.Texture)) Then
                tex.Add(p.Texture, num)
                num += 1
            End If
        Next

        ' Keeps every index within the eight bits that GetColor encodes.
        If (num > 256) Then Throw New Exception("Too many textures (" & num & ">256)")

        Dim BLCorner, TRCorner As Vector
        GetBoundingBox(brush, BLCorner, TRCorner)

        Dim rMin, rMax As Single
        ' Normal range stretches the brush's own Z extent over the full gray scale; otherwise the
        ' user's fixed range is used.
        If (rbRangeNormal.Checked = True) Then
            rMin = BLCorner.Z
            rMax = TRCorner.Z
        Else
            rMin = nuRangeMin.Value
            rMax = nuRangeMax.Value
        End If

        Dim ps = nuCellSize.Value
        Dim pw, ph As Integer
        ' One pixel covers ps world units, and the Single result is rounded to Integer, so a brush
        ' 1000 units wide with cell size 16 gives 62.5 and so 62 pixels.
        pw = (TRCorner.X - BLCorner.X) / ps
        ph = (TRCorner.Y - BLCorner.Y) / ps

        Dim out As New Bitmap(pw, ph)
        Dim vis As New Bitmap(pw, ph)
        Dim texOut As New Bitmap(pw, ph)

        Dim bmp = New FastPixel(out)
        Dim vbmp = New FastPixel(vis)
        Dim tbmp = New FastPixel(texOut)

        bmp.Lock()
        vbmp.Lock()
        tbmp.Lock()

        bmp.Clear(Color.Black)
        vbmp.Clear(Color.Black)
        tbmp.Clear(Color.Black)

        For Each p In brush.Model.PolyList
            ' Lower surfaces are those whose normal points down and upper ones those whose normal
            ' points up; faces with a normal Z of zero, such as vertical walls, are never drawn.
            If ((rbLowerSurfs.Checked = True And p.Normal.Z < 0) Or (rbUpperSurfs.Checked = True And p.Normal.Z > 0)) Then

                DrawPolygon(bmp, p.VertList, rMin, rMax, ps, BLCorner.X, BLCorner.Y)
                ' The zero range is unused here, because a solid color skips the height
                ' conversion.
                DrawPolygon(vbmp, p.VertList, 0, 0, ps, BLCorner.X, BLCorner.Y, Color.White)
                DrawPolygon(tbmp, p.VertList, 0, 0, ps, BLCorner.X, BLCorner.Y, GetColor(tex(p.Texture)))
            End If
        Next

        bmp.Unlock(True)
        vbmp.Unlock(True)
        tbmp.Unlock(True)
        ' The maps of the previous render are released as the new ones replace them.
        If pbHeightMap.Image IsNot Nothing Then pbHeightMap.Image.Dispose()
        If pbVisMap.Image IsNot Nothing Then pbVisMap.Image.Dispose()
        If pbTexMap.Image IsNot Nothing Then pbTexMap.Image.Dispose()
        pbHeightMap.Image = out
        pbVisMap.Image = vis
        pbTexMap.Image = texOut
    End Sub

    ''' <summary>
    ''' Converts world units to pixel units; Y is not flipped, so larger world Y lands lower in the
    ''' image.
    ''' </summary>
    Public Function VectToPointF(ByVal v As Vector, ByVal pixelSize As Single) As PointF
        v.X = v.X / pixelSize
        v.Y = v.Y / pixelSize
        Return New PointF(v.X, v.Y)
    End Function

    Public Sub DrawPolygon(ByVal bmp As FastPixel, ByVal verts As List(Of Vector), ByVal zMin As Single, ByVal zMax As Single, ByVal pixelSize As Single, ByVal left As Single, ByVal top As Single)
        DrawPolygon(bmp, verts, zMin, zMax, pixelSize, left, top, Color.Transparent)
    End Sub

    Public Sub DrawPolygon(ByVal bmp As FastPixel, ByVal verts As List(Of Vector), ByVal zMin As Single, ByVal zMax As Single, ByVal pixelSize As Single, ByVal left As Single, ByVal top As Single, ByVal color As Color)
        ' The bounding box's lowest X and Y are subtracted from every vertex, so that corner maps
        ' to pixel (0,0).
        Dim leftTop As Vector = New Vector()
        leftTop.X = left
        leftTop.Y = top

        ' Fans the polygon into triangles from its first vertex, so n vertices give n-2 triangles;
        ' this covers the polygon exactly only when it is convex, and fewer than three vertices
        ' draw nothing.
        For i As Integer = 1 To verts.Count - 2
            Dim v1 = verts(0)
            Dim v2 = verts(i)
            Dim v3 = verts(i + 1)
            ' Color.Transparent marks a height render, in which each corner's value comes from its
            ' own Z through TransformRange.
            If (color = Color.Transparent) Then
                DrawingUtils.DrawTriangle(bmp, VectToPointF(v1 - leftTop, pixelSize), VectToPointF(v2 - leftTop, pixelSize), VectToPointF(v3 - leftTop, pixelSize), TransformRange(v1.Z, zMin, zMax), TransformRange(v2.Z, zMin, zMax), TransformRange(v3.Z, zMin, zMax))
            Else
                DrawingUtils.DrawTriangle(bmp, VectToPointF(v1 - leftTop, pixelSize), VectToPointF(v2 - leftTop, pixelSize), VectToPointF(v3 - leftTop, pixelSize), color, color, color)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves only when a render has produced an image and the user confirms the dialog; the file is
    ''' always written as PNG whatever extension is chosen.
    ''' </summary>
    Private Sub btnSaveHeightmap_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveHeightmap.Click
        If (pbHeightMap.Image IsNot Nothing AndAlso SaveBmpDlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then pbHeightMap.Image.Save(SaveBmpDlg.FileName, System.Drawing.Imaging.ImageFormat.Png)
    End Sub

    Private Sub btnSaveVismap_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveVismap.Click
        If (pbVisMap.Image IsNot Nothing AndAlso SaveBmpDlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then pbVisMap.Image.Save(SaveBmpDlg.FileName, System.Drawing.Imaging.ImageFormat.Png)
    End Sub

    Private Sub btnSaveTexMap_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveTexMap.Click
        If (pbTexMap.Image IsNot Nothing AndAlso SaveBmpDlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then pbTexMap.Image.Save(SaveBmpDlg.FileName, System.Drawing.Imaging.ImageFormat.Png)
    End Sub

    Public Function GetColor(ByVal num As Integer) As Color
        ' Shifted by one so texture index 0 does not come out black like the background. Index
        ' bits are spread across blue, green and red from the high bit down, so index 0 gives
        ' &HFF000080. Only eight bits are used, so the last allowed index, 255, is black too.
        num += 1
        Dim c As Integer = &HFF000000
        If ((num And 1) = 1) Then c = c Or &H80
        If ((num And 2) = 2) Then c = c Or &H8000
        If ((num And 4) = 4) Then c = c Or &H800000
        If ((num And 8) = 8) Then c = c Or &H40
        If ((num And 16) = 16) Then c = c Or &H4000
        If ((num And 32) = 32) Then c = c Or &H400000
        If ((num And 64) = 64) Then c = c Or &H20
        If ((num And 128) = 128) Then c = c Or &H2000
        Return Color.FromArgb(c)
    End Function
End Class
