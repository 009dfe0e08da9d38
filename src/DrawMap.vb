' Records a drawn path as points and keeps an undo position over them. Setup places a point,
' marking a new stroke when it moves away from the last point, and cuts off entries beyond the
' undo position. Draw lines from the last point to the new one and records the end point. Index
' moves the undo position, ReWrite clears the sprite and replays the lines up to it, and PointList
' copies that active part. Update resizes the bitmap to the viewport while keeping what is drawn.
Partial Public Class DrawMap : Inherits Sprite
    Public Structure DrawP
        Public Point As Point
        Public StartFlg As Boolean
    End Structure
    Private Plist As New List(Of DrawP)
    Private LastPoint As Point
    Private StartFlg As Boolean
    ''' <summary>
    ''' -1 means no active point; Plist may hold entries past this index until the next Setup trims
    ''' them.
    ''' </summary>
    Private UndoIdx As Integer = -1

    Public ReadOnly Property PointList() As List(Of DrawP)
        Get
            ' Returns a copy; with Index -1 it is empty, and an Index past the end of the list
            ' makes GetRange throw.
            Return Plist.GetRange(0, UndoIdx + 1)
        End Get
    End Property
    Public ReadOnly Property StPoint() As Point
        Get
            Return LastPoint
        End Get
    End Property

    Public Property Index() As Integer
        Get
            Return UndoIdx
        End Get
        Set(ByVal value As Integer)
            UndoIdx = value
        End Set
    End Property

    Public Overrides Sub Update()

        Try
            ' A smaller viewport crops the old image.
            If Not Width = _Viewport.Width Or Not Height = _Viewport.Height Then
                Dim Bitmap As New Bitmap(_Viewport.Width, _Viewport.Height)
                Dim ImgGra As Graphics = Graphics.FromImage(Bitmap)
                ImgGra.DrawImage(_Bitmap, 0, 0)
                _PicGra.Dispose()
                _Bitmap.Dispose()
                _Bitmap = Bitmap
                _PicGra = ImgGra
            End If
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try


    End Sub
    Public Sub Setup(ByVal DX As Integer, ByVal DY As Integer)

        Try
            ' Returning to the last point leaves StartFlg False, so ReWrite joins this entry to
            ' the one before it.
            If Not DX = LastPoint.X Or Not DY = LastPoint.Y Then
                StartFlg = True
            End If
            If UndoIdx = -1 Then
                Plist.Clear()
            End If
            UndoIdx += 1

            ' Drops entries past the undo position. Example: 10 points with Index 4 are cut to 5,
            ' and the new point lands at index 5.
            If UndoIdx < Plist.Count Then
                Plist = Plist.GetRange(0, UndoIdx)
            End If
            LastPoint.X = DX
            LastPoint.Y = DY
            Dim drwp As New DrawP()
            drwp.Point = LastPoint
            drwp.StartFlg = StartFlg
            Plist.Add(drwp)
            StartFlg = False
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
    Public Sub ReWrite()
        Try
            Clear()
            'リドゥ用
            If UndoIdx <= 0 Then Exit Sub
            LastPoint = Plist(0).Point
            ' Entries with StartFlg begin a new stroke without a connecting line; for A(start), B,
            ' C(start), D this draws A-B and C-D.
            For i As Integer = 0 To UndoIdx
                If Not Plist(i).StartFlg Then DrawLine(LastPoint, Plist(i).Point)
                LastPoint = Plist(i).Point
            Next
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    Public Overrides Sub Dispose()
        Try
            ' Only the points and the canvas are emptied. The map stays usable for new strokes.
            Plist.Clear()
            UndoIdx = -1
            Clear()
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    Public Sub Draw(ByVal Sp As Point)

        Try

            If Sp.X = LastPoint.X And Sp.Y = LastPoint.Y Then Exit Sub
            DrawLine(LastPoint, Sp)
            LastPoint = Sp
            Dim drwp As New DrawP()
            drwp.Point = LastPoint
            drwp.StartFlg = StartFlg
            StartFlg = False
            UndoIdx += 1
            Plist.Add(drwp)

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
End Class
