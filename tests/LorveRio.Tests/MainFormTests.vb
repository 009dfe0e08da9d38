Imports System.IO
Imports System.Linq

''' <summary>
''' The jobs of the main window, each through the handler that its menu, toolbar, mouse, keys or
''' drop run. The placeholder picture starts with its centre at (24, 24); the background is the
''' 320x240 area from (160, 120).
''' </summary>
Public Class MainFormTests

    Private Shared Function P(ByVal x As Integer, ByVal y As Integer) As Point
        Return New Point(x, y)
    End Function

    ''' <summary>
    ''' Strips each recorded DrawP down to its point, so whole paths can be compared with
    ''' Assert.Equal.
    ''' </summary>
    Private Shared Function Points(ByVal dmap As DrawMap) As Point()
        Return dmap.PointList.Select(Function(d) d.Point).ToArray()
    End Function

    <Fact>
    Public Sub StartShowsBackgroundGridAndPlaceholder()
        Using main As MainForm = OpenMain()
            Dim img As Bitmap = Painted(main)
            ' (170, 130) lies inside the background, which starts at (160, 120). (100, 402) lies
            ' outside it. (176, 130) shows the grid colour, 6 pixels right of the LightBlue
            ' sample.
            Assert.Equal(Color.LightBlue.ToArgb, img.GetPixel(170, 130).ToArgb)
            Assert.Equal(Color.WhiteSmoke.ToArgb, img.GetPixel(100, 402).ToArgb)
            Assert.Equal(Color.YellowGreen.ToArgb, img.GetPixel(176, 130).ToArgb)
            Assert.Equal(Color.Red.ToArgb, img.GetPixel(24, 24).ToArgb)
            Assert.Equal(Color.Red.ToArgb, img.GetPixel(0, 30).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub OpenPictureKeysItsCornerColourAndCentresItsOrigin()
        Dim file As String = Picture("ball.png", 40, 30)
        Using main As MainForm = OpenMain()
            Choose(Field(Of OpenFileDialog)(main, "_OpenD1"), file)
            Run(main, "OpenFilePic")
            Dim pict As Sprite = Field(Of Sprite)(main, "Pict")
            Assert.Equal(file, pict.Filename)
            ' The picture is 40x30, so its origin is its centre at (20, 15).
            Assert.Equal(P(20, 15), P(pict.OX, pict.OY))
            ' The white corner colour has been keyed out, so pixel (1, 1) has alpha 0 while the
            ' green square inside stays opaque.
            Assert.Equal(0, pict.Bitmap.GetPixel(1, 1).A)
            Assert.Equal(Color.Green.ToArgb, pict.Bitmap.GetPixel(20, 15).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub OpenBackgroundTilesItIntoTheCentredScreen()
        Dim file As String = Picture("bg.png", 100, 80)
        Using main As MainForm = OpenMain()
            Choose(Field(Of OpenFileDialog)(main, "_OpenD1"), file)
            Run(main, "OpenFilePano")
            Dim pano As Sprite = Field(Of Sprite)(main, "Pano")
            ' A 100x80 file fills the whole 320x240 background by tiling.
            Assert.Equal(New Size(320, 240), pano.Bitmap.Size)
            Assert.Equal(P(160, 120), P(pano.Left, pano.Top))
            ' The tile repeats every 100 across and 80 down. (2, 20) matches (102, 180), which is
            ' 1 tile right and 2 down, and (20, 20) matches (220, 180), which is 2 right and 2
            ' down.
            Assert.Equal(pano.Bitmap.GetPixel(2, 20).ToArgb, pano.Bitmap.GetPixel(102, 180).ToArgb)
            Assert.Equal(pano.Bitmap.GetPixel(20, 20).ToArgb, pano.Bitmap.GetPixel(220, 180).ToArgb)
            ' The two samples differ, white border against green square, so the matches above
            ' cannot hold just because the whole image is one colour.
            Assert.NotEqual(pano.Bitmap.GetPixel(2, 20).ToArgb, pano.Bitmap.GetPixel(20, 20).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub DropReplacesBackgroundOrPictureByWhereItLands()
        Dim bg As String = Picture("bg.bmp", 100, 80)
        Dim ball As String = Picture("ball.png", 40, 30)
        Using main As MainForm = OpenMain()
            ' (300, 200) falls inside the background area from (160, 120) to (480, 360), so that
            ' drop replaces the background. (50, 400) falls outside it, so the drop there replaces
            ' the picture.
            MouseTo(main, P(300, 200))
            Drop(main, bg)
            MouseTo(main, P(50, 400))
            Drop(main, ball)
            Drop(main, Path.ChangeExtension(bg, ".gif"))
            ' The .gif path was never written, and after its drop both sprites still name the
            ' files dropped before it.
            Assert.Equal(bg, Field(Of Sprite)(main, "Pano").Filename)
            Assert.Equal(ball, Field(Of Sprite)(main, "Pict").Filename)
            ' A background that fails to load is dropped, and the redraw after settings OK goes on.
            Dim bad As String = Path.Combine(Path.GetDirectoryName(bg), "text.png")
            File.WriteAllText(bad, "text")
            Painted(main)
            MouseTo(main, P(300, 200))
            ' The reply is queued for the box that the failed load raises.
            Answer(DialogResult.OK)
            Drop(main, bad)
            WhenModal(Sub(f) Field(Of Button)(f, "_btnOK").PerformClick())
            Run(main, "ShowSetting")
            ' After settings OK the canvas is drawn again, and the picture's green still shows.
            Assert.Equal(Color.Green.ToArgb, Painted(main).GetPixel(20, 15).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub DragAndArrowKeysMoveThePictureAndTheStatusBarFollows()
        Using main As MainForm = OpenMain()
            Dim pict As Sprite = Field(Of Sprite)(main, "Pict")
            Drag(main, P(24, 24), P(100, 80), P(200, 150))
            ' Dragging from the picture's centre at (24, 24) carries it to where the button is
            ' released.
            Assert.Equal(P(200, 150), pict.Location)
            Run(main, "MainForm_KeyDown", main, New KeyEventArgs(Keys.Right))
            Run(main, "MainForm_KeyDown", main, New KeyEventArgs(Keys.Up))
            Painted(main)
            ' Right moves it one pixel along x and Up one pixel back along y, from (200, 150) to
            ' (201, 149).
            Assert.Equal(P(201, 149), pict.Location)
            ' The status bar gives the position relative to the background corner: (201 − 160, 149
            ' − 120) = (41, 29).
            Assert.Equal("{X=41,Y=29}", Field(Of ToolStripStatusLabel)(main, "_Status2").Text)
            Assert.Equal("(Empty...)", Field(Of ToolStripStatusLabel)(main, "_Status1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub PenRecordsAndDrawsThePicturesPath()
        Using main As MainForm = OpenMain()
            Run(main, "usePen")
            Drag(main, P(24, 24), P(60, 24), P(100, 24), P(100, 200))
            ' Four moves give four points; the pressed point is not recorded twice.
            Assert.Equal({P(24, 24), P(60, 24), P(100, 24), P(100, 200)}, Points(Field(Of DrawMap)(main, "Dmap")))
            Assert.Equal(Color.Yellow.ToArgb, Painted(main).GetPixel(80, 24).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub LineToolRecordsOneStraightSegmentOnRelease()
        Using main As MainForm = OpenMain()
            Run(main, "useLine")
            Drag(main, P(24, 24), P(60, 100), P(100, 24))
            ' A right click on the picture once a key has moved it commits no line.
            Run(main, "MainForm_KeyDown", main, New KeyEventArgs(Keys.Down))
            MouseTo(main, P(100, 25))
            Run(main, "PictureBox1_MouseDown", Box(main), New MouseEventArgs(MouseButtons.Right, 1, 100, 25, 0))
            Run(main, "PictureBox1_MouseUp", Box(main), New MouseEventArgs(MouseButtons.Right, 1, 100, 25, 0))
            ' Only the press and release points of the line tool are kept; the bend at (60, 100)
            ' and the right click add nothing.
            Assert.Equal({P(24, 24), P(100, 24)}, Points(Field(Of DrawMap)(main, "Dmap")))
            Dim img As Bitmap = Painted(main)
            Assert.Equal(Color.Yellow.ToArgb, img.GetPixel(70, 24).ToArgb)
            ' (60, 90) lies near the dropped bend and is not painted, so no stroke passed through
            ' it.
            Assert.NotEqual(Color.Yellow.ToArgb, img.GetPixel(60, 90).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub UndoAndRedoStepThroughStrokesAndPicturePositions()
        Using main As MainForm = OpenMain()
            Dim dmap As DrawMap = Field(Of DrawMap)(main, "Dmap")
            Dim pict As Sprite = Field(Of Sprite)(main, "Pict")
            Run(main, "usePen")
            Drag(main, P(24, 24), P(60, 24), P(100, 24))
            Drag(main, P(100, 24), P(100, 80), P(100, 140))
            ' Undo takes back the whole second stroke and returns the picture to where that stroke
            ' began.
            Run(main, "Undo")
            Assert.Equal({P(24, 24), P(60, 24), P(100, 24)}, Points(dmap))
            Assert.Equal(P(100, 24), pict.Location)
            Assert.NotEqual(Color.Yellow.ToArgb, Painted(main).GetPixel(100, 100).ToArgb)
            Run(main, "Redo")
            ' Redo brings back both strokes of three points each.
            Assert.Equal(6, dmap.PointList.Count)
            Assert.Equal(P(100, 140), pict.Location)
            Assert.Equal(Color.Yellow.ToArgb, Painted(main).GetPixel(100, 100).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub NodesAreMadeAtTheIntervalAndRebuiltOnlyWhenConfirmed()
        Using main As MainForm = OpenMain()
            Dim nmap As NodeMap = Field(Of NodeMap)(main, "Nmap")
            Run(main, "usePen")
            Drag(main, Enumerable.Range(0, 21).Select(Function(i) P(24 + i * 10, 24)).ToArray())
            Run(main, "MakeNode")
            ' The 21 points run from x = 24 to 224 in steps of 10, and a node is taken every 40,
            ' which gives 6 nodes.
            Assert.Equal({24, 64, 104, 144, 184, 224}, nmap.NodeBox.Select(Function(n) n.X).ToArray())
            nmap.NodeBox(0).X = 0
            ' The nodes already exist, so MakeNode asks first. No keeps the hand edit and Yes
            ' rebuilds from the path.
            Answer(DialogResult.No)
            Run(main, "MakeNode")
            Assert.Equal(0, nmap.NodeBox(0).X)
            Answer(DialogResult.Yes)
            Run(main, "MakeNode")
            Assert.Equal(24, nmap.NodeBox(0).X)
        End Using
    End Sub

    <Fact>
    Public Sub DraggingANodeMovesIt()
        Using main As MainForm = OpenMain()
            Dim nmap As NodeMap = Field(Of NodeMap)(main, "Nmap")
            Run(main, "usePen")
            Drag(main, P(24, 24), P(64, 24), P(104, 24), P(224, 24))
            Run(main, "MakeNode")
            Run(main, "usePoint")
            ' The grab at (66, 26) is 2 off node 1 at (64, 24), and the node moves by the drag's
            ' (0, 64) to (64, 88), so the offset of the grab is kept.
            Drag(main, P(66, 26), P(66, 90))
            Assert.Equal(P(64, 88), nmap.NodeBox(1).Location)
            Assert.Equal(P(24, 24), nmap.NodeBox(0).Location)
        End Using
    End Sub

    <Fact>
    Public Sub EventCommandsOfThePathReachTheClipboard()
        Dim clip As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("CLIPBOARD_FILE", clip)
        Using main As MainForm = OpenMain()
            Run(main, "usePen")
            Drag(main, P(24, 24), P(200, 150), P(260, 150))
            Answer(DialogResult.OK)
            Run(main, "MakeEvent")
            Assert.Equal(3, Field(Of NodeMap)(main, "Nmap").NodeBox.Count)
        End Using
        Dim bytes() As Byte = File.ReadAllBytes(clip)
        ' The first four bytes hold, as a little-endian Int32, the length of everything after
        ' them.
        Assert.Equal(bytes.Length - 4, BitConverter.ToInt32(bytes, 0))
        ' The first command carries the same three-byte head that EventComandTests expects right
        ' after the length.
        Assert.Equal({&HD6, &H66, 0}, bytes.Skip(4).Take(3).Select(Function(b) CInt(b)).ToArray())
    End Sub

    <Fact>
    Public Sub DeleteAllAsksThenClearsStrokesNodesAndHistoryAndDrawingGoesOn()
        Using main As MainForm = OpenMain()
            Dim dmap As DrawMap = Field(Of DrawMap)(main, "Dmap")
            Dim nmap As NodeMap = Field(Of NodeMap)(main, "Nmap")
            Run(main, "usePen")
            Drag(main, P(24, 24), P(100, 24), P(200, 24))
            Run(main, "MakeNode")
            Answer(DialogResult.No)
            ' No keeps everything, and the path still has its three points.
            Run(main, "AllDelete")
            Assert.Equal(3, dmap.PointList.Count)
            Answer(DialogResult.Yes)
            Run(main, "AllDelete")
            Assert.Empty(dmap.PointList)
            Assert.Empty(nmap.NodeBox)
            ' Yes also clears the undo history.
            Assert.False(UndoRedo.CanUndo)
            Assert.NotEqual(Color.Yellow.ToArgb, Painted(main).GetPixel(60, 24).ToArgb)
            ' After the clear, a new stroke is still recorded and painted.
            Run(main, "usePen")
            Drag(main, P(200, 24), P(200, 100))
            Assert.Equal(Color.Yellow.ToArgb, Painted(main).GetPixel(200, 60).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub ExitSavesSettingsAndTheNextStartReadsThemAndBothAreLogged()
        ' Not in a Using, because mmClose_Click closes the window itself.
        Dim main As MainForm = OpenMain()
        FHPsetting.NodeInterval = 45
        Run(main, "mmClose_Click", main, EventArgs.Empty)
        ' Initialize brings back the defaults, so 45 can only come from the file saved on exit.
        FHPsetting.Initialize()
        Using again As MainForm = OpenMain(keepSettings:=True)
            Assert.Equal(45, FHPsetting.NodeInterval)
            Assert.Equal(45, Field(Of NodeMap)(again, "Nmap").Interval)
        End Using
        ' The log ends without a trailing CrLf, so its last two entries are the close of the first
        ' window and the load of the second.
        Dim log() As String = File.ReadAllText(Path.Combine(DataDir, "App.log")).Split({vbCrLf}, StringSplitOptions.None)
        Assert.EndsWith("MainForm, MainForm_FormClosed, 終了", log(log.Length - 2))
        Assert.EndsWith("MainForm, MainForm_Load, 開始", log(log.Length - 1))
    End Sub
End Class
