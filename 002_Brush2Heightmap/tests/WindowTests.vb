Imports System.Linq

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Uses the two windows as a user would, on level.t3d: a LevelInfo0 without a brush, a Floor brush
''' and a Ramp whose two lower faces (Rock, then Grass) climb from Z 0 to 128 across 256 by 256
''' units, under a flat Sky top at Z 192.
''' </summary>
Public Class WindowTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private WithEvents answerer As New Timer With {.Interval = 50}
    Private answerPath As String

    Public Sub New()
        ' The dialogs open in dir, or after a save in maps, and neither holds an image while one
        ' shows: Mono's file dialog can deadlock when it closes while it is still drawing
        ' thumbnails of the images in the folder it shows.
        Directory.CreateDirectory(Path.Combine(dir, "maps"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answerer.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Dispose()
        Next
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Answers the next file dialog as a user would: types the path into its File name box and
    ''' presses its Open or Save button.
    ''' </summary>
    Private Sub Answer(ByVal fileName As String)
        answerPath = fileName
        answerer.Start()
    End Sub

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs) Handles answerer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
            Dim nameBox = Descendants(dialog).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            Dim accept = Descendants(dialog).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
            If nameBox Is Nothing OrElse accept Is Nothing Then Continue For
            answerer.Stop()
            nameBox.Text = answerPath
            accept.PerformClick()
            Return
        Next
    End Sub

    Private Shared Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    Private Function OpenLevel() As Form1
        Dim main As New Form1()
        main.OpenFileDialog1.InitialDirectory = dir
        main.Show()
        Answer(T3DTests.LevelPath)
        main.OpenFileToolStripMenuItem.PerformClick()
        Return main
    End Function

    Private Function RenderRamp() As BrushToHeightmap
        Dim window As New BrushToHeightmap()
        window.SaveBmpDlg.InitialDirectory = dir
        window.ShowForBrush(T3D.FromFile(T3DTests.LevelPath).FindActor("Ramp"))
        window.btnRender.PerformClick()
        Return window
    End Function

    Private Shared Function Pixels(ByVal img As Image) As Integer()
        Dim bmp As New Bitmap(img)
        Return (From y In Enumerable.Range(0, bmp.Height) From x In Enumerable.Range(0, bmp.Width) Select bmp.GetPixel(x, y).ToArgb()).ToArray()
    End Function

    ''' <summary>
    ''' The pixels of a 4 pixel wide map whose rows, top down, have the given colours.
    ''' </summary>
    Private Shared Function Rows(ByVal ParamArray colors() As Color) As Integer()
        Return (From c In colors From x In Enumerable.Range(0, 4) Select c.ToArgb()).ToArray()
    End Function

    Private Shared Function Grey(ByVal v As Integer) As Color
        Return Color.FromArgb(v, v, v)
    End Function

    <Fact>
    Public Sub OpenFileListsTheBrushesSorted()
        Assert.Equal({"Floor", "Ramp"}, OpenLevel().lbBrushes.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub OpenClipboardListsTheBrushesOfTheCopiedText()
        Clipboard.SetText(File.ReadAllText(T3DTests.LevelPath).Replace("Name=Floor", "Name=Base"))
        Dim main As New Form1()
        main.Show()
        main.OpenClipboardToolStripMenuItem.PerformClick()
        Assert.Equal({"Base", "Ramp"}, main.lbBrushes.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub CreateHeightmapOpensTheWindowForTheSelectedBrushOnly()
        Dim main = OpenLevel()
        main.btnCreateHeightmap.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of BrushToHeightmap)())

        main.lbBrushes.SelectedItem = "Ramp"
        main.btnCreateHeightmap.PerformClick()
        Assert.Equal("Ramp", Application.OpenForms.OfType(Of BrushToHeightmap)().Single().tbBrush.Text)
    End Sub

    <Fact>
    Public Sub RenderDrawsTheLowerSurfacesIntoAllThreeMaps()
        Dim window = RenderRamp()
        ' 64 units a pixel: rows at Z 0, 32, 64 and 96 of the Ramp's 0 to 192 range.
        Assert.Equal(Rows(Grey(0), Grey(42), Grey(85), Grey(128)), Pixels(window.pbHeightMap.Image))
        Assert.Equal(Rows(Color.White, Color.White, Color.White, Color.White), Pixels(window.pbVisMap.Image))
        Dim rock = Color.FromArgb(0, 0, 128), grass = Color.FromArgb(0, 128, 0)
        Assert.Equal(Rows(rock, rock, grass, grass), Pixels(window.pbTexMap.Image))

        ' The flat Floor has an empty height range, which gives the bottom of the range.
        window.ShowForBrush(T3D.FromFile(T3DTests.LevelPath).FindActor("Floor"))
        window.btnRender.PerformClick()
        Assert.Equal(Enumerable.Repeat(Color.Black.ToArgb(), 4), Pixels(window.pbHeightMap.Image))
        Assert.Equal(Enumerable.Repeat(Color.White.ToArgb(), 4), Pixels(window.pbVisMap.Image))
    End Sub

    <Fact>
    Public Sub RenderUpperSurfacesWithinTheTransformRange()
        Dim window As New BrushToHeightmap()
        window.ShowForBrush(T3D.FromFile(T3DTests.LevelPath).FindActor("Ramp"))
        window.rbUpperSurfs.Checked = True
        window.rbRangeTransform.Checked = True
        window.nuRangeMin.Value = -192
        window.nuRangeMax.Value = 192
        window.btnRender.PerformClick()

        Assert.Equal(Rows(Grey(255), Grey(255), Grey(255), Grey(255)), Pixels(window.pbHeightMap.Image))
        Dim sky = Color.FromArgb(0, 128, 128)
        Assert.Equal(Rows(sky, sky, sky, sky), Pixels(window.pbTexMap.Image))
    End Sub

    <Fact>
    Public Sub SaveWritesEachTabsMapAsPng()
        ' Before a render there is no map to save.
        Dim blank As New BrushToHeightmap()
        blank.SaveBmpDlg.InitialDirectory = dir
        blank.Show()
        Dim early = Path.Combine(dir, "maps", "early.png")
        Answer(early)
        blank.btnSaveHeightmap.PerformClick()
        Assert.False(File.Exists(early))

        Dim window = RenderRamp()
        Dim saved = Function(page As TabPage, save As Button) As Integer()
                        window.TabControl1.SelectedTab = page
                        Dim png = Path.Combine(dir, "maps", page.Name & ".png")
                        Answer(png)
                        save.PerformClick()
                        Dim written As Integer()
                        Using img = Image.FromFile(png)
                            Assert.Equal(Imaging.ImageFormat.Png.Guid, img.RawFormat.Guid)
                            written = Pixels(img)
                        End Using
                        File.Delete(png)
                        Return written
                    End Function

        Assert.Equal(Pixels(window.pbHeightMap.Image), saved(window.TabPage1, window.btnSaveHeightmap))
        Assert.Equal(Pixels(window.pbVisMap.Image), saved(window.TabPage2, window.btnSaveVismap))
        Assert.Equal(Pixels(window.pbTexMap.Image), saved(window.TabPage3, window.btnSaveTexMap))
    End Sub
End Class
