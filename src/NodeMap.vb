' Keeps an ordered list of path nodes for a sprite, draws them as numbered circles joined by
' lines, and lets the user drag them with the mouse. CreateNodes samples a drawn point list into
' nodes spaced by Interval. Each node goes in through Add, which links it to the previous node and
' copies the map's template settings into it. Edits only set the _Changed flag; the next Update
' call resizes the canvas to the viewport if needed and then redraws. OnMouse finds the node under
' the cursor, MouseDown records the grab offset, and MouseMove moves that node and clears the
' canvas for the redraw.
Imports System.Drawing
Public Class NodeMap
    Inherits LorveRio.Sprite

    ''' <summary>
    ''' Nodes in display order; the label drawn beside each one is its index plus one.
    ''' </summary>
    Private _NodeBox As List(Of Node)
    ''' <summary>
    ''' Dirty flag that Update reads and resets; Add, MouseMove and Change set it.
    ''' </summary>
    Private _Changed As Boolean
    Private _Interval As Integer
    ''' <summary>
    ''' Circle radius in pixels, which is also half the side of the square used for hit testing.
    ''' </summary>
    Private _Rnode As Integer
    Private _Font As Font
    Private _stBrush As SolidBrush
    ''' <summary>
    ''' Index into _NodeBox of the node under the cursor, or -1 when OnMouse found none.
    ''' </summary>
    Private _CatchNode As Integer
    ''' <summary>
    ''' _Etop and _Eleft are copied into the OY and OX of each node created by Add(Point, ...).
    ''' </summary>
    Private _Etop As Integer
    Private _Eleft As Integer
    Private _NodePen As Pen
    ''' <summary>
    ''' Starts at -1 and is read and written only through Index.
    ''' </summary>
    Private UndoIdx As Integer = -1

    ''' <summary>
    ''' Template values that NodeIni copies into every node passed through Add. They use the same
    ''' clamping as the node's own properties, plus a lower bound of 0 on Speed.
    ''' </summary>
    Private _Number As Byte
    Private _Type As Boolean
    Private _VX As Integer
    Private _VY As Integer
    Private _Point As System.Drawing.Point
    Private _Connect As Boolean
    Private _Zoom As Integer
    Private _Opacity As Integer
    Private _Trans As Boolean
    Private _R As Integer
    Private _G As Integer
    Private _B As Integer
    Private _S As Integer
    Private _Effect As Byte
    Private _str As Integer
    Private _Speed As Integer

#Region "Constructor"
    Public Sub New()
        Try
            _NodeBox = New List(Of Node)
            _Rnode = 12
            _Font = New Font("Arial", 10)
            _stBrush = New SolidBrush(Color.Black)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub

#End Region

#Region "Public Property"
    Public Property Interval() As Integer
        Get
            Return _Interval
        End Get
        Set(ByVal Value As Integer)
            _Interval = Value
        End Set
    End Property
    Public Property NodeBox() As List(Of Node)
        Get
            Return _NodeBox
        End Get
        Set(ByVal Value As List(Of Node))
            _NodeBox = Value
        End Set
    End Property

    Public Property CatchNode() As Integer
        Get
            Return _CatchNode
        End Get
        Set(ByVal Value As Integer)
            _CatchNode = Value
        End Set
    End Property
    Public Property Etop() As Integer
        Get
            Return _Etop
        End Get
        Set(ByVal Value As Integer)
            _Etop = Value
        End Set
    End Property
    Public Property Eleft() As Integer
        Get
            Return _Eleft
        End Get
        Set(ByVal Value As Integer)
            _Eleft = Value
        End Set
    End Property
    Public Property NodePen() As Pen
        Get
            Return _NodePen
        End Get
        Set(ByVal Value As Pen)
            _NodePen = Value
        End Set
    End Property
    Public Property Index() As Integer
        Get
            Return UndoIdx
        End Get
        Set(ByVal Value As Integer)
            UndoIdx = Value
        End Set
    End Property
    Public Property Number() As Byte
        Get
            Return _Number
        End Get
        Set(ByVal Value As Byte)
            If Value < 1 Then
                Return
            End If
            _Number = Value
        End Set
    End Property
    Public Property Type() As Boolean
        Get
            Return _Type
        End Get
        Set(ByVal Value As Boolean)
            _Type = Value
        End Set
    End Property
    Public Property VX() As Integer
        Get
            Return _VX
        End Get
        Set(ByVal Value As Integer)
            If Value < 1 Then Value = 1
            _VX = Value
        End Set
    End Property
    Public Property VY() As Integer
        Get
            Return _VY
        End Get
        Set(ByVal Value As Integer)
            If Value < 1 Then Value = 1
            _VY = Value
        End Set
    End Property
    Public Property Connect() As Boolean
        Get
            Return _Connect
        End Get
        Set(ByVal Value As Boolean)
            _Connect = Value
        End Set
    End Property
    Public Property Zoom() As Integer
        Get
            Return _Zoom
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then Value = 0
            _Zoom = Value
        End Set
    End Property
    Public Property Opacity() As Integer
        Get
            Return _Opacity
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then Value = 0
            _Opacity = Value
        End Set
    End Property
    Public Property Transp() As Boolean
        Get
            Return _Trans
        End Get
        Set(ByVal Value As Boolean)
            _Trans = Value
        End Set
    End Property
    Public Property R() As Integer
        Get
            Return _R
        End Get
        Set(ByVal Value As Integer)
            _R = Value
        End Set
    End Property
    Public Property G() As Integer
        Get
            Return _G
        End Get
        Set(ByVal Value As Integer)
            _G = Value
        End Set
    End Property
    Public Property B() As Integer
        Get
            Return _B
        End Get
        Set(ByVal Value As Integer)
            _B = Value
        End Set
    End Property
    Public Property S() As Integer
        Get
            Return _S
        End Get
        Set(ByVal Value As Integer)
            _S = Value
        End Set
    End Property
    Public Property Effect() As Byte
        Get
            Return _Effect
        End Get
        Set(ByVal Value As Byte)
            If Value < 0 Or Value > 2 Then Value = 0
            _Effect = Value
        End Set
    End Property
    Public Property Str() As Integer
        Get
            Return _str
        End Get
        Set(ByVal Value As Integer)
            _str = Value
        End Set
    End Property
    Public Property Speed() As Integer
        Get
            Return _Speed
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then Value = 0
            _Speed = Value
        End Set
    End Property
#End Region

#Region "Override Method"
    Public Overrides Sub Update()
        Try
            ' Comparisons chain left to right, so each half reads (Width = viewport width) = False
            ' and is true when the sizes differ. The old bitmap is copied into a new one of
            ' viewport size, and the old Graphics and bitmap are disposed only after the copy.
            If Width = Me._Viewport.Width = False Or Height = Me._Viewport.Height = False Then
                Dim bmp As New Bitmap(Me._Viewport.Width, Me._Viewport.Height)
                Dim g As Graphics = Graphics.FromImage(bmp)
                g.DrawImage(_Bitmap, 0, 0)
                _PicGra.Dispose()
                _Bitmap.Dispose()
                _Bitmap = bmp
                _PicGra = g
            End If

            ' Drawing happens at most once per Update call, and only after something has set
            ' _Changed.
            If _Changed Then
                _Changed = False
                Draw()
            End If
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub
#End Region

#Region "Draw"
    Public Sub Draw()
        Try
            ' Draw paints over the canvas without clearing it. Code that moves nodes, such as
            ' MouseMove, clears the canvas first.
            For i As Integer = 0 To _NodeBox.Count - 1
                ' A line is drawn only from a linked predecessor. The first node and each stroke
                ' start get a circle but no incoming line.
                Dim obj As Node = _NodeBox(i).Beforenode
                If Not obj Is Nothing Then
                    DrawLine(obj.Location, _NodeBox(i).Location)
                End If
                _PicGra.DrawEllipse(_NodePen, _NodeBox(i).X - _Rnode, _NodeBox(i).Y - _Rnode, _Rnode * 2, _Rnode * 2)
                ' The label starts at the circle's left edge and half a radius above the centre,
                ' which is 6 pixels with a radius of 12.
                _PicGra.DrawString((i + 1).ToString, _Font, _stBrush, _NodeBox(i).X - _Rnode, _NodeBox(i).Y - _Rnode \ 2)
            Next
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' When the list is not empty, the previous last node gets N as its Nextnode even if StartFlg
    ''' is True and N gets no Beforenode. With an empty list, neither link is set. NodeIni then
    ''' overwrites N's settings with the template values before N joins the list.
    ''' </summary>
    Public Sub Add(ByRef N As Node, ByVal StartFlg As Boolean)
        Try
            If _NodeBox.Count > 0 Then
                _NodeBox(_NodeBox.Count - 1).Nextnode = N
                If StartFlg = False Then N.Beforenode = _NodeBox(_NodeBox.Count - 1)
            End If
            NodeIni(N)
            _NodeBox.Add(N)
            _Changed = True
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a node at Np that carries the current Eleft and Etop as its offsets, then links and
    ''' adds it through the other overload.
    ''' </summary>
    Public Sub Add(ByVal Np As Point, ByVal StartFlg As Boolean)
        Try
            Dim N As New Node
            N.X = Np.X
            N.Y = Np.Y
            N.OX = Eleft
            N.OY = Etop
            Add(N, StartFlg)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub
#End Region

#Region "CreateNode"
    Public Sub CreateNodes(ByRef Plist As List(Of DrawMap.DrawP))
        Try
            ' An empty list returns before Dispose, so the existing nodes are kept; any other list
            ' replaces them.
            If Plist.Count = 0 Then
                Return
            End If
            Dispose()
            Dim distance As Double = 0
            Dim BeforePoint As Point = Plist(0).Point
            ' The first point always becomes a node and is added with StartFlg False.
            Add(BeforePoint, False)

            ' The loop starts again at element 0, whose distance from itself is 0. Length
            ' accumulates along the path, and a node is added only when the total exceeds
            ' Interval. For example, with Interval 10 and points 4 apart, the totals run 4, 8, 12,
            ' so the third point after the start becomes a node and the total resets to 0.
            For Each obj As DrawMap.DrawP In Plist
                distance = distance + Len(BeforePoint, obj.Point)
                If distance > Interval Then
                    Add(obj.Point, obj.StartFlg)
                    distance = 0
                End If
                BeforePoint = obj.Point
            Next
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Euclidean distance between two points; for (0,0) and (3,4) it gives Sqrt(9 + 16) = 5.
    ''' </summary>
    Private Function Len(ByVal Sp As Point, ByVal Tp As Point) As Double
        Dim dx As Integer
        Dim dy As Integer
        Try
            dx = Sp.X - Tp.X
            dy = Sp.Y - Tp.Y
            Return Math.Sqrt(dx ^ 2 + dy ^ 2)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Function
#End Region

#Region "MOUSE"
    Public Overrides Function OnMouse() As Boolean
        ' ノードにカーソルがある場合、更新
        Dim RT As Boolean = False
        Try
            ' Converts the cursor position to viewport client coordinates, the same space the node
            ' X and Y are drawn in.
            Dim MP As Point = _Viewport.PointToClient(Cursor.Position)
            _CatchNode = -1
            ' Searches from the last node backward, so where nodes overlap, the one drawn last and
            ' on top is picked. The hit area is the square of side 2 × _Rnode around the centre.
            ' With a radius of 12, a point up to 12 pixels away on both axes counts, corners
            ' included.
            For I As Integer = _NodeBox.Count - 1 To 0 Step -1
                If _NodeBox(I).X - _Rnode <= MP.X AndAlso _NodeBox(I).X + _Rnode >= MP.X _
                    AndAlso _NodeBox(I).Y - _Rnode <= MP.Y AndAlso _NodeBox(I).Y + _Rnode >= MP.Y Then
                    _CatchNode = I
                    RT = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
        Return RT
    End Function
    Public Overrides Sub MouseDown()
        Try
            ' OnMouse runs first so that _CatchNode points at a valid node before it is indexed. A
            ' press outside every node, or during a drag, does nothing.
            If OnMouse() = False Then Return
            If OnDrag = True Then Return
            OnDrag = True
            Dim MP As Point = _Viewport.PointToClient(Cursor.Position)
            ' CsX and CsY keep the cursor's offset from the node centre, so the node does not jump
            ' to the cursor when dragging starts.
            CsX = MP.X - _NodeBox(_CatchNode).X
            CsY = MP.Y - _NodeBox(_CatchNode).Y
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub
    Public Overrides Sub MouseMove()
        Try
            If _CatchNode = -1 Then Return
            If OnDrag = False Then
                Return
            End If
            Dim MP As Point = _Viewport.PointToClient(Cursor.Position)
            ' X - ((CsX - MP.X) + X) reduces to MP.X - CsX, which keeps the grab offset. With a
            ' grab 5 pixels right of centre and the cursor at 105, X becomes 100.
            _NodeBox(_CatchNode).X -= (CsX - MP.X) + _NodeBox(_CatchNode).X
            _NodeBox(_CatchNode).Y -= (CsY - MP.Y) + _NodeBox(_CatchNode).Y
            _Changed = True
            ' Clears the canvas so the next Draw from Update does not leave the node's old circle
            ' and lines behind.
            _PicGra.Clear(Color.Transparent)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub
#End Region

    Public Overrides Sub Dispose()
        Try
            ' Empties the node list and the canvas; the bitmap and drawing objects are not
            ' released here.
            NodeBox.Clear()
            _PicGra.Clear(Color.Transparent)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub

    Public Overrides Sub Clear()
        Try
            _PicGra.Clear(Color.Transparent)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Requests a redraw on the next Update without drawing now.
    ''' </summary>
    Public Sub Change()
        Try
            _Changed = True
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every setting of N except its position, offsets and links with the map's current
    ''' template values, so any values a caller set before Add are replaced. Because Node.Number
    ''' ignores 0, a template Number still at its default of 0 leaves the node's number unchanged.
    ''' </summary>
    Private Sub NodeIni(ByRef N As Node)
        Try
            If N Is Nothing Then Return
            N.FileName = Filename
            N.Number = Number
            N.Type = Type
            N.VX = VX
            N.VY = VY
            N.Connect = Connect
            N.Transp = Transp
            N.Zoom = Zoom
            N.Opacity = Opacity
            N.R = R
            N.G = G
            N.B = B
            N.S = S
            N.Effect = Effect
            N.Str = Str
            N.Speed = Speed
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod(), ex.Message)
        End Try
    End Sub
End Class
