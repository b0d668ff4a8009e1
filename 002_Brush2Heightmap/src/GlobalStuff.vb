''' <summary>
''' Holds the data model for T3D map text and the code that reads and writes it. T3D reads a stream
''' line by line into Actor objects. Each Actor has an ordered list of name/value properties and an
''' optional Model whose Polygon records carry Vector fields and vertex lists. ToFile writes the
''' same nested block structure back out. Actor's Name and Class read fixed list positions, so they
''' depend on ParseStream adding Class and then Name first; Vector, Rotator and the module functions
''' supply the geometry, with angles in 65536-unit turns.
''' </summary>
Public Module GlobalStuff
    Public Class Model
        Public Name As String
        Public PolyList As New List(Of Polygon)
    End Class

    Public Class Actor
        Public Properties As New List(Of [Property])
        Public Model As Model

        ''' <summary>
        ''' Property names whose values Events collects; ArrayContains matches strings with Equals,
        ''' so case and index text must agree exactly: "OutEvents(3)" matches but "outevents(3)"
        ''' does not.
        ''' </summary>
        Private Shared ReadOnly EventPropNames() As String = New String() {"Event", _
                                                                 "OutEvents(0)", _
                                                                 "OutEvents(1)", _
                                                                 "OutEvents(2)", _
                                                                 "OutEvents(3)", _
                                                                 "OutEvents(4)", _
                                                                 "OutEvents(5)", _
                                                                 "OutEvents(6)", _
                                                                 "OutEvents(7)", _
                                                                 "FinishedEvent", _
                                                                 "ZonePlayerEvent", _
                                                                 "FirstHatePlayerEvent", _
                                                                 "BumpEvent", _
                                                                 "PlayerBumpEvent", _
                                                                 "Events(0)", _
                                                                 "Events(1)", _
                                                                 "Events(2)", _
                                                                 "Events(3)", _
                                                                 "Events(4)", _
                                                                 "Events(5)"}

        ''' <summary>
        ''' Appends without checking for an existing name, so repeated keys are all kept in order
        ''' and GetProperty returns the first.
        ''' </summary>
        Public Sub AddProperty(ByVal propName As String, ByVal propValue As String)
            Properties.Add(New [Property](propName, propValue))
        End Sub

        ''' <summary>
        ''' Case-insensitive linear search that stops at the first match.
        ''' </summary>
        Public Function PropertyExists(ByVal propName As String) As Boolean
            For i As Integer = 0 To Properties.Count - 1
                If Properties(i).Name.ToLower() = propName.ToLower() Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Returns the first case-insensitive match's value, or an empty string when none matches,
        ''' so a property set to an empty value reads the same as a missing one.
        ''' </summary>
        Public Function GetProperty(ByVal propName As String) As String
            For i As Integer = 0 To Properties.Count - 1
                If Properties(i).Name.ToLower() = propName.ToLower() Then
                    Return Properties(i).Value
                End If
            Next
            Return ""
        End Function

        ''' <summary>
        ''' Reads position 1 instead of searching by name; ParseStream stores Name there on each
        ''' Begin Actor line, and an Actor with fewer than two properties throws here.
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                Return Properties(1).Value
            End Get
        End Property

        ''' <summary>
        ''' Reads position 0, which ParseStream fills with the class cut from the Begin Actor line.
        ''' </summary>
        Public ReadOnly Property [Class]() As String
            Get
                Return Properties(0).Value
            End Get
        End Property

        ''' <summary>
        ''' Keeps the order and any duplicates of matching properties, returning their values only.
        ''' </summary>
        Public Function Events() As List(Of String)
            Dim ev As New List(Of String)
            For Each prop As [Property] In Properties
                If ArrayContains(EventPropNames, prop.Name) Then ev.Add(prop.Value)
            Next
            Return ev
        End Function
    End Class

    ''' <summary>
    ''' One brush polygon, filled from a Begin Polygon line and the Origin, Normal, TextureU,
    ''' TextureV, Pan and Vertex lines inside it; ToFile writes the fields back in that order.
    ''' </summary>
    Public Class Polygon
        Public Texture As String
        Public Flags As Long
        Public Item As String
        Public Link As String
        Public Origin As Vector
        Public Normal As Vector
        Public TextureU As Vector
        Public TextureV As Vector
        Public UPan As Short
        Public VPan As Short
        Public VertList As New List(Of Vector)
    End Class

    Public Structure Vector
        Public X As Single
        Public Y As Single
        Public Z As Single

        Public Sub New(ByVal x As Single, ByVal y As Single, ByVal z As Single)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public Shared Operator +(ByVal lhs As Vector, ByVal rhs As Vector) As Vector
            Return New Vector(lhs.X + rhs.X, lhs.Y + rhs.Y, lhs.Z + rhs.Z)
        End Operator

        Public Shared Operator -(ByVal lhs As Vector, ByVal rhs As Vector) As Vector
            Return New Vector(lhs.X - rhs.X, lhs.Y - rhs.Y, lhs.Z - rhs.Z)
        End Operator

        ''' <summary>
        ''' Scales each component; the Double products are converted back to Single by the
        ''' constructor.
        ''' </summary>
        Public Shared Operator *(ByVal lhs As Vector, ByVal rhs As Double) As Vector
            Return New Vector(lhs.X * rhs, lhs.Y * rhs, lhs.Z * rhs)
        End Operator

        Public Shared Operator *(ByVal lhs As Double, ByVal rhs As Vector) As Vector
            Return New Vector(rhs.X * lhs, rhs.Y * lhs, rhs.Z * lhs)
        End Operator

        ''' <summary>
        ''' Component-wise product, not a dot or cross product: (1,2,3)*(4,5,6) gives (4,10,18).
        ''' </summary>
        Public Shared Operator *(ByVal lhs As Vector, ByVal rhs As Vector) As Vector
            Return New Vector(rhs.X * lhs.X, rhs.Y * lhs.Y, rhs.Z * lhs.Z)
        End Operator

        Public Shared Operator /(ByVal lhs As Vector, ByVal rhs As Double) As Vector
            Return New Vector(lhs.X / rhs, lhs.Y / rhs, lhs.Z / rhs)
        End Operator

        ''' <summary>
        ''' Applies roll, then pitch, then yaw to a copy of the vector; each step converts one
        ''' coordinate pair to magnitude and angle, shifts the angle and converts back. Example: Yaw
        ''' 16384 on (0,1,0) leaves the roll and pitch steps with no effect, then theta = atan2(0,1)
        ''' = 0 becomes -π/2, so Y becomes 0 and X becomes -1.
        ''' </summary>
        Public Function Rotate(ByVal r As Rotator) As Vector
            Dim tempVector As Object = Me.MemberwiseClone()
            ' Angles use 65536 units per full turn, so 16384 gives π/2 (90 degrees).
            Dim pitchTurn As Double = r.Pitch / 65536 * 2 * Math.PI
            Dim yawTurn As Double = r.Yaw / 65536 * 2 * Math.PI
            Dim rollTurn As Double = r.Roll / 65536 * 2 * Math.PI
            Dim mag As Double, theta As Double

            ' Roll step: rotates in the Y-Z plane by -rollTurn, leaving X as it is.
            mag = Math.Sqrt(tempVector.Y ^ 2 + tempVector.Z ^ 2)
            theta = Math.Atan2(tempVector.Z, tempVector.Y)
            theta = theta - rollTurn
            tempVector.Y = Math.Cos(theta) * mag
            tempVector.Z = Math.Sin(theta) * mag
            ' Rotates in the X-Z plane by +pitchTurn, using the result of the roll step.
            mag = Math.Sqrt(tempVector.X ^ 2 + tempVector.Z ^ 2)
            theta = Math.Atan2(tempVector.Z, tempVector.X)
            theta += pitchTurn
            tempVector.X = Math.Cos(theta) * mag
            tempVector.Z = Math.Sin(theta) * mag
            ' Yaw step: the angle is measured from +Y toward +X, so lowering it by yawTurn turns
            ' +Y toward -X.
            mag = Math.Sqrt(tempVector.Y ^ 2 + tempVector.X ^ 2)
            theta = Math.Atan2(tempVector.X, tempVector.Y)
            theta -= yawTurn
            tempVector.Y = Math.Cos(theta) * mag
            tempVector.X = Math.Sin(theta) * mag
            Return tempVector
        End Function

        ''' <summary>
        ''' Swaps the Y and Z components: (1,2,3) gives (1,3,2).
        ''' </summary>
        Public Function C() As Vector
            Return New Vector(Me.X, Me.Z, Me.Y)
        End Function

        ''' <summary>
        ''' Each component gets six decimals in invariant culture, with no plus sign: (1.5,-2,0)
        ''' gives "1.500000,-2.000000,0.000000". ToFile writes this form after the Origin, Normal,
        ''' TextureU, TextureV and Vertex keywords.
        ''' </summary>
        Public Function ToT3DString() As String
            Return NumToStr(Me.X) + "," + NumToStr(Me.Y) + "," + NumToStr(Me.Z)
        End Function
    End Structure

    Public Structure Rotator
        Public Pitch As Int32
        Public Yaw As Int32
        Public Roll As Int32

        Public Sub New(ByVal pitch As Int32, ByVal yaw As Int32, ByVal roll As Int32)
            Me.Pitch = pitch
            Me.Yaw = yaw
            Me.Roll = roll
        End Sub

        ''' <summary>
        ''' Scales each angle and rounds with CInt, which sends halves to the even integer: Pitch
        ''' 16384 * 0.5 gives 8192, and Yaw 3 * 0.5 gives 2.
        ''' </summary>
        Public Shared Operator *(ByVal r As Rotator, ByVal mult As Double) As Rotator
            Return New Rotator(CInt(r.Pitch * mult), CInt(r.Yaw * mult), CInt(r.Roll * mult))
        End Operator
    End Structure

    ''' <summary>
    ''' Euclidean length computed in Double and returned as Single: (3,4,0) gives 5.
    ''' </summary>
    Public Function VSize(ByVal v As Vector) As Single
        Return Math.Sqrt(Math.Pow(v.X, 2) + Math.Pow(v.Y, 2) + Math.Pow(v.Z, 2))
    End Function

    ''' <summary>
    ''' Divides by the length, giving length 1; a zero vector gives 0/0 in every component, which is
    ''' NaN.
    ''' </summary>
    Public Function Normal(ByVal v As Vector) As Vector
        Return v / VSize(v)
    End Function

    Public Structure [Property]
        Public Name As String
        Public Value As String

        Public Sub New(ByVal _name As String, ByVal _value As String)
            Me.Name = _name
            Me.Value = _value
        End Sub
    End Structure

    Public Function Dot(ByVal v1 As Vector, ByVal v2 As Vector) As Double
        Return ((v1.X * v2.X) + (v1.Y * v2.Y) + (v1.Z * v2.Z))
    End Function

    ''' <summary>
    ''' Right-handed cross product: (1,0,0) and (0,1,0) give (0,0,1), and swapping the arguments
    ''' negates the result.
    ''' </summary>
    Public Function Cross(ByVal v1 As Vector, ByVal v2 As Vector) As Vector
        Dim v As Vector
        v.X = ((v1.Y * v2.Z) - (v1.Z * v2.Y))
        v.Y = ((v1.Z * v2.X) - (v1.X * v2.Z))
        v.Z = ((v1.X * v2.Y) - (v1.Y * v2.X))
        Return v
    End Function

    ''' <summary>
    ''' Holds parsed actors in file order; ThrowErrors decides whether a parse error throws or only
    ''' the offending line is skipped.
    ''' </summary>
    Public Class T3D
        Public ActorList As New List(Of Actor)
        Public ThrowErrors As Boolean = True

        Private Sub HandleError(ByVal message As String)
            If ThrowErrors Then Throw New Exception(message)
        End Sub

        ''' <summary>
        ''' Converts the text to one byte per character and parses it through a MemoryStream, so
        ''' strings go through the same reader as files.
        ''' </summary>
        Public Sub ParseString(ByVal str As String)
            ParseStream(New System.IO.MemoryStream(Utils.StringToByteArray(str)))
        End Sub

        ''' <summary>
        ''' The stream is closed when ParseStream disposes its StreamReader.
        ''' </summary>
        Public Sub ParseFile(ByVal file As String)
            ParseStream(New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read))
        End Sub

        ''' <summary>
        ''' Keeps two cursors while reading: actor is the open Begin Actor block and poly the open
        ''' Begin Polygon block. Each trimmed line is tested against the branches in order, and only
        ''' the first match runs. Lines that match none, such as Begin PolyList or End Brush, are
        ''' ignored. Header lines like Begin Polygon contain '=' but are not read as properties,
        ''' because LineIsAProperty rejects a space before '='.
        ''' </summary>
        Public Sub ParseStream(ByVal stream As IO.Stream)
            Using sr As New IO.StreamReader(stream)
                Dim line, lineLower As String
                Dim actor As Actor = Nothing
                Dim poly As Polygon = Nothing
                Do Until sr.EndOfStream
                    line = sr.ReadLine.Trim
                    lineLower = line.ToLower

                    If line.StartsWith(";") Then
                        'Comment, ignore this line
                    ElseIf lineLower.StartsWith("begin actor") Then
                        ' A new Begin Actor replaces any actor still open without storing it.
                        ' "Begin Actor Class=Light Name=Light5" gives Class "Light", cut at the
                        ' next space, and Name "Light5", which is the rest of the line.
                        actor = New Actor
                        actor.AddProperty("Class", GetStringAfter(line, "class=", " "c))
                        actor.AddProperty("Name", GetStringAfter(line, "name="))
                    ElseIf LineIsAProperty(line) AndAlso actor IsNot Nothing Then
                        ' The name is the text before the first '=' and the value is everything
                        ' after it: "Location=(X=1)" gives Location and "(X=1)".
                        actor.AddProperty(line.Substring(0, line.IndexOf("="c)), GetStringAfter(line, "="))
                    ElseIf lineLower = "end actor" Then
                        ' With ThrowErrors False, the stray End Actor line is skipped and parsing
                        ' goes on.
                        If actor Is Nothing Then HandleError("Parse error: 'End Actor' used before 'Begin Actor'") : Continue Do

                        ' Actors are stored only at End Actor, so one still open at end of stream
                        ' is dropped.
                        ActorList.Add(actor)
                        actor = Nothing
                    ElseIf actor IsNot Nothing AndAlso lineLower.StartsWith("begin brush") Then
                        ' Replaces any earlier Model on the actor; the brush name runs to the end
                        ' of the line.
                        Dim brushName As String = GetStringAfter(line, "Name=")
                        actor.Model = New Model()
                        actor.Model.Name = brushName
                    ElseIf actor IsNot Nothing AndAlso actor.Model IsNot Nothing AndAlso lineLower.StartsWith("begin polygon") Then
                        ' Each attribute is read only when present and is cut at the next space;
                        ' the Flags text is converted to Long implicitly.
                        poly = New Polygon()
                        If lineLower.Contains("texture=") Then poly.Texture = GetStringAfter(line, "Texture=", " "c)
                        If lineLower.Contains("flags=") Then poly.Flags = GetStringAfter(line, "Flags=", " "c)
                        If lineLower.Contains("item=") Then poly.Item = GetStringAfter(line, "Item=", " "c)
                        If lineLower.Contains("link=") Then poly.Link = GetStringAfter(line, "Link=", " "c)
                    ElseIf poly IsNot Nothing AndAlso lineLower.StartsWith("origin") Then
                        poly.Origin = ExtractVertexFromLine(line)
                    ElseIf poly IsNot Nothing AndAlso lineLower.StartsWith("normal") Then
                        poly.Normal = ExtractVertexFromLine(line)
                    ElseIf poly IsNot Nothing AndAlso lineLower.StartsWith("textureu") Then
                        poly.TextureU = ExtractVertexFromLine(line)
                    ElseIf poly IsNot Nothing AndAlso lineLower.StartsWith("texturev") Then
                        poly.TextureV = ExtractVertexFromLine(line)
                    ElseIf poly IsNot Nothing AndAlso lineLower.StartsWith("pan") Then
                        ' "Pan U=16 V=-8" gives UPan 16, cut at the space, and VPan -8, which is
                        ' the rest of the line; a value outside the Short range throws.
                        poly.UPan = CShort(GetStringAfter(lineLower, "u=", " "c))
                        poly.VPan = CShort(GetStringAfter(lineLower, "v="))
                    ElseIf poly IsNot Nothing AndAlso lineLower.StartsWith("vertex") Then
                        poly.VertList.Add(ExtractVertexFromLine(line))
                    ElseIf poly IsNot Nothing And lineLower.StartsWith("end polygon") Then
                        actor.Model.PolyList.Add(poly)
                        poly = Nothing
                    End If
                Loop
            End Using
        End Sub

        ''' <summary>
        ''' Creates a new T3D and parses the file into it; errors throw because ThrowErrors starts
        ''' as True.
        ''' </summary>
        Public Shared Function FromFile(ByVal file As String) As T3D
            Dim f As New T3D
            f.ParseFile(file)
            Return f
        End Function

        ''' <summary>
        ''' Same as FromFile but reads the text through ParseString.
        ''' </summary>
        Public Shared Function FromString(ByVal str As String) As T3D
            Dim t As New T3D
            t.ParseString(str)
            Return t
        End Function

        ''' <summary>
        ''' A line counts as name=value only when it has an '=' and no space before the first one:
        ''' "DrawScale=2" passes, "Pan U=0 V=0" does not.
        ''' </summary>
        Public Function LineIsAProperty(ByVal line As String) As Boolean
            line = line.Trim
            Dim equalsPos As Integer = line.IndexOf("="c)
            If equalsPos = -1 Then Return False
            If line.Substring(0, equalsPos).Contains(" ") Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Drops the first word, splits the rest on commas and parses three invariant-culture
        ''' numbers: "Vertex +128.000000,-64.000000,+0.000000" gives (128,-64,0). A line with no
        ''' space or fewer than three parts throws.
        ''' </summary>
        Public Shared Function ExtractVertexFromLine(ByVal line As String) As Vector
            line = line.Trim
            line = line.Substring(line.IndexOf(" "c))
            line = line.Trim
            Dim sParts() As String = line.Split(New Char() {","c})
            For i As Int32 = 0 To sParts.GetUpperBound(0)
                sParts(i) = sParts(i).Trim
            Next
            Dim v As Vector
            v.X = CSng(StrToNum(sParts(0)))
            v.Y = CSng(StrToNum(sParts(1)))
            v.Z = CSng(StrToNum(sParts(2)))
            Return v
        End Function

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Parses at construction; the ThrowErrors initializer has already run, so errors throw.
        ''' </summary>
        Public Sub New(ByVal file As String)
            ParseFile(file)
        End Sub

        ''' <summary>
        ''' Compares each actor's Name ignoring case and returns the first match, or Nothing when
        ''' none matches.
        ''' </summary>
        Public Function FindActor(ByVal name As String) As Actor
            name = name.ToLower
            For Each a As Actor In Me.ActorList
                If a.Name.ToLower = name Then Return a
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Writes one block per actor between Begin Map and End Map, indenting each nested level by
        ''' four spaces. Actors sit at 0, the brush at 4, the PolyList at 8, polygons at 12 and
        ''' their fields at 16. Name and Class go on the Begin Actor line, and the remaining
        ''' properties follow the brush at indent 4.
        ''' </summary>
        Public Sub ToFile(ByVal file As String)
            Dim indent As Int32 = 0
            Dim sw As New IO.StreamWriter(file)
            sw.WriteLine("Begin Map")
            For Each actor As Actor In ActorList
                sw.WriteLine(Space(indent) + "Begin Actor Class=" + actor.Class + " Name=" + actor.Name)
                indent += 4
                If actor.Model IsNot Nothing Then
                    sw.WriteLine(Space(indent) + "Begin Brush Name=" + actor.Model.Name)
                    indent += 4
                    sw.WriteLine(Space(indent) + "Begin PolyList")
                    indent += 4
                    For Each poly As Polygon In actor.Model.PolyList
                        ' Flags is always written. Texture, Item and Link are written only when they
                        ' are non-empty.
                        sw.Write(Space(indent) + "Begin Polygon Flags=" + CStr(poly.Flags))
                        If poly.Texture <> "" Then sw.Write(" Texture=" + poly.Texture)
                        If poly.Item <> "" Then sw.Write(" Item=" + poly.Item)
                        If poly.Link <> "" Then sw.Write(" Link=" + poly.Link)
                        sw.WriteLine()
                        indent += 4
                        sw.WriteLine(Space(indent) + "Origin " + poly.Origin.ToT3DString)
                        sw.WriteLine(Space(indent) + "Normal " + poly.Normal.ToT3DString)
                        sw.WriteLine(Space(indent) + "TextureU " + poly.TextureU.ToT3DString)
                        sw.WriteLine(Space(indent) + "TextureV " + poly.TextureV.ToT3DString)
                        sw.WriteLine(Space(indent) + "Pan U=" + CStr(poly.UPan) + " V=" + CStr(poly.VPan))
                        For Each vert As Vector In poly.VertList
                            sw.WriteLine(Space(indent) + "Vertex " + vert.ToT3DString)
                        Next
                        indent -= 4
                        sw.WriteLine(Space(indent) + "End Polygon")
                    Next
                    indent -= 4
                    sw.WriteLine(Space(indent) + "End PolyList")
                    indent -= 4
                    sw.WriteLine(Space(indent) + "End Brush")
                End If
                For Each prop As [Property] In actor.Properties
                    ' Eq ignores case, so a stored "name" or "CLASS" is skipped here as well.
                    If Not Eq(prop.Name, "Name") And Not Eq(prop.Name, "Class") Then sw.WriteLine(Space(indent) + prop.Name + "=" + prop.Value)
                Next
                indent -= 4
                sw.WriteLine(Space(indent) + "End Actor")
            Next
            sw.WriteLine("End Map")
            sw.Close()
        End Sub
    End Class

End Module
