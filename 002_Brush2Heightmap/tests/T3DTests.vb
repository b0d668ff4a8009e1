Imports System.Linq

Public Class T3DTests
    ''' <summary>
    ''' level.t3d is read from the directory the test assembly runs from.
    ''' </summary>
    Friend Shared ReadOnly LevelPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "level.t3d")

    ''' <summary>
    ''' The leading ";" line and the indented "; Tag=Skipped" are comments the parser must skip; the
    ''' vertex uses a "+" sign and a fraction.
    ''' </summary>
    Private Const DoorText As String =
        "; Begin Actor Class=Hidden Name=Commented" & vbCrLf &
        "Begin Actor Class=Mover Name=Door" & vbCrLf &
        "    Begin Brush Name=DoorModel" & vbCrLf &
        "        Begin Polygon Texture=Metal Flags=32 Item=OUTSIDE Link=3" & vbCrLf &
        "            Origin 1,2,3" & vbCrLf &
        "            Normal 0,0,-1" & vbCrLf &
        "            TextureU 1,0,0" & vbCrLf &
        "            TextureV 0,1,0" & vbCrLf &
        "            Pan U=4 V=-8" & vbCrLf &
        "            Vertex -128,+64,0.5" & vbCrLf &
        "        End Polygon" & vbCrLf &
        "    End Brush" & vbCrLf &
        "    ; Tag=Skipped" & vbCrLf &
        "    Location=(X=1,Y=2)" & vbCrLf &
        "End Actor" & vbCrLf

    ''' <summary>
    ''' Everything ToFile writes about a level, one line per actor and polygon.
    ''' </summary>
    Private Shared Function Describe(ByVal t As T3D) As String()
        Dim lines As New List(Of String)
        For Each a In t.ActorList
            lines.Add(String.Join(" ", a.Properties.Select(Function(p) p.Name & "=" & p.Value)))
            ' LevelInfo0 has no brush, so only its property line is listed.
            If a.Model Is Nothing Then Continue For
            lines.Add(a.Model.Name)
            For Each p In a.Model.PolyList
                ' Link is left out of this line.
                lines.Add(String.Join(" ", {p.Texture, p.Flags, p.Item, p.Origin.ToT3DString(), p.Normal.ToT3DString(), p.TextureU.ToT3DString(), p.TextureV.ToT3DString(), p.UPan, p.VPan}.Concat(p.VertList.Select(Function(v) v.ToT3DString()))))
            Next
        Next
        Return lines.ToArray()
    End Function

    <Fact>
    Public Sub ModuleCallsAnswerFromTheParsedActors()
        Dim level = T3D.FromFile(LevelPath)
        ' The lower-case name still finds LevelInfo0, so actor lookup ignores case.
        Dim info = level.FindActor("levelinfo0")

        Assert.Equal("LevelInfo", info.Class)
        Assert.Null(level.FindActor("Missing"))
        Assert.Equal("12.5", info.GetProperty("timeseconds"))
        ' A missing property gives an empty string, while a missing actor gives Nothing.
        Assert.Equal("", info.GetProperty("Missing"))
        Assert.True(info.PropertyExists("TIMESECONDS"))
        Assert.False(info.PropertyExists("Missing"))
        Assert.Equal({"LevelStart", "OpenDoor"}, info.Events())
    End Sub

    <Fact>
    Public Sub ParsingReadsPropertiesAndPolygonLinesAndSkipsComments()
        ' Single also shows that the commented Begin Actor line produced no actor.
        Dim door = T3D.FromString(DoorText).ActorList.Single()

        ' Class and Name from the Begin Actor line come first, in order, before Location; the
        ' commented Tag line adds nothing.
        Assert.Equal({"Class=Mover", "Name=Door", "Location=(X=1,Y=2)"}, door.Properties.Select(Function(p) p.Name & "=" & p.Value))
        Assert.Equal("DoorModel", door.Model.Name)
        Dim poly = door.Model.PolyList.Single()
        Assert.Equal({"Metal", "32", "OUTSIDE", "3"}, {poly.Texture, CStr(poly.Flags), poly.Item, poly.Link})
        Assert.Equal({New Vector(1, 2, 3), New Vector(0, 0, -1), New Vector(1, 0, 0), New Vector(0, 1, 0)}, {poly.Origin, poly.Normal, poly.TextureU, poly.TextureV})
        ' The pans are Short values, so the literals carry the S suffix.
        Assert.Equal({4S, -8S}, {poly.UPan, poly.VPan})
        Assert.Equal({New Vector(-128, 64, 0.5)}, poly.VertList)
        ' Empty text gives an empty actor list, not an error.
        Assert.Empty(T3D.FromString("").ActorList)
    End Sub

    <Fact>
    Public Sub EndActorBeforeBeginActorThrowsOnlyWithThrowErrors()
        Dim text = "End Actor" & vbCrLf & DoorText
        ' A stray End Actor throws by default.
        Assert.Throws(Of Exception)(Sub() T3D.FromString(text))

        ' With ThrowErrors off, the stray line is passed over and the Door after it is still read.
        Dim lenient As New T3D With {.ThrowErrors = False}
        lenient.ParseString(text)
        Assert.Equal("Door", lenient.ActorList.Single().Name)
    End Sub

    <Fact>
    Public Sub ToFileWritesWhatParsingReadsBack()
        Dim level = T3D.FromFile(LevelPath)
        ' Parsing DoorText into the loaded level puts the door's flags, item and pans into what
        ' ToFile must write back.
        level.ParseString(DoorText)
        ' GetTempFileName creates the file; Finally deletes it even when an assertion fails.
        Dim copy = Path.GetTempFileName()
        Try
            level.ToFile(copy)
            Assert.Equal(Describe(level), Describe(T3D.FromFile(copy)))
        Finally
            File.Delete(copy)
        End Try
    End Sub

    <Fact>
    Public Sub VectorMaths()
        Assert.Equal(New Vector(0, 0, 1), Cross(New Vector(1, 0, 0), New Vector(0, 1, 0)))
        ' 1*4 + 2*5 + 3*6 = 32.
        Assert.Equal(32.0, Dot(New Vector(1, 2, 3), New Vector(4, 5, 6)))
        ' Sqrt(9 + 16) = 5.
        Assert.Equal(5.0F, VSize(New Vector(3, 4, 0)))
        Assert.Equal(New Vector(0, 0, 1), Normal(New Vector(0, 0, 2)))
        ' C returns the vector with Y and Z swapped.
        Assert.Equal(New Vector(1, 3, 2), New Vector(1, 2, 3).C())
    End Sub

    <Fact>
    Public Sub RotateTurnsAQuarterTurnPerAngleWithoutChangingTheVector()
        Dim x As New Vector(1, 0, 0)
        ' Rotation goes through floating-point trigonometry, so results are compared by distance
        ' under 0.00001, and the failure message shows the actual vector.
        Dim near = Sub(expected As Vector, actual As Vector) Assert.True(VSize(expected - actual) < 0.00001, actual.ToT3DString())

        ' 16384 is a quarter turn; the second component turns X toward Y.
        near(New Vector(0, 1, 0), x.Rotate(New Rotator(0, 16384, 0)))
        near(New Vector(0, 0, 1), x.Rotate(New Rotator(16384, 0, 0)))
        ' The third component rolls Y down to -Z.
        near(New Vector(0, 0, -1), New Vector(0, 1, 0).Rotate(New Rotator(0, 0, 16384)))
        ' The roll comes first: (0,1,0) rolls to (0,0,-1), which the X-Z turn takes to (1,0,0).
        near(New Vector(1, 0, 0), New Vector(0, 1, 0).Rotate(New Rotator(16384, 0, 16384)))
        ' Rotate returns a new vector and leaves x as it was.
        Assert.Equal(New Vector(1, 0, 0), x)
    End Sub
End Class
