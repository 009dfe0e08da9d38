' Turns a list of nodes into a sequence of binary commands and puts it on the clipboard under
' format number 566. MakeComand resets the shared byte list with four placeholder bytes and writes
' a show command for the first node. DivCommand then turns each following pair of nodes into move
' and wait commands, SetHead writes the body length into the placeholders, and SetClipboard copies
' the bytes out. Every integer passes through SetInt2k's variable-length form and every string
' through SetText2k. PreX and PreY carry the last values given to the position variables from one
' step to the next, so the commands must be produced in node order.
Imports System.Runtime.InteropServices


Public Class EventComand
    Private Declare Function OpenClipboard Lib "user32" (ByVal hWndNewOwner As IntPtr) As Boolean
    Private Declare Function CloseClipboard Lib "user32" () As Integer
    Private Declare Function GlobalLock Lib "kernel32" (ByVal wPtr As Integer) As Integer
    Private Declare Function GlobalUnlock Lib "kernel32" (ByVal wPtr As Integer) As Integer
    Private Declare Function SetClipboardData Lib "user32" (ByVal wFormat As Integer, ByVal emfhd As IntPtr) As IntPtr
    Private Declare Function GlobalAlloc Lib "kernel32" (ByVal wFlags As Integer, ByVal dwBytes As Integer) As IntPtr
    Private Declare Function EmptyClipboard Lib "user32" () As Long
    ''' <summary>
    ''' Output buffer that every writer appends to; it exists only after MakeComand creates it, and
    ''' each call starts a new one.
    ''' </summary>
    Private Shared ByList As List(Of Byte)
    Private Shared PreP As Point
    ''' <summary>
    ''' Last values written to the X and Y position variables, or -9999 before any; MakeVariable
    ''' uses them to write differences instead of absolute values.
    ''' </summary>
    Private Shared PreX As Integer
    Private Shared PreY As Integer

    Private Const CF_EVENTCOMMAND As Integer = 566
    ''' <summary>
    ''' Powers of 256 that SetHead uses to split the length into bytes.
    ''' </summary>
    Private Const B_100E3 As Integer = 16777216
    Private Const B_100E2 As Integer = 65536
    Private Const B_100 As Integer = 256
    ''' <summary>
    ''' Powers of 128 (128^4, 128^3, 128^2) that SetInt2k uses to split a value into seven-bit
    ''' groups.
    ''' </summary>
    Private Const B_80E4 As Integer = &H10000000
    Private Const B_80E3 As Integer = &H200000
    Private Const B_80E2 As Integer = &H4000
    Private Const B_8F As Integer = &H8F
    Private Const B_FF As Integer = &HFF
    Private Const B_80 As Integer = &H80


    Private Shared Sub SetClipboard(ByVal Buf() As Byte)

        ' The clipboard is opened with no owner window; if it cannot be opened, nothing is written
        ' and no error is logged.
        If OpenClipboard(Nothing) Then
            Try
                Dim hMoBuf As IntPtr
                ' Flags 0 request a fixed block, whose handle is also its address, which is why
                ' the bytes can be copied straight to hMoBuf.
                hMoBuf = GlobalAlloc(0, Buf.Length)
                ' メモリブロックへのアクセス権を取得して、
                ' 書き込み可能なメモリブロックへのポインタ取得
                Marshal.Copy(Buf, 0, hMoBuf, Buf.Length)
                Dim hGlobal As IntPtr = GlobalLock(hMoBuf)
                ' グローバルメモリブロックをクリップボードへ
                EmptyClipboard()
                SetClipboardData(CF_EVENTCOMMAND, hGlobal)
                GlobalUnlock(hMoBuf)
            Catch ex As Exception
                LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
            Finally
                '念のため、クローズ
                CloseClipboard()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' With Type set, the position is written through the variables VX and VY, so they are assigned
    ''' first. PreP is still -9999 here, so MakeVariable writes absolute values, never differences.
    ''' In both modes OX and OY are subtracted from the node position.
    ''' </summary>
    Private Shared Sub MakeShowPicture(ByVal Node As Node)

        Try

            If Node.Type Then
                MakeVariable(Node.VX, PreP.X, Node.X - Node.OX)         'PicX
                MakeVariable(Node.VY, PreP.Y, Node.Y - Node.OY)         'PicY
                ' Seeds the running values so the first move only writes the change from here.
                PreX = Node.X - Node.OX         'PicX
                PreY = Node.Y - Node.OY         'PicY
            End If

            ByList.Add(&HD6)            'ピクチャの表示
            ByList.Add(&H66)
            ByList.Add(0)
            'ピクチャの名前設定
            SetText2k(Node.FileName)
            ByList.Add(14)
            SetInt2k(Node.Number)           '番号
            If Node.Type Then
                ByList.Add(1)                   '座標指定(0:直接 1:変数)
                SetInt2k(Node.VX)
                SetInt2k(Node.VY)
            Else
                ByList.Add(0)                   '座標指定(0:直接 1:変数)
                SetInt2k(Node.X - Node.OX)        '表示座標x
                SetInt2k(Node.Y - Node.OY)        '表示座標y
            End If
            If Node.Connect Then                        '0:左上、1中央
                SetInt2k(1)
            Else
                SetInt2k(0)
            End If
            SetInt2k(Node.Zoom)
            SetInt2k(Node.Opacity)          '不透明度
            If Node.Transp Then          '透明色を使用
                SetInt2k(1)
            Else
                SetInt2k(0)
            End If
            SetInt2k(Node.R)                'トーン赤
            SetInt2k(Node.G)                'トーン緑
            SetInt2k(Node.B)                'トーン青
            SetInt2k(Node.S)                'トーン彩度
            SetInt2k(Node.Effect)           '効果（0なし 1つめそうち 2変数
            SetInt2k(Node.Str)              '効果の強さ

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' rate is the fraction of the way from PreN to NewN. Position, zoom, opacity and the four tone
    ''' values are interpolated by it, while Transp, Effect and Str are taken from NewN as they are.
    ''' </summary>
    Private Shared Sub MakeMovePicture(ByRef PreN As Node, ByRef NewN As Node, ByVal time As Integer, ByVal rate As Double)
        Try
            Dim p As Point
            'ピクチャの移動
            Select Case NewN.Speed
                ' A speed of zero or less jumps to NewN's location at any rate, while zoom,
                ' opacity and tone still follow the rate.
                Case Is <= 0
                    p = NewN.Location
                Case Else
                    p = GetRatePoint(PreN.Location, NewN.Location, rate)
            End Select
            If NewN.Type Then
                ' With PreX at 100 and a target of 130, MakeVariable writes a difference of 30;
                ' PreX is then moved to 130 so the next step starts from there.
                MakeVariable(NewN.VX, PreX, p.X - NewN.OX)         'PicX
                MakeVariable(NewN.VY, PreY, p.Y - NewN.OY)         'PicY
                PreX = p.X - NewN.OX         'PicX
                PreY = p.Y - NewN.OY         'PicY
            End If
            ByList.Add(&HD6)
            ByList.Add(&H70)
            ByList.Add(0)
            ByList.Add(0)
            ByList.Add(&H10)
            SetInt2k(NewN.Number)
            If NewN.Type Then
                ByList.Add(1)                   '座標指定(0:直接 1:変数)
                SetInt2k(NewN.VX)
                SetInt2k(NewN.VY)
            Else
                ByList.Add(0)                   '座標指定(0:直接 1:変数)
                SetInt2k(p.X - NewN.OX)            '表示座標ｘ
                SetInt2k(p.Y - NewN.OY)            '表示座標ｙ
            End If
            If NewN.Connect Then                 '0:左上1:中央
                SetInt2k(1)
            Else
                SetInt2k(0)
            End If
            SetInt2k(GetRateValue(PreN.Zoom, NewN.Zoom, rate))            '拡大率
            SetInt2k(GetRateValue(PreN.Opacity, NewN.Opacity, rate))       '不透明度
            If NewN.Transp Then         '透明色を使用
                SetInt2k(1)
            Else
                SetInt2k(0)
            End If
            SetInt2k(GetRateValue(PreN.R, NewN.R, rate))               'トーン赤
            SetInt2k(GetRateValue(PreN.G, NewN.G, rate))               'トーン緑
            SetInt2k(GetRateValue(PreN.B, NewN.B, rate))               'トーン青
            SetInt2k(GetRateValue(PreN.S, NewN.S, rate))               'トーン彩度
            SetInt2k(NewN.Effect)               '効果（0なし 1つめそうち 2変数
            SetInt2k(NewN.Str)               '効果の強さ
            ' Duration from DivCommand: time \ 6 for the first step of a move and 0 for the
            ' remainder steps.
            SetInt2k(time)
            ByList.Add(0)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' A speed above zero gives distance times 60 divided by speed, rounded half to even, so
    ''' distance 100 at speed 30 is 200. Otherwise the speed is multiplied by -6: -5 gives 30, and 0
    ''' gives 0, which sends DivCommand down its zero-time branch.
    ''' </summary>
    Private Shared Function GetTime(ByRef PreN As Node, ByRef NewN As Node) As Integer
        GetTime = 0
        Try
            If NewN.Speed > 0 Then
                GetTime = Math.Round(Len(PreN.Location, NewN.Location) * 60 / NewN.Speed)
            Else
                GetTime = NewN.Speed * -6
            End If
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Function
    Private Shared Sub DivWait(ByVal time As Integer)
        Try
            Dim Minute As Integer, Sec As Integer, i As Integer
            If time = 0 Then
                MakeWait(0)
                Exit Sub
            End If
            Minute = time \ 6
            Sec = time Mod 6
            MakeWait(Minute)
            If Minute * Sec > 0 Then
                For i = 1 To Sec
                    MakeWait(0)
                Next
            End If
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' DivCommand pairs each move command with one of these, carrying the same duration.
    ''' </summary>
    Private Shared Sub MakeWait(ByVal Time As Integer)
        Try
            ByList.Add(&HD9)        'ウエイト
            ByList.Add(&H12)
            ByList.Add(0)
            ByList.Add(0)
            ByList.Add(1)
            SetInt2k(Time)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Nom names the variable. An Sv of -9999 means no value is known yet, so a 0 byte and Tv
    ''' itself are written. Otherwise a 1 byte and Tv - Sv are written, and nothing at all when that
    ''' difference is 0. Example: Sv 100, Tv 130 writes 1 and 30.
    ''' </summary>
    Private Shared Sub MakeVariable(ByVal Nom As Integer, ByVal Sv As Integer, ByVal Tv As Integer)
        Try
            If Sv > -9999 And Tv - Sv = 0 Then Exit Sub
            Dim Davl As Integer = Tv
            ByList.Add(&HCF)     '増減変化
            ByList.Add(&H6C)
            ByList.Add(0)
            ByList.Add(0)
            ByList.Add(7)
            ByList.Add(0)
            SetInt2k(Nom)       '変数の左
            SetInt2k(Nom)       '変数の右
            If Sv = -9999 Then
                ByList.Add(0)
            Else
                Davl -= Sv
                ByList.Add(1)
            End If
            ByList.Add(0)
            SetInt2k(Davl)          '変数値
            ByList.Add(0)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Linear interpolation with Math.Round, which rounds halves to even: (0,0) to (10,5) at rate
    ''' 0.5 gives (5,2).
    ''' </summary>
    Private Shared Function GetRatePoint(ByVal Sp As Point, ByVal Tp As Point, ByVal rate As Double) As Point
        Try
            Dim X As Double = Sp.X + (Tp.X - Sp.X) * rate
            Dim Y As Double = Sp.Y + (Tp.Y - Sp.Y) * rate
            Return New Point(Math.Round(X), Math.Round(Y))
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same interpolation for one value; CInt also rounds halves to even, so 0 to 5 at rate 0.5
    ''' gives 2, and rate 0.25 from 100 to 0 gives 75.
    ''' </summary>
    Private Shared Function GetRateValue(ByVal Head As Integer, ByVal Tail As Integer, ByVal rate As Double) As Integer
        Dim A As Double = Head
        Try
            A = Head + (Tail - Head) * rate
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
        Return CInt(A)
    End Function
    ''' <summary>
    ''' Euclidean distance between the two points. Calls to Len inside this class reach this
    ''' function rather than the Visual Basic string function.
    ''' </summary>
    Private Shared Function Len(ByVal Sp As Point, ByVal Tp As Point) As Double

        Try
            Len = Math.Sqrt((Sp.X - Tp.X) ^ 2 + (Sp.Y - Tp.Y) ^ 2)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
            Len = 0
        End Try

    End Function
    ''' <summary>
    ''' Writes the byte count through SetInt2k, then the bytes in code page 932, so the name AB
    ''' gives 02 41 42. If encoding fails, for example on Nothing, a single 0 is written, the same
    ''' as an empty string.
    ''' </summary>
    Private Shared Sub SetText2k(ByVal value As String)
        Try
            Dim buf() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(value)
            SetInt2k(buf.Length)
            For Each v As Byte In buf
                ByList.Add(v)
            Next
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
            ByList.Add(0)
        End Try
    End Sub
    ''' <summary>
    ''' Non-negative values are written as big-endian groups of seven bits, each byte but the last
    ''' carrying the 0x80 flag: 127 is 7F, 128 is 81 00, 300 is 82 2C. Negative values always take
    ''' five bytes starting 8F FF, so -1 gives 8F FF FF FF 7F.
    ''' </summary>
    Private Shared Sub SetInt2k(ByVal Score As Integer)
        Dim High As Integer = 0
        Try
            If Score < 0 Then
                Score = Score * -1
                ByList.Add(B_8F)
                ByList.Add(B_FF)
                If Score > B_80E2 Then
                    High = (Score - 1) \ B_80E2
                    Score = Score - B_80E2 * High
                End If
                ByList.Add(B_FF - High)
                High = 0
                If Score > B_80 Then
                    High = (Score - 1) \ B_80
                    Score = Score - B_80 * High
                End If
                ByList.Add(B_FF - High)
                ByList.Add(B_80 - Score)
            Else

                If Score < B_80 Then
                    ByList.Add(Score)
                Else
                    If Score < B_80E2 Then
                        High = Score \ B_80
                        ByList.Add(B_80 + High)
                        ByList.Add(Score - B_80 * High)
                    Else
                        If Score < B_80E3 Then
                            High = Score \ B_80E2
                            ByList.Add(B_80 + High)
                            Score = Score - B_80E2 * High

                            High = Score \ B_80
                            ByList.Add(B_80 + High)
                            ByList.Add(Score - B_80 * High)
                        Else
                            If Score < B_80E4 Then
                                High = Score \ B_80E3
                                ByList.Add(B_80 + High)
                                Score = Score - B_80E3 * High

                                High = Score \ B_80E2
                                ByList.Add(B_80 + High)
                                Score = Score - B_80E2 * High

                                High = Score \ B_80
                                ByList.Add(B_80 + High)
                                ByList.Add(Score - B_80 * High)
                            Else
                                ' Five-byte form for values of 128^4 and above; its first byte
                                ' holds the top bits, at most 0x87 for an Integer.
                                High = Score \ B_80E4
                                ByList.Add(B_80 + High)
                                Score = Score - B_80E4 * High

                                High = Score \ B_80E3
                                ByList.Add(B_80 + High)
                                Score = Score - B_80E3 * High

                                High = Score \ B_80E2
                                ByList.Add(B_80 + High)
                                Score = Score - B_80E2 * High

                                High = Score \ B_80
                                ByList.Add(B_80 + High)
                                ByList.Add(Score - B_80 * High)
                            End If
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
            ByList.Add(0)
        End Try
    End Sub

    ''' <summary>
    ''' Writes len into positions 0 to 3 low byte first, overwriting the placeholders MakeComand
    ''' reserved: 300 becomes 2C 01 00 00.
    ''' </summary>
    Private Shared Sub SetHead(ByVal len As Integer)
        Try
            Dim High As Integer = 0
            If len >= B_100E3 Then
                High = len \ B_100E3
                len = len - B_100E3 * High
            End If
            ByList(3) = High
            High = 0
            If len >= B_100E2 Then
                High = len \ B_100E2
                len = len - B_100E2 * High
            End If
            ByList(2) = High
            High = 0
            If len >= B_100 Then
                High = len \ B_100
                len = len - B_100 * High
            End If
            ByList(1) = High
            ByList(0) = len
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Splits a move into one timed move of time\6, followed by zero-duration steps for the
    ''' remainder whenever there is one, so the last step ends at the node. Example: time 20 gives a
    ''' move at rate 18/20 with duration 3 and a wait of 3, then steps at 19/20 and 20/20; time 4
    ''' gives a move of 0 at rate 0, then steps at 1/4 to 4/4.
    ''' </summary>
    Private Shared Sub DivCommand(ByRef PreN As Node, ByRef NewN As Node)
        Try
            Dim time As Integer = GetTime(PreN, NewN)
            Dim Minute As Integer
            Dim Sec As Integer
            Dim i As Integer
            Dim rate As Double = 0
            ' A zero duration still writes one move at rate 1 and a wait of 0, so the picture
            ' lands on NewN.
            If time = 0 Then
                MakeMovePicture(PreN, NewN, 0, 1)
                MakeWait(0)
                Exit Sub
            End If
            Minute = time \ 6
            Sec = time Mod 6
            rate = (Minute * 6) / time
            MakeMovePicture(PreN, NewN, Minute, rate)
            MakeWait(Minute)
            If Sec > 0 Then
                For i = 1 To Sec
                    rate = (Minute * 6 + i) / time
                    MakeMovePicture(PreN, NewN, 0, rate)
                    MakeWait(0)
                Next
            End If
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the picture at the first node and moves it through the others, then copies the
    ''' commands to the clipboard behind their four-byte length.
    ''' </summary>
    Public Shared Sub MakeComand(ByVal NodeBox As List(Of Node))
        Try
            ' The four zero bytes hold the place of the length header that SetHead fills at the
            ' end.
            ByList = New List(Of Byte)(New Byte() {0, 0, 0, 0})
            ' No variable holds a value yet, so the first variable operation sets it.
            PreP = New Point(-9999, -9999)
            PreX = -9999
            PreY = -9999
            ' An empty or missing list throws here; the error is logged and the clipboard is left
            ' untouched.
            MakeShowPicture(NodeBox(0))
            For i As Integer = 1 To NodeBox.Count - 1
                ' Each neighbouring pair becomes one move split by DivCommand; a single node
                ' yields only the show command.
                DivCommand(NodeBox(i - 1), NodeBox(i))
            Next
            ' The header counts only the bytes after itself.
            SetHead(ByList.Count - 4)
            SetClipboard(ByList.ToArray)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
End Class
