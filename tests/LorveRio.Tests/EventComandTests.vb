Imports System.IO
Imports System.Linq

''' <summary>
''' The bytes that MakeComand copies, for nodes made by NodeMap.CreateNodes from a DrawMap's
''' points as the main window makes them: the background's corner (160, 120) is the origin.
''' </summary>
Public Class EventComandTests

    Private Shared Function Commands(ByVal type As Boolean, ByVal speed As Integer, ByVal ParamArray pts() As Point) As Byte()
        Dim box As New PictureBox With {.Width = 640, .Height = 480}
        Dim dmap As New DrawMap()
        dmap.Viewport(box)
        dmap.Bitmap = New Bitmap(640, 480)
        dmap.Pen = Pens.Yellow
        dmap.Setup(pts(0).X, pts(0).Y)
        For Each p As Point In pts
            dmap.Draw(p)
        Next
        Dim nmap As New NodeMap With {.Eleft = 160, .Etop = 120, .Interval = 30, .Filename = "ボール",
                                      .Number = 1, .Zoom = 100, .Speed = speed, .Type = type, .VX = 1, .VY = 2}
        nmap.Viewport(box)
        nmap.Bitmap = New Bitmap(640, 480)
        nmap.CreateNodes(dmap.PointList)
        Dim clip As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("CLIPBOARD_FILE", clip)
        EventComand.MakeComand(nmap.NodeBox)
        Return File.ReadAllBytes(clip)
    End Function

    ''' <summary>Where each command with this head starts.</summary>
    Private Shared Function Starts(ByVal bytes() As Byte, ByVal ParamArray head() As Byte) As Integer()
        Return Enumerable.Range(4, bytes.Length - 4 - head.Length).Where(Function(i) bytes.Skip(i).Take(head.Length).SequenceEqual(head)).ToArray()
    End Function

    <Fact>
    Public Sub ShowsThePictureAtTheFirstNodeThenMovesAndWaitsBehindTheLength()
        Dim bytes() As Byte = Commands(False, 120, New Point(170, 130), New Point(230, 130))
        Dim name() As Byte = Text.Encoding.GetEncoding(932).GetBytes("ボール")
        Dim expected As New List(Of Byte)({52, 0, 0, 0, &HD6, &H66, 0, CByte(name.Length)})
        expected.AddRange(name)
        ' number 1, direct position (10, 10), zoom 100, then tone and effect at 0
        expected.AddRange({14, 1, 0, 10, 10, 0, 100, 0, 0, 0, 0, 0, 0, 0, 0})
        ' a distance of 60 at speed 120 takes 30 frames: one move of 30 \ 6 = 5 and a wait of 5
        expected.AddRange({&HD6, &H70, 0, 0, &H10, 1, 0, 70, 10, 0, 100, 0, 0, 0, 0, 0, 0, 0, 0, 5, 0})
        expected.AddRange({&HD9, &H12, 0, 0, 1, 5})
        Assert.Equal(expected.ToArray(), bytes)
    End Sub

    <Fact>
    Public Sub ARemainderOfTheTimeBecomesOneStepAFrame()
        ' a distance of 70 takes 35 frames: a move of 5 to 30/35 of the way, then 5 steps of 0
        Dim bytes() As Byte = Commands(False, 120, New Point(170, 130), New Point(240, 130))
        Dim moves() As Integer = Starts(bytes, &HD6, &H70, 0, 0, &H10)
        Assert.Equal({70, 72, 74, 76, 78, 80}, moves.Select(Function(i) CInt(bytes(i + 7))).ToArray())
        Assert.Equal({5, 0, 0, 0, 0, 0}, moves.Select(Function(i) CInt(bytes(i + 19))).ToArray())
        Dim waits() As Integer = Starts(bytes, &HD9, &H12, 0, 0, 1)
        Assert.Equal({5, 0, 0, 0, 0, 0}, waits.Select(Function(i) CInt(bytes(i + 5))).ToArray())
    End Sub

    <Fact>
    Public Sub AMoveOfUnderSixFramesStillEndsAtItsNode()
        ' at speed 480 a distance of 31 takes 4 frames: a move of 0 at the start, then 4 steps
        Dim bytes() As Byte = Commands(False, 480, New Point(170, 130), New Point(201, 130))
        Dim moves() As Integer = Starts(bytes, &HD6, &H70, 0, 0, &H10)
        Assert.Equal(41, CInt(bytes(moves(moves.Length - 1) + 7)))
    End Sub

    <Fact>
    Public Sub VariablesAreSetFirstThenChangedOnlyByTheirDifference()
        Dim bytes() As Byte = Commands(True, 120, New Point(170, 130), New Point(230, 130), New Point(290, 130))
        Dim vars() As Integer = Starts(bytes, &HCF, &H6C, 0, 0, 7, 0)
        ' (variable, 0 set or 1 add, value)
        Assert.Equal({"1 0 10", "2 0 10", "1 1 60", "1 1 60"}, vars.Select(Function(i) bytes(i + 6) & " " & bytes(i + 8) & " " & bytes(i + 10)).ToArray())
        Assert.Equal(4, vars(0))
        Assert.True(vars(2) < Starts(bytes, &HD6, &H70, 0, 0, &H10)(0))
        ' the show command takes its position from variables 1 and 2
        Dim show As Integer = Starts(bytes, &HD6, &H66, 0)(0)
        Assert.Equal({14, 1, 1, 1, 2}, bytes.Skip(show + 4 + bytes(show + 3)).Take(5).Select(Function(b) CInt(b)).ToArray())
    End Sub
End Class
