' Helpers for drawing filled triangles with blended corner colours, plus small integer, point and
' colour utilities. DrawTriangle scans the triangle's bounding box, cut down to the bitmap. It
' keeps the pixels that InsideTriangle accepts, and InsideTriangle is built from three BehindLine
' side tests. For each such pixel it mixes the three vertex colours by barycentric weight. The
' mixing happens in PreciseColor, which holds unclamped Single channels. Values are clamped to
' bytes through ClipByte only when the result becomes a Color.
Imports System.Drawing
Module DrawingUtils
    Public Function Min(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer) As Integer
        Min = a
        If b < Min Then Min = b
        If c < Min Then Min = c
    End Function
    Public Function Max(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer) As Integer
        Max = a
        If b > Max Then Max = b
        If c > Max Then Max = c
    End Function
    ''' <summary>
    ''' An empty argument list throws when num(0) is read, because there is no first element to
    ''' start from.
    ''' </summary>
    Public Function Min(ByVal ParamArray num() As Integer) As Integer
        Min = num(0)
        For n As Integer = 1 To num.GetUpperBound(0)
            If num(n) < Min Then Min = num(n)
        Next
    End Function
    Public Function Max(ByVal ParamArray num() As Integer) As Integer
        Max = num(0)
        For n As Integer = 1 To num.GetUpperBound(0)
            If num(n) > Max Then Max = num(n)
        Next
    End Function
    ''' <summary>
    ''' B and pt are shifted so that A is the origin, and the sign of their cross product gives the
    ''' side. Example: A=(0,0), B=(1,0), pt=(0,-1) gives 0*1-(-1)*0... cross = -1, which is not
    ''' above zero, so the result is True, while pt=(0,1) gives 1 and False. Points on the line
    ''' itself count as behind.
    ''' </summary>
    Public Function BehindLine(ByVal A As PointF, ByVal B As PointF, ByVal pt As PointF) As Boolean
        B.X -= A.X
        B.Y -= A.Y
        pt.X -= A.X
        pt.Y -= A.Y
        BehindLine = (pt.Y * B.X - pt.X * B.Y) / (B.X * B.X + B.Y * B.Y) <= 0
    End Function
    ''' <summary>
    ''' C's side of AB shows which way the triangle winds, and the edges are then walked in the
    ''' matching direction so that the interior is "behind" all three. Edge points count as inside.
    ''' </summary>
    Public Function InsideTriangle(ByVal A As PointF, ByVal B As PointF, ByVal C As PointF, ByVal pt As PointF) As Boolean
        If BehindLine(A, B, C) Then
            Return BehindLine(A, B, pt) And BehindLine(B, C, pt) And BehindLine(C, A, pt)
        Else
            Return BehindLine(B, A, pt) And BehindLine(C, B, pt) And BehindLine(A, C, pt)
        End If
    End Function
    ''' <summary>
    ''' Clamping comes first because CByte throws outside 0 to 255, and on NaN, which gives 0.
    ''' Within range it rounds, so 254.6 gives 255.
    ''' </summary>
    Public Function ClipByte(ByVal num As Single) As Byte
        If num > 255 Then
            Return 255
        ElseIf num < 0 OrElse Single.IsNaN(num) Then
            Return 0
        Else
            Return CByte(num)
        End If
    End Function
    ''' <summary>
    ''' Clamps an integer to 0 to 255, so a channel sum such as 200+100 gives 255 instead of
    ''' overflowing.
    ''' </summary>
    Public Function ClipByte(ByVal num As Integer) As Byte
        If num > 255 Then
            Return 255
        ElseIf num < 0 Then
            Return 0
        Else
            Return CByte(num)
        End If
    End Function
    ''' <summary>
    ''' Channels are scaled in Single and clamped, so a multiplier of 2 turns a red of 200 into 255.
    ''' FromArgb with three values gives full alpha, so the source alpha is dropped.
    ''' </summary>
    Public Function ColorMul(ByVal c As Color, ByVal mult As Single) As Color
        Dim r As Single = c.R
        Dim g As Single = c.G
        Dim b As Single = c.B
        r *= mult
        g *= mult
        b *= mult
        Return Color.FromArgb(ClipByte(r), ClipByte(g), ClipByte(b))
    End Function
    Public Function ColorAdd(ByVal c1 As Color, ByVal c2 As Color) As Color
        Dim r As Integer = CInt(c1.R) + c2.R
        Dim g As Integer = CInt(c1.G) + c2.G
        Dim b As Integer = CInt(c1.B) + c2.B
        Return Color.FromArgb(ClipByte(r), ClipByte(g), ClipByte(b))
    End Function
    Public Sub DrawTriangle(ByVal bmp As FastPixel, ByVal A As PointF, ByVal B As PointF, ByVal C As PointF, ByVal ColA As PreciseColor, ByVal ColB As PreciseColor, ByVal ColC As PreciseColor)
        ' CInt rounds to nearest, so the box can reach half a pixel past a vertex. Pixels there
        ' are still filtered by InsideTriangle.
        Dim startx As Integer = Min(CInt(A.X), CInt(B.X), CInt(C.X))
        Dim starty As Integer = Min(CInt(A.Y), CInt(B.Y), CInt(C.Y))
        Dim endx As Integer = Max(CInt(A.X), CInt(B.X), CInt(C.X))
        Dim endy As Integer = Max(CInt(A.Y), CInt(B.Y), CInt(C.Y))
        ' The box is cut down to the bitmap, so vertices off screen never cause SetPixel calls out
        ' of bounds.
        startx = Math.Max(startx, 0)
        starty = Math.Max(starty, 0)
        endx = Math.Min(endx, bmp.Width - 1)
        endy = Math.Min(endy, bmp.Height - 1)

        ' This is the shared denominator of the barycentric weights. It depends only on the
        ' vertices, so it is computed once. It is zero when the vertices are in a line, and such a
        ' triangle covers no area, so nothing is drawn.
        Dim det As Double = (B.Y - C.Y) * (A.X - C.X) + (C.X - B.X) * (A.Y - C.Y)
        If det = 0 Then Return
        For x As Integer = startx To endx
            For y As Integer = starty To endy
                If InsideTriangle(A, B, C, New PointF(x, y)) Then
                    ' Determine the weight of each of the colors at that point. 
                    Dim WA As Double = ((B.Y - C.Y) * (x - C.X) + (C.X - B.X) * (y - C.Y)) / det
                    Dim WB As Double = ((C.Y - A.Y) * (x - C.X) + (A.X - C.X) * (y - C.Y)) / det
                    Dim WC As Double = 1 - WA - WB

                    ' The sum stays in PreciseColor, and the narrowing conversion clamps each
                    ' channel only after the colours are mixed.
                    Dim col As PreciseColor = ColA * CSng(WA) + ColB * CSng(WB) + ColC * CSng(WC)
                    bmp.SetPixel(x, y, CType(col, Color))
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Unclamped Single colour with just enough operators to form weighted sums of colours. A
    ''' Single widens to a grey with equal channels.
    ''' </summary>
    Structure PreciseColor
        Public R, G, B As Single
        Public Sub New(ByVal r As Single, ByVal g As Single, ByVal b As Single)
            Me.R = r
            Me.G = g
            Me.B = b
        End Sub
        Public Shared Operator +(ByVal c1 As PreciseColor, ByVal c2 As PreciseColor) As PreciseColor
            Return New PreciseColor(c1.R + c2.R, c1.G + c2.G, c1.B + c2.B)
        End Operator
        Public Shared Operator *(ByVal c As PreciseColor, ByVal mult As Single) As PreciseColor
            Return New PreciseColor(c.R * mult, c.G * mult, c.B * mult)
        End Operator
        Public Shared Widening Operator CType(ByVal c As Color) As PreciseColor
            Return New PreciseColor(c.R, c.G, c.B)
        End Operator
        Public Shared Widening Operator CType(ByVal v As Single) As PreciseColor
            Return New PreciseColor(v, v, v)
        End Operator
        Public Shared Narrowing Operator CType(ByVal c As PreciseColor) As Color
            Return Color.FromArgb(ClipByte(c.R), ClipByte(c.G), ClipByte(c.B))
        End Operator
    End Structure
End Module
