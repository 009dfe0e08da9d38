' Composites sprites into an off-screen bitmap and shows the frame in a PictureBox. Update redraws
' only when a change is flagged: it clears the back bitmap to BackColor and sorts the sprites. It
' then updates each sprite that has a bitmap and draws it at its Left and Top, copies the frame
' into the box and refreshes it. Add hands each sprite the box through Viewport, while Resize and
' change only set the flag.
Imports System.Drawing.Drawing2D

Public Class Canvas
    Private SprList As List(Of Sprite)
    Private Back As Bitmap
    Private Rect As Rectangle
    Private CsX As Integer
    Private CsY As Integer
    Private _PicBox As PictureBox
    Private _PicGra As Graphics
    ''' <summary>
    ''' Starts False and Add leaves it alone, so a new sprite shows only after Resize or change.
    ''' </summary>
    Private _Changed As Boolean
    Private _BkColor As Color
    ''' <summary>
    ''' A zero-sized box makes the Bitmap constructor throw; the error is logged and the canvas
    ''' stays partly built.
    ''' </summary>
    Public Sub New(ByVal PicBox As PictureBox)
        Try
            _PicBox = PicBox
            SprList = New List(Of Sprite)
            Back = New Bitmap(_PicBox.Width, _PicBox.Height)
            ' _PicGra draws into the box's own image, so the frame stays after the box repaints.
            _PicBox.Image = New Bitmap(_PicBox.Width, _PicBox.Height)
            _PicGra = Graphics.FromImage(_PicBox.Image)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    Public Property BackColor() As System.Drawing.Color
        Get
            Return _BkColor
        End Get
        Set(ByVal Val As System.Drawing.Color)
            _BkColor = Val
        End Set
    End Property
    Public Sub Update()
        Try
            If _Changed Then
                ' Cleared first, so if a sprite throws mid-frame the flag stays off until it is
                ' set again.
                _Changed = False
                Dim ImgGra As Graphics = Graphics.FromImage(Back)
                ImgGra.Clear(_BkColor)
                ' Uses the sprites' own ordering, so later entries paint over earlier ones.
                SprList.Sort()
                For Each Spr As Sprite In SprList
                    If Spr.Bitmap IsNot Nothing Then
                        Spr.Update()
                        ImgGra.DrawImage(Spr.Bitmap, Spr.Left, Spr.Top)
                    End If
                Next
                ImgGra.Dispose()
                _PicGra.DrawImage(Back, 0, 0)
                _PicBox.Refresh()
            End If
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    Public Sub Add(ByRef Spr As Sprite)
        Try
            If Spr Is Nothing Then Exit Sub
            Spr.Viewport(_PicBox)
            SprList.Add(Spr)
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    Public Sub Resize(ByVal Width As Integer, ByVal Height As Integer)
        Try
            Rect.Width = Width
            Rect.Height = Height
            _PicBox.Width = Width
            _PicBox.Height = Height
            ' The Graphics and the back buffer are recreated, because the old ones keep the old
            ' dimensions. The old ones are released first.
            _PicGra.Dispose()
            _PicGra = _PicBox.CreateGraphics
            Back.Dispose()
            Back = New Bitmap(_PicBox.Width, _PicBox.Height)
            _Changed = True
        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same as change: the size is not touched, only a redraw is requested.
    ''' </summary>
    Public Sub Resize()
        _Changed = True
    End Sub
    Public Sub change()
        _Changed = True
    End Sub
End Class
