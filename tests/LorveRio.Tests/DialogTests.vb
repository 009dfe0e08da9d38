Imports System.IO
Imports System.Linq

''' <summary>The dialogs that the main window opens, each through its menu handler.</summary>
Public Class DialogTests

    ''' <summary>Types the text into the cell as a user does, and leaves the cell.</summary>
    Private Shared Sub Type(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As String, ByVal text As String)
        ' Selecting the cell, opening its editor with the text selected and committing with
        ' EndEdit sends the typed value through the grid's binding into the node's own property,
        ' since NodeSetForm binds the rows straight to NodeBox.
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    <Fact>
    Public Sub NodeScreenOpensOnTheClickedNodeAndItsEditsReachTheEventCommands()
        ' CLIPBOARD_FILE sends the copied commands to a temporary file, so they can be read back
        ' after the window is closed.
        Dim clip As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("CLIPBOARD_FILE", clip)
        Using main As MainForm = OpenMain()
            Dim nmap As NodeMap = Field(Of NodeMap)(main, "Nmap")
            Run(main, "usePen")
            Drag(main, New Point(24, 24), New Point(200, 150), New Point(280, 150))
            Run(main, "MakeNode")
            Dim rows As Integer, current As Integer
            ' The handler is queued before the double click because the node screen is modal, and
            ' Run does not return until it closes; the timer ticks inside the dialog's message
            ' loop.
            WhenModal(Sub(f)
                          ' A WithEvents control is held in an underscore-prefixed backing field,
                          ' so reflection reads _DataGridView1.
                          Dim grid As DataGridView = Field(Of DataGridView)(f, "_DataGridView1")
                          rows = grid.Rows.Count
                          current = grid.CurrentCell.RowIndex
                          Type(grid, 1, "colY", "180")
                          Type(grid, 1, "colZoom", "50")
                          Type(grid, 2, "colEffect", "7")
                          f.Close()
                      End Sub)
            ' (200, 150) is the second point of the path, where node 1 stands, so the double click
            ' catches it and NodeSetForm_Shown makes row 1 current.
            MouseTo(main, New Point(200, 150))
            Run(main, "PictureBox1_DoubleClick", Box(main), EventArgs.Empty)
            Assert.Equal(3, rows)
            Assert.Equal(1, current)
            Assert.Equal(New Point(200, 180), nmap.NodeBox(1).Location)
            ' The 7 typed into row 2's effect cell does not reach the node: its effect is still 0.
            Assert.Equal(0, nmap.NodeBox(2).Effect)
            ' Closing the screen redraws the nodes as they now stand, so blue shows at (200, 168),
            ' below node 1's old place and above its new one.
            Assert.Equal(Color.Blue.ToArgb, Painted(main).GetPixel(200, 168).ToArgb)
            ' The reply is queued first because a modal box would block the MakeEvent call until
            ' it is answered.
            Answer(DialogResult.OK)
            Run(main, "MakeEvent")
        End Using
        ' Node 2 relative to the background: (40, 60), zoom 50.
        Dim bytes() As Byte = File.ReadAllBytes(clip)
        Dim move() As Byte = {&HD6, &H70, 0, 0, &H10, 1, 0, 40, 60, 0, 50}
        ' Every start offset in the clipboard bytes is tried, so the run is found wherever it lies
        ' among the other commands.
        Assert.Contains(Enumerable.Range(0, bytes.Length - move.Length), Function(i) bytes.Skip(i).Take(move.Length).SequenceEqual(move))
    End Sub

    <Fact>
    Public Sub SettingsOkAppliesToTheCanvasAndCancelKeepsThem()
        Using main As MainForm = OpenMain()
            Dim before As Integer, after As Integer
            WhenModal(Sub(f)
                          ' Counts read before and after the spinner changes show that the dialog
                          ' rebuilds its own nodes at once, and that a spacing of 60 leaves at
                          ' least one node but fewer than before.
                          before = Field(Of NodeMap)(f, "Nmap").NodeBox.Count
                          Field(Of NumericUpDown)(f, "_numNode").Value = 60
                          after = Field(Of NodeMap)(f, "Nmap").NodeBox.Count
                          Field(Of Button)(f, "_btnC3").BackColor = Color.Purple
                          Field(Of Button)(f, "_btnOK").PerformClick()
                      End Sub)
            Run(main, "ShowSetting")
            Assert.InRange(after, 1, before - 1)
            ' OK stores the interval in the settings and in the main window's NodeMap, and the
            ' colour on _btnC3 becomes the drawing pen.
            Assert.Equal(60, FHPsetting.NodeInterval)
            Assert.Equal(60, Field(Of NodeMap)(main, "Nmap").Interval)
            Assert.Equal(Color.Purple.ToArgb, Field(Of DrawMap)(main, "Dmap").Pen.Color.ToArgb)

            WhenModal(Sub(f)
                          Field(Of NumericUpDown)(f, "_numNode").Value = 90
                          Field(Of Button)(f, "_btnC2").BackColor = Color.Black
                          Field(Of Button)(f, "_btnCancel").PerformClick()
                      End Sub)
            Run(main, "ShowSetting")
            Assert.Equal(60, FHPsetting.NodeInterval)
            ' The pixel at (100, 402) keeps the WhiteSmoke of the start screen, so the black
            ' chosen on _btnC2 is not applied after Cancel.
            Assert.Equal(Color.WhiteSmoke.ToArgb, Painted(main).GetPixel(100, 402).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub HelpFileStandsBesideTheProgramAndItsAbsenceIsReported()
        Dim chm As String = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "FreeHandPicture.chm")
        Assert.True(File.Exists(chm))
        ' Moving the file aside makes it absent for this run only.
        File.Move(chm, chm & ".away")
        Try
            Using main As MainForm = OpenMain()
                Dim shown As Boolean
                ' Any modal form that appears counts as the report, and setting DialogResult
                ' closes it.
                WhenModal(Sub(f)
                              shown = True
                              f.DialogResult = DialogResult.OK
                          End Sub)
                Run(main, "mmHelpfile_Click", main, EventArgs.Empty)
                Assert.True(shown)
            End Using
        Finally
            ' Finally puts the file back even when an assertion fails, so later runs still find
            ' it.
            File.Move(chm & ".away", chm)
        End Try
    End Sub

    <Fact>
    Public Sub VersionDialogShowsTitleAndVersion()
        Using main As MainForm = OpenMain()
            Dim title As String = Nothing, version As String = Nothing
            WhenModal(Sub(f)
                          title = Field(Of Label)(f, "_lblTitle").Text
                          version = Field(Of Label)(f, "_lblVersion").Text
                          Field(Of Button)(f, "_btnOK").PerformClick()
                      End Sub)
            Run(main, "mmVer_Click", main, EventArgs.Empty)
            Assert.Equal("FreeHandPicture", title)
            ' The label carries the version after the prefix that AboutBox_Load adds, so Contains
            ' is used rather than Equal.
            Assert.Contains(GetType(MainForm).Assembly.GetName().Version.ToString, version)
        End Using
    End Sub
End Class
