Imports System.IO
Imports System.Linq
Imports System.Reflection

''' <summary>The rules that the jobs rest on: node spacing, stroke history, undo bounds, sprites, settings and the log.</summary>
Public Class RuleTests

    Private Shared Function Stroke(ByVal start As Boolean, ByVal ParamArray xs() As Integer) As List(Of DrawMap.DrawP)
        ' Every point lies on y = 0, and only the first one carries StartFlg, and only when start
        ' is True.
        Return xs.Select(Function(x, i) New DrawMap.DrawP With {.Point = New Point(x, 0), .StartFlg = start AndAlso i = 0}).ToList()
    End Function

    <Fact>
    Public Sub NodesComePastEachIntervalAndANewStrokeStartsANewSegment()
        ' The interval is 10, so a node is taken at the first point 10 or more past the last node.
        Dim nmap As New NodeMap With {.Interval = 10}
        nmap.Bitmap = New Bitmap(64, 64)
        Dim pts As List(Of DrawMap.DrawP) = Stroke(False, Enumerable.Range(0, 11).Select(Function(i) i * 4).ToArray())
        pts.AddRange(Stroke(True, 100, 104, 108, 112))
        nmap.CreateNodes(pts)
        ' Points run 0, 4, …, 40, so nodes fall at 0, 12, 24 and 36, and 40 is only 4 past 36. The
        ' new stroke places a node at 100 at once, then at 112, since 104 and 108 are too close.
        Assert.Equal({0, 12, 24, 36, 100, 112}, nmap.NodeBox.Select(Function(n) n.X).ToArray())
        ' The nodes of one stroke are linked both ways. Across strokes the new stroke's first node
        ' has no Beforenode, yet the last node of the old stroke still points forward to it.
        Assert.Same(nmap.NodeBox(2), nmap.NodeBox(3).Beforenode)
        Assert.Null(nmap.NodeBox(4).Beforenode)
        Assert.Same(nmap.NodeBox(4), nmap.NodeBox(3).Nextnode)
        ' An empty path keeps the nodes there are.
        nmap.CreateNodes(New List(Of DrawMap.DrawP))
        Assert.Equal(6, nmap.NodeBox.Count)
    End Sub

    <Fact>
    Public Sub AStrokeAfterUndoKeepsTheKeptPointsAndDropsTheUndoneOnes()
        Dim dmap As New DrawMap()
        dmap.Setup(0, 0)
        dmap.Draw(New Point(10, 0))
        dmap.Draw(New Point(20, 0))
        dmap.Setup(20, 0)
        dmap.Draw(New Point(20, 50))
        ' An Index of 2 keeps points 0 to 2. The next Setup drops the undone second stroke and
        ' starts the new one at position 3 with StartFlg set.
        dmap.Index = 2
        dmap.Setup(50, 50)
        dmap.Draw(New Point(60, 50))
        Assert.Equal({New Point(0, 0), New Point(10, 0), New Point(20, 0), New Point(50, 50), New Point(60, 50)},
                     dmap.PointList.Select(Function(d) d.Point).ToArray())
        Assert.True(dmap.PointList(3).StartFlg)
    End Sub

    <Fact>
    Public Sub UndoAndRedoStopAtTheirEndsAndANewStepDropsTheRedoTail()
        Dim dmap As New DrawMap(), pict As New Sprite()
        UndoRedo.setDrawMap(dmap)
        UndoRedo.setNodeMap(New NodeMap())
        UndoRedo.setPicture(pict)
        ' UndoRedo keeps its history in shared state, so it is cleared before the steps are
        ' counted.
        UndoRedo.Dispose()
        Assert.False(UndoRedo.CanUndo)
        For i As Integer = 0 To 2
            pict.Location = New Point(i, i)
            UndoRedo.Add()
        Next
        Assert.True(UndoRedo.CanUndo)
        Assert.False(UndoRedo.CanRedo)
        ' Redo with nothing ahead changes nothing, and the picture stays at (2, 2).
        UndoRedo.Redo()
        Assert.Equal(New Point(2, 2), pict.Location)
        UndoRedo.Undo()
        UndoRedo.Undo()
        ' Of the three Undo calls, only two step back; the third meets the first snapshot and
        ' stays at (0, 0).
        UndoRedo.Undo()
        Assert.Equal(New Point(0, 0), pict.Location)
        Assert.False(UndoRedo.CanUndo)
        Assert.True(UndoRedo.CanRedo)
        UndoRedo.Redo()
        pict.Location = New Point(9, 9)
        ' A new step after the Redo to (1, 1) drops the redo tail that held (2, 2), so the
        ' following Undo returns to (1, 1).
        UndoRedo.Add()
        Assert.False(UndoRedo.CanRedo)
        UndoRedo.Undo()
        Assert.Equal(New Point(1, 1), pict.Location)
    End Sub

    <Fact>
    Public Sub AFixedSpriteTilesItsFileAndItsOriginStaysOnTheViewport()
        Dim file As String = Picture("bg.png", 100, 80)
        Dim box As New PictureBox With {.Width = 640, .Height = 480}
        Dim spr As New Sprite()
        spr.Viewport(box)
        spr.FxWidth = 320
        spr.FxHeight = 240
        spr.Fixed = True
        spr.Filename = file
        Assert.Equal(New Size(320, 240), spr.Bitmap.Size)
        ' The 100x80 tile repeats: 302 = 2 + 3 × 100 and 180 = 20 + 2 × 80.
        Assert.Equal(spr.Bitmap.GetPixel(2, 20).ToArgb, spr.Bitmap.GetPixel(302, 180).ToArgb)
        spr.X = 700
        spr.Y = -5
        ' ScreenSide keeps the point inside the 640x480 box: x 700 becomes 640 and y −5 becomes 0.
        spr.ScreenSide()
        Assert.Equal(New Point(640, 0), spr.Location)
    End Sub

    <Fact>
    Public Sub AFileThatFailsToLoadDropsThePictureAndTheOneBeforeItLoadsAgain()
        Dim good As String = Picture("ball.png", 40, 30)
        Dim bad As String = Path.Combine(Path.GetDirectoryName(good), "text.png")
        File.WriteAllText(bad, "text")
        Dim spr As New Sprite()
        spr.Viewport(New PictureBox())
        spr.Filename = good
        ' The reply is queued for the box that the failed load raises.
        Answer(DialogResult.OK)
        spr.Filename = bad
        Assert.Null(spr.Bitmap)
        spr.Filename = good
        ' After a failed load, the earlier file can still be loaded again.
        Assert.Equal(Color.Green.ToArgb, spr.Bitmap.GetPixel(20, 15).ToArgb)
    End Sub

    <Fact>
    Public Sub SettingsReadBackAndAValueOutOfRangeStaysAtItsDefault()
        Directory.CreateDirectory(DataDir)
        FHPsetting.Initialize()
        FHPsetting.ColorDrawline = Color.Purple
        FHPsetting.GaidWidth = 24
        FHPsetting.PictureName = "ball.png"
        ' The value is set through reflection on the backing field, because the property is not
        ' used for it here, so 99 reaches the saved file as it stands.
        GetType(FHPsetting).GetField("_PictureNumber", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, 99)
        FHPsetting.Save()
        FHPsetting.Initialize()
        FHPsetting.Load()
        Assert.Equal(Color.Purple.ToArgb, FHPsetting.ColorDrawline.ToArgb)
        Assert.Equal(24, FHPsetting.GaidWidth)
        Assert.Equal("ball.png", FHPsetting.PictureName)
        ' After the load, the 99 read back has become 1.
        Assert.Equal(1, FHPsetting.PictureNumber)
        ' Settings are shared, so the defaults are brought back for the tests that follow.
        FHPsetting.Initialize()
    End Sub

    <Fact>
    Public Sub AnUnreadableSettingsFileGivesTheDefaultsAndIsSavedOver()
        Directory.CreateDirectory(DataDir)
        File.WriteAllText(Path.Combine(DataDir, "FHPsetting.dat"), "garbage")
        FHPsetting.GaidUse = False
        FHPsetting.Load()
        ' The unreadable file gives the default True in place of the False set just before.
        Assert.True(FHPsetting.GaidUse)
        FHPsetting.GaidUse = False
        FHPsetting.Save()
        FHPsetting.Load()
        Assert.False(FHPsetting.GaidUse)
        ' A save that fails to serialize keeps the file saved before it.
        BinaryFileIO.Save(Pens.Red)
        FHPsetting.Load()
        Assert.False(FHPsetting.GaidUse)
        FHPsetting.Initialize()
    End Sub

    <Fact>
    Public Sub TheLogKeepsItsNewestLines()
        LogKit.FileName = "Rule.log"
        LogKit.LineSize = 3
        Try
            File.Delete(Path.Combine(DataDir, "Rule.log"))
            For i As Integer = 1 To 5
                LogKit.Write("line " & i)
            Next
            ' With LineSize 3 only the newest three of the five lines remain.
            Assert.Equal({"line 3", "line 4", "line 5"}, File.ReadAllText(Path.Combine(DataDir, "Rule.log")).Split({vbCrLf}, StringSplitOptions.None))
        Finally
            ' Finally restores the usual log name and size even if the assertion fails.
            LogKit.FileName = "App.log"
            LogKit.LineSize = 1000
        End Try
    End Sub
End Class
