''' <summary>
''' Sprite keeps a bitmap, loaded from a file or assigned directly, and places it in a PictureBox
''' viewport. An origin offset lets X, Y and Location name a point inside the bitmap, while Left and
''' Top give its top-left corner. The setters that change the image or its sizing call Update.
''' Update reloads the file only when the name has changed, sizes and copies the image, and can key
''' out a background color. It then centers the sprite if asked and clamps it to the viewport
''' through ScreenSide. MouseDown, MouseMove and MouseUp drag the sprite, Z orders sprites through
''' CompareTo, and the drawing methods paint on the bitmap with the stored Pen and grid spacing.
''' </summary>
Public Class Sprite
    Implements IComparable
    ''' <summary>
    ''' Offset of the cursor from the sprite's top-left corner. MouseDown captures it, and it stays
    ''' constant while MouseMove follows the cursor.
    ''' </summary>
    Protected CsX As Integer
    Protected CsY As Integer
    ''' <summary>
    ''' Set from a MouseDown on the sprite until the next MouseUp. MouseMove acts only while it is
    ''' set.
    ''' </summary>
    Protected OnDrag As Boolean
    Protected _Viewport As PictureBox

    ''' <summary>
    ''' _X and _Y hold the top-left corner in viewport coordinates. X and Y add the origin offset to
    ''' them.
    ''' </summary>
    Protected _X As Integer
    Protected _Y As Integer
    Protected _Z As Integer

    ''' <summary>
    ''' Origin offset inside the bitmap. X, Y and Location read and write the point at this offset
    ''' rather than the corner.
    ''' </summary>
    Protected _OX As Integer
    Protected _OY As Integer

    Protected _FileName As String
    ''' <summary>
    ''' Name of the file that Update loaded last. Update reads the file again only when Filename
    ''' differs from it.
    ''' </summary>
    Protected _FilenameB As String = String.Empty

    Protected _Bitmap As Bitmap
    ''' <summary>
    ''' Graphics bound to _Bitmap. It is recreated whenever _Bitmap is replaced and is used by the
    ''' drawing and Clear methods.
    ''' </summary>
    Protected _PicGra As Graphics
    Protected _FxHeight As Integer
    Protected _FxWidth As Integer
    Protected _Fixed As Boolean
    Protected _Center As Boolean

    Protected _BackTransparent As Boolean

    Protected _Pen As Pen
    ''' <summary>
    ''' Grid spacing for DrawGaid, set through GaidX and GaidY.
    ''' </summary>
    Protected GrX As Integer
    Protected GrY As Integer

    ''' <summary>
    ''' With OX 16, setting X to 100 stores _X 84, so the origin point lands at 100 and Left reads
    ''' 84.
    ''' </summary>
    Property X() As Integer
        Set(ByVal value As Integer)
            _X = value - _OX
        End Set
        Get
            Return _X + _OX
        End Get
    End Property

    Property Y() As Integer
        Set(ByVal value As Integer)
            _Y = value - _OY
        End Set
        Get
            Return _Y + _OY
        End Get
    End Property

    Property Z() As Integer
        Set(ByVal value As Integer)
            _Z = value
        End Set
        Get
            Return _Z
        End Get
    End Property

    ''' <summary>
    ''' Changing the offset leaves _X alone, so the bitmap stays put and X reads a new value. Update
    ''' may then recenter or clamp it.
    ''' </summary>
    Property OX() As Integer
        Set(ByVal value As Integer)
            _OX = value
            Call Update()
        End Set
        Get
            Return _OX
        End Get
    End Property

    Property OY() As Integer
        Set(ByVal value As Integer)
            _OY = value
            Call Update()
        End Set
        Get
            Return _OY
        End Get
    End Property

    Property Filename() As String
        Set(ByVal Value As String)
            _FileName = Value
            Call Update()
        End Set
        Get
            If _FileName Is Nothing Then _FileName = String.Empty
            Return _FileName
        End Get
    End Property
    ''' <summary>
    ''' Assigning Nothing clears everything through Dispose, including the file name. Any other
    ''' bitmap is adopted and Update runs, and Update still replaces it with the file when Filename
    ''' differs from the last loaded name.
    ''' </summary>
    Property Bitmap() As Bitmap
        Set(ByVal value As Bitmap)

            If value Is Nothing Then
                Call Dispose()
            Else
                _Bitmap = value
                If _PicGra IsNot Nothing Then _PicGra.Dispose()
                _PicGra = System.Drawing.Graphics.FromImage(_Bitmap)
                Call Update()
            End If

        End Set
        Get
            Return _Bitmap
        End Get
    End Property
    Property Fixed() As Boolean
        Set(ByVal Value As Boolean)
            _Fixed = Value
            Call Update()
        End Set
        Get
            Return _Fixed
        End Get
    End Property
    ''' <summary>
    ''' A negative size is stored as zero. Update uses this size for a missing file and when Fixed
    ''' is set.
    ''' </summary>
    Property FxHeight()
        Set(ByVal Value)
            If Value < 0 Then Value = 0
            _FxHeight = Value
            Call Update()
        End Set
        Get
            Return _FxHeight
        End Get
    End Property
    Public Property Pen() As Pen
        Set(ByVal value As Pen)
            _Pen = value
        End Set
        Get
            Return _Pen
        End Get
    End Property

    Public Property GaidX() As Integer
        Set(ByVal x As Integer)
            GrX = x
        End Set
        Get
            Return GrX
        End Get
    End Property
    Public Property GaidY() As Integer
        Set(ByVal y As Integer)
            GrY = y
        End Set
        Get
            Return GrY
        End Get
    End Property
    Property FxWidth()
        Set(ByVal Value)
            If Value < 0 Then Value = 0
            _FxWidth = Value
            Call Update()
        End Set
        Get
            Return _FxWidth
        End Get
    End Property

    Property Center() As Boolean
        Set(ByVal Value As Boolean)
            _Center = Value
        End Set
        Get
            Return _Center
        End Get
    End Property
    ''' <summary>
    ''' Unlike the setters that call Update, assigning Location moves the sprite without centering
    ''' it or clamping it to the viewport.
    ''' </summary>
    Property Location() As Point
        Set(ByVal value As System.Drawing.Point)
            _X = value.X - _OX
            _Y = value.Y - _OY
        End Set
        Get
            Return New Point(_X + _OX, _Y + _OY)
        End Get
    End Property

    Property BackTransparent() As Boolean
        Set(ByVal Value As Boolean)
            _BackTransparent = Value
        End Set
        Get
            Return _BackTransparent
        End Get
    End Property

    ReadOnly Property Top() As Integer
        Get
            Return _Y
        End Get
    End Property
    ReadOnly Property Left() As Integer
        Get
            Return _X
        End Get
    End Property
    ''' <summary>
    ''' Width and Height read the bitmap, so they throw when none is loaded.
    ''' </summary>
    Overloads ReadOnly Property Width() As Integer
        Get
            Return _Bitmap.Width
        End Get
    End Property
    Overloads ReadOnly Property Height() As Integer
        Get
            Return _Bitmap.Height
        End Get
    End Property
    ''' <summary>
    ''' Sorting sprites with this orders them by ascending Z. Nothing sorts before any sprite.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal other As Object) As Integer Implements IComparable.CompareTo
        If other Is Nothing Then
            Return 1
        Else
            Return Me.Z - CType(other, Sprite).Z
        End If
    End Function
    ''' <summary>
    ''' The viewport supplies the size used for centering and clamping, and the client coordinates
    ''' for the mouse methods. Assign it before anything calls Update.
    ''' </summary>
    Public Sub Viewport(ByRef pb As PictureBox)
        Try


            _Viewport = pb


        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Puts the origin at the bitmap's middle by integer halving, so 33 by 20 gives 16 and 10.
    ''' Update is not called, so Left and Top stay where they were.
    ''' </summary>
    Public Sub OxyCenter()
        Try

            _OX = _Bitmap.Size.Width \ 2
            _OY = _Bitmap.Size.Height \ 2

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    Public Overridable Sub Update()
        Try

            Dim dp As Bitmap
            Dim bh As Integer
            Dim ia As Imaging.ImageAttributes
            Dim bw As Integer

            ' With no bitmap and no file named, there is nothing to build or place.
            If _Bitmap Is Nothing AndAlso _FileName = String.Empty Then Exit Sub

            If _FileName <> _FilenameB Then
                Try
                    ia = New Imaging.ImageAttributes

                    ' Dir returns an empty string when the file is not found, so a missing file
                    ' yields a blank bitmap of the fixed size.
                    If Dir(_FileName).Length = 0 Then
                        dp = New Bitmap(_FxWidth, _FxHeight)
                    Else
                        dp = New Bitmap(_FileName)
                    End If
                    ' Tile wrap applies where the source rectangle reaches past the loaded image,
                    ' as when the fixed size is larger than the file's picture.
                    ia.SetWrapMode(Drawing2D.WrapMode.Tile)

                    ' With Fixed set, the bitmap takes the fixed size and the image is copied into
                    ' it without scaling, because the source and destination rectangles match.
                    ' Otherwise it takes the image's own size.
                    If _Fixed = True Then
                        bw = _FxWidth
                        bh = _FxHeight
                    Else
                        bw = dp.Width
                        bh = dp.Height
                    End If

                    ' The old graphics and bitmap are released before the new bitmap takes their
                    ' place.
                    If _PicGra IsNot Nothing Then _PicGra.Dispose()
                    If _Bitmap IsNot Nothing Then _Bitmap.Dispose()
                    _Bitmap = New Bitmap(bw, bh)

                    _PicGra = Graphics.FromImage(_Bitmap)
                    _PicGra.DrawImage(dp, New Rectangle(0, 0, bw, bh), 0, 0, bw, bh, GraphicsUnit.Pixel, ia)
                    dp.Dispose()


                    ' The color of the pixel at (1, 1) becomes transparent across the whole
                    ' bitmap.
                    If _BackTransparent Then _Bitmap.MakeTransparent(_Bitmap.GetPixel(1, 1))


                Catch ex As Exception
                    ' Any load failure shows a message and leaves the sprite empty with no file
                    ' name, so later Update calls return until Filename or Bitmap is set again.
                    MsgBox("画像ファイルの読み込みに失敗しました")
                    Call Dispose()
                    Exit Sub
                End Try

                _FilenameB = _FileName
            End If

            ' Centering sets the top-left so the bitmap's middle sits at the viewport's middle. A
            ' 100-wide bitmap in a 640-wide viewport gets _X 270.
            If Center Then
                _X = (_Viewport.Width - _Bitmap.Width) \ 2
                _Y = (_Viewport.Height - _Bitmap.Height) \ 2
            End If


            ' Clamping runs on every Update that gets this far, after any centering.
            Call ScreenSide()

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
            Call Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Position, origin, viewport, pen and grid settings survive, so a later Filename or Bitmap
    ''' assignment reuses them.
    ''' </summary>
    Public Overridable Sub Dispose()
        Try

            _FileName = String.Empty
            ' With the file names and bitmap all cleared, Update returns at once, and the next
            ' Filename reads its file again, even the one that was loaded last.
            _FilenameB = String.Empty
            If _PicGra IsNot Nothing Then _PicGra.Dispose()
            If _Bitmap IsNot Nothing Then _Bitmap.Dispose()
            _Bitmap = Nothing

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Clamps the origin point, not the whole bitmap, to the range 0 through the viewport's width
    ''' and height inclusive. X 700 in a 640-wide viewport becomes 640. Assigning through X and Y
    ''' keeps the origin offset applied to _X and _Y.
    ''' </summary>
    Public Sub ScreenSide()

        Try


            Dim VPwidth As Integer
            Dim VPheight As Integer
            Dim VPLeft As Integer = 0
            Dim VPTop As Integer = 0

            VPwidth = _Viewport.Width
            VPheight = _Viewport.Height

            If X < VPLeft Then X = VPLeft
            If Y < VPTop Then Y = VPTop

            If X > VPLeft + VPwidth Then X = VPLeft + VPwidth
            If Y > VPTop + VPheight Then Y = VPTop + VPheight
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Hit test against the rectangle from the top-left corner to the corner plus Width and Height,
    ''' with both edges included. Any exception, such as a missing viewport or bitmap, yields False.
    ''' </summary>
    Public Overridable Function OnMouse() As Boolean
        OnMouse = False
        Try

            Dim MousePoint As Point
            MousePoint = _Viewport.PointToClient(Cursor.Position)

            If _X <= MousePoint.X AndAlso _X + Width >= MousePoint.X AndAlso _
               _Y <= MousePoint.Y AndAlso _Y + Height >= MousePoint.Y Then
                OnMouse = True
            End If
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Function

    Public Overridable Sub MouseDown()

        Try

            ' A press off the sprite, or one during a drag, changes nothing.
            If Not OnMouse() OrElse OnDrag = True Then Exit Sub

            OnDrag = True

            Dim Point As Point
            Point = _Viewport.PointToClient(Cursor.Position)

            CsX = Point.X - _X
            CsY = Point.Y - _Y
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try


    End Sub
    Public Overridable Sub MouseUp()
        OnDrag = False
    End Sub
    Public Overridable Sub MouseMove()
        Try

            If Not OnDrag Then Exit Sub

            Dim Point As Point

            Point = _Viewport.PointToClient(Cursor.Position)
            ' This reduces to the cursor position minus the grab offset. Grabbed with _X 30 at
            ' cursor 50 gives CsX 20, and a cursor at 70 then gives _X 50. No clamping is done
            ' while dragging.
            _X = _X - (CsX - Point.X + _X)
            _Y = _Y - (CsY - Point.Y + _Y)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try


    End Sub
    Public Sub DrawLine(ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer)
        Try

            _PicGra.DrawLine(_Pen, X1, Y1, X2, Y2)

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    Public Sub DrawLine(ByVal P1 As Point, ByVal P2 As Point)
        Try

            _PicGra.DrawLine(_Pen, P1, P2)

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws grid lines on the bitmap every GaidX and GaidY pixels, phased by the offsets. Ox 25
    ''' with GaidX 10 starts at 5 and draws at 5, 15, 25 and on up to Width. A zero spacing throws
    ''' on Mod and is logged without drawing.
    ''' </summary>
    Public Sub DrawGaid(ByVal Ox As Integer, ByVal Oy As Integer)
        Try

            Dim FirstX As Integer
            Dim FirstY As Integer
            Dim LoopPos As Integer

            FirstX = Ox Mod GaidX
            FirstY = Oy Mod GaidY

            For LoopPos = FirstX To Width Step GrX
                DrawLine(LoopPos, 0, LoopPos, Height)
            Next

            For LoopPos = FirstY To Height Step GrY
                DrawLine(0, LoopPos, Width, LoopPos)
            Next

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the whole bitmap to transparent, erasing drawn lines and the loaded picture alike.
    ''' </summary>
    Public Overridable Sub Clear()
        Try
            _PicGra.Clear(Color.Transparent)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
    Public Overridable Sub Clear(ByVal col As Color)
        Try
            _PicGra.Clear(col)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
End Class
