' Main drawing window: a stack of sprite layers is drawn on one canvas, and the mouse or arrow
' keys drive the picture sprite, whose position is the drawing point. Left-button drags draw into
' a DrawMap. A NodeMap builds nodes from that map's points and feeds the node settings dialog and
' the event command builder. SetCanvas must run first, from Load: it creates every layer, binds
' three of them to UndoRedo, and most other methods read those fields without a Nothing check.
' Each handler catches its own exceptions and sends them to LogKit, so a failure is logged and the
' UI keeps running.
Option Explicit On

Imports System.Drawing.Imaging

Imports System.IO
Imports System.Reflection
Imports System.Drawing.Drawing2D

Public Class MainForm

    ''' <summary>
    ''' Canvas on PictureBox1 that holds every sprite below; all redraws go through its change
    ''' method.
    ''' </summary>
    Private Canv As Canvas
    ''' <summary>
    ''' Picture sprite the user moves; its X, Y and Location are the pen position for drawing and
    ''' for the status bar.
    ''' </summary>
    Private Pict As Sprite
    ''' <summary>
    ''' Screen-sized background layer; its Left and Top are the origin for the grid, for node
    ''' offsets and for the shown coordinates.
    ''' </summary>
    Private Pano As Sprite
    ''' <summary>
    ''' Layer that collects drawn strokes; its PointList is the input for node creation.
    ''' </summary>
    Private Dmap As DrawMap
    ''' <summary>
    ''' Node layer built from Dmap's points; many handlers rebuild it on demand when its NodeBox is
    ''' empty.
    ''' </summary>
    Private Nmap As NodeMap
    ''' <summary>
    ''' Grid layer, redrawn from the Pano origin when the grid setting is on and cleared when it is
    ''' off.
    ''' </summary>
    Private PGrd As Sprite
    ''' <summary>
    ''' Preview layer for the line tool, drawn with a dotted pen and cleared on every move and on
    ''' release.
    ''' </summary>
    Private Prev As Sprite
    ''' <summary>
    ''' Current tool, kept in step with the toolbar checks: 0 moves only, 1 draws on every drag
    ''' move, 2 previews a line and commits it on release.
    ''' </summary>
    Private Mode As Integer

#Region "イベント"

    Private Sub mmOpenPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmOpenPic.Click
        OpenFilePic()
    End Sub

    Private Sub mmOpenEn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmOpenEn.Click
        OpenFilePano()
    End Sub

    Private Sub mmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmClose.Click
        Me.Close()
    End Sub

    Private Sub mmUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmUndo.Click
        Undo()
    End Sub

    Private Sub mmRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmRedo.Click
        Redo()
    End Sub

    Private Sub mmPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmPoint.Click
        usePoint()
    End Sub

    Private Sub mmPen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmPen.Click
        usePen()
    End Sub

    Private Sub mmLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmLine.Click
        useLine()
    End Sub

    Private Sub mmNode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmNode.Click
        MakeNode()
    End Sub

    Private Sub mmEvent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmEvent.Click
        MakeEvent()
    End Sub

    Private Sub mmAllDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmAllDelete.Click
        AllDelete()
    End Sub

    Private Sub mmNodeSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmNodeSetting.Click
        showNodeSetting()
    End Sub

    Private Sub mmAppsetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmAppsetting.Click
        ShowSetting()
    End Sub

    Private Sub mmVer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmVer.Click
        Try
            AboutBox.ShowDialog()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub mmHelpfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmHelpfile.Click
        Try
            ' Dir returns an empty string when the path does not exist, so the user gets a message
            ' instead of an error from ShowHelp.
            If Dir(GetAppPath() & "\FreeHandPicture.chm") = "" Then
                MsgBox("ヘルプファイルが見つかりません。")
                Exit Sub
            End If
            System.Windows.Forms.Help.ShowHelp(Me, GetAppPath() & "\FreeHandPicture.chm")
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub tbOpPict_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOpPict.Click
        OpenFilePic()
    End Sub

    Private Sub tbOpEn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOpEn.Click
        OpenFilePano()
    End Sub

    Private Sub tbPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPoint.Click
        usePoint()
    End Sub

    Private Sub tbPen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPen.Click
        usePen()
    End Sub

    Private Sub tbLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbLine.Click
        useLine()
    End Sub

    Private Sub tbDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDel.Click
        AllDelete()
    End Sub

    Private Sub tbNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNode.Click
        MakeNode()
    End Sub

    Private Sub tbCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCommand.Click
        MakeEvent()
    End Sub

    Private Sub tbNodeSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNodeSet.Click
        showNodeSetting()
    End Sub

    Private Sub tbSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSet.Click
        ShowSetting()
    End Sub

    Private Sub tbUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbUndo.Click
        Undo()
    End Sub

    Private Sub tbRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRedo.Click
        Redo()
    End Sub

#End Region

#Region "処理"

    ''' <summary>
    ''' Loads a picture file into the existing Pict sprite rather than creating a new one, so the
    ''' layer keeps its place in the canvas and its UndoRedo binding.
    ''' </summary>
    Private Sub OpenFilePic()
        Try
            If OpenD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Transparency is set before Filename is assigned, in the same order as SetCanvas
                ' and the drop handler; the sprite is then centred and given Z 20 again.
                Pict.BackTransparent = FHPsetting.PictureTransp
                Pict.Filename = OpenD1.FileName
                Pict.OxyCenter()
                Pict.Z = 20

                Canv.change()
            End If
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same open dialog as OpenFilePic; after loading, it reapplies the Center,
    ''' FxWidth/FxHeight, Fixed and Z values that SetCanvas gives Pano, so a loaded image takes the
    ''' same settings as the start-up background.
    ''' </summary>
    Private Sub OpenFilePano()
        Try
            If OpenD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Pano.Filename = OpenD1.FileName
                Pano.Center = True
                Pano.FxWidth = FHPsetting.ScreenWidth
                Pano.FxHeight = FHPsetting.ScreenHeight
                Pano.Fixed = True
                Pano.Z = 10
                Canv.change()
            End If
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The three tool methods each set Mode and check exactly one of the three toolbar buttons;
    ''' AllDelete and MakeNode call usePoint to drop back to moving only.
    ''' </summary>
    Private Sub usePoint()
        Try
            Mode = 0
            tbPoint.Checked = True
            tbPen.Checked = False
            tbLine.Checked = False
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub usePen()
        Try
            Mode = 1
            tbPoint.Checked = False
            tbPen.Checked = True
            tbLine.Checked = False
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub useLine()
        Try
            Mode = 2
            tbPoint.Checked = False
            tbPen.Checked = False
            tbLine.Checked = True
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>全削除</summary>
    Private Sub AllDelete()
        Try
            If MessageBox.Show("これまでの変更はすべて取り消されますが、よろしいですか？", _
                                "確認", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                                    Windows.Forms.DialogResult.No Then Exit Sub
            ' Dmap, Nmap and UndoRedo keep the same objects after this and are used again on the
            ' next stroke, so no layer is recreated or re-added here; answering No leaves
            ' everything untouched.
            Dmap.Dispose()
            Nmap.Dispose()
            UndoRedo.Dispose()
            Canv.change()
            usePoint()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>ノード作成</summary>
    Private Sub MakeNode()
        Dim exp As Exception
        Try
            ' The prompt appears only when nodes already exist; on a first build there is nothing
            ' to confirm.
            If Nmap.NodeBox.Count > 0 Then
                If MessageBox.Show("ノードを再構築しますか？", _
                    "確認", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                        Windows.Forms.DialogResult.No Then Exit Sub
            End If

            ' The node name is the picture file name without folder or extension, so
            ' "C:\img\hero.png" gives "hero".
            Nmap.Filename = System.IO.Path.GetFileNameWithoutExtension(Pict.Filename)
            Nmap.CreateNodes(Dmap.PointList)
            Canv.change()

            usePoint()

        Catch exp
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>イベント生成</summary>
    Private Sub MakeEvent()
        ' Builds nodes first if none exist, the same way MakeNode does; if the point list still
        ' yields no nodes, no command is made and no message is shown.
        Dim exp As Exception
        Try
            If Nmap.NodeBox.Count = 0 Then
                Nmap.Filename = System.IO.Path.GetFileNameWithoutExtension(Pict.Filename)
                Nmap.CreateNodes(Dmap.PointList)
                Canv.change()
            End If

            If Nmap.NodeBox.Count > 0 Then
                EventComand.MakeComand(Nmap.NodeBox)
                MsgBox("イベントコマンドをクリップボードにコピーしました")
            End If

        Catch exp
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>ノード設定画面表示</summary>
    Private Sub showNodeSetting()
        Dim exp As Exception
        Try
            ' Nodes are built on demand so the dialog always has something to edit; the file name
            ' is then set again so it follows the current picture even when nodes already existed.
            If Nmap.NodeBox.Count = 0 Then
                Nmap.Filename = System.IO.Path.GetFileNameWithoutExtension(Pict.Filename)
                Nmap.CreateNodes(Dmap.PointList)
                Canv.change()
            End If
            Nmap.Filename = System.IO.Path.GetFileNameWithoutExtension(Pict.Filename)
            NodeSetForm.Setting(Nmap)

            NodeSetForm.ShowInTaskbar = False
            ' ShowDialog is modal, so Activate runs only after the dialog has closed.
            NodeSetForm.ShowDialog()
            NodeSetForm.Activate()

        Catch exp
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>初期設定</summary>
    Private Sub ShowSetting()
        ' The settings are reapplied whatever way the dialog closes: setNodeIni copies node
        ' defaults into Nmap, then Rewrite redraws every layer with the new colours and sizes.
        Try
            SettingForm.ShowInTaskbar = False
            SettingForm.ShowDialog()
            setNodeIni()
            Rewrite()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>アンドゥ</summary>
    Private Sub Undo()
        ' UndoRedo works on the DrawMap, NodeMap and picture registered in SetCanvas; Rewrite then
        ' redraws them because those layers may have changed.
        Try
            UndoRedo.Undo()
            Rewrite()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>リドゥ</summary>
    Private Sub Redo()
        Try
            UndoRedo.Redo()
            Rewrite()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>座標表示</summary>
    Private Sub ShowCoord()
        Try
            ' Called from the timer before SetCanvas may have run, so a missing picture is skipped
            ' quietly.
            If Pict Is Nothing Then Exit Sub

            If Not PictureBox1.Enabled Then
                Status2.Text = String.Empty
                Exit Sub
            End If
            ' Coordinates are shown relative to the background: Pict at (120,80) with Pano at
            ' (20,10) shows "{X=100,Y=70}".
            Dim tmpPoint As New Point
            tmpPoint.X = Pict.X - Pano.X
            tmpPoint.Y = Pict.Y - Pano.Y
            Status2.Text = tmpPoint.ToString
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>ファイル名表示</summary>
    Private Sub ShowFname()
        Try
            If Pict Is Nothing Then Exit Sub
            Dim tmpP As String = Pict.Filename
            ' Long paths keep their last 20 characters: a 25-character path shows as "..." plus
            ' its last 20, 23 characters in all.
            If tmpP.Length = 0 Then
                tmpP = "(Empty...)"
            ElseIf tmpP.Length > 20 Then
                tmpP = "..." & Microsoft.VisualBasic.Right(tmpP, 20)
            End If
            Status1.Text = tmpP
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

#End Region

#Region "基本機能"

    ''' <summary>
    ''' Periodic refresh: the canvas is updated on each tick and the status bar follows the current
    ''' picture name and position.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Canv.Update()
            ShowFname()
            ShowCoord()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ByRef is not needed by the body; the sprite is passed straight to the canvas.
    ''' </summary>
    Private Sub Add(ByRef Spr As Sprite)
        Try
            Canv.Add(Spr)
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Public entry so code outside this form can ask for a redraw.
    ''' </summary>
    Public Sub Change()
        Try
            Canv.change()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

#End Region

#Region "フォームイベント"

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            LogKit.Write(MethodInfo.GetCurrentMethod(), "開始")

            ' Settings load first because SetCanvas reads every size, colour and file name from
            ' them.
            FHPsetting.Load()

            Me.Width = 646
            Me.Height = 588

            SetCanvas()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each layer is created only while its field is Nothing, so a second call adds no duplicate
    ''' sprites; every sprite is added to the canvas before its bitmap and properties are set.
    ''' </summary>
    Private Sub SetCanvas()
        Dim g As Graphics
        Try
            PictureBox1.Width = FHPsetting.CanvasWidth
            PictureBox1.Height = FHPsetting.CanvasHeight

            PictureBox1.AllowDrop = True

            If Canv Is Nothing Then
                Canv = New Canvas(PictureBox1)
                Canv.BackColor = FHPsetting.ColorOutScreenBack
            End If

            If Pano Is Nothing Then
                Pano = New Sprite
                Add(Pano)
                ' Pano is sized to the screen setting, while the grid, drawing, preview and node
                ' layers use the larger canvas size.
                Pano.Bitmap = New Bitmap(FHPsetting.ScreenWidth, FHPsetting.ScreenHeight)
                Pano.Clear(FHPsetting.ColorOnScreenBack)
                Pano.Center = True
                Pano.FxWidth = FHPsetting.ScreenWidth
                Pano.FxHeight = FHPsetting.ScreenHeight
                Pano.Z = 10
                Pano.Fixed = True
                If FHPsetting.PanoramaName.Length > 0 Then
                    Pano.Filename = FHPsetting.PanoramaName
                End If
            End If

            If PGrd Is Nothing Then
                PGrd = New Sprite()
                Add(PGrd)
                PGrd.Bitmap = New Bitmap(FHPsetting.CanvasWidth, FHPsetting.CanvasHeight)
                PGrd.GaidX = FHPsetting.GaidWidth
                PGrd.GaidY = FHPsetting.GaidHeight
                PGrd.Pen = New Pen(FHPsetting.ColorGaid, 1)
                ' The grid is drawn from the background origin so its lines match the screen area;
                ' when the grid is off it is still created, then cleared, so Rewrite can draw on
                ' it later.
                PGrd.DrawGaid(Pano.Left, Pano.Top)
                PGrd.Z = 15
                If Not FHPsetting.GaidUse Then
                    PGrd.Clear()
                End If
            End If

            If Pict Is Nothing Then
                Pict = New Sprite
                Add(Pict)
                Pict.BackTransparent = FHPsetting.PictureTransp
                If FHPsetting.PictureName.Length > 0 Then
                    Pict.Filename = FHPsetting.PictureName
                End If
                ' When no picture is set or the load gives no bitmap, a 48 by 48 red box with
                ' crossed diagonals stands in so the pen position is still visible.
                If Pict.Bitmap Is Nothing Then
                    Pict.Bitmap = New Bitmap(48, 48)
                    g = Graphics.FromImage(Pict.Bitmap)
                    g.DrawRectangle(Pens.Red, 0, 0, 47, 47)
                    g.DrawLine(Pens.Red, 0, 0, 47, 47)
                    g.DrawLine(Pens.Red, 0, 47, 47, 0)
                    g.Dispose()
                End If
                ' Z values given here are 10 background, 15 grid, 20 picture, 30 drawing, 35
                ' preview and 40 nodes.
                Pict.Z = 20
                Pict.OxyCenter()
            End If

            If Dmap Is Nothing Then
                Dmap = New DrawMap()
                Add(Dmap)
                Dmap.Bitmap = New Bitmap(FHPsetting.CanvasWidth, FHPsetting.CanvasHeight)
                Dmap.Pen = New Pen(FHPsetting.ColorDrawline, 3)
                Dmap.Z = 30
            End If

            If Prev Is Nothing Then
                Prev = New Sprite()
                Add(Prev)
                Prev.Z = 35
                Prev.Bitmap = New Bitmap(FHPsetting.CanvasWidth, FHPsetting.CanvasHeight)
                Dim wp As New Pen(FHPsetting.ColorDrawline, 3)
                wp.DashStyle = Drawing2D.DashStyle.Dot
                Prev.Pen = wp
            End If

            If Nmap Is Nothing Then
                Nmap = New NodeMap()
                Add(Nmap)
                Nmap.Bitmap = New Bitmap(FHPsetting.CanvasWidth, FHPsetting.CanvasHeight)
                Nmap.Pen = New Pen(FHPsetting.ColorNodeLine, 1)
                Nmap.NodePen = New Pen(FHPsetting.ColorNode, 1)
                Nmap.Z = 40
                ' Node offsets are taken from the background origin at creation; setNodeIni runs
                ' here because it exits while Nmap is Nothing.
                Nmap.Etop = Pano.Top
                Nmap.Eleft = Pano.Left
                Nmap.Interval = FHPsetting.NodeInterval
                setNodeIni()
            End If

            ' UndoRedo is bound only after all three layers exist, so Undo and Redo always refer
            ' to the same objects as the form fields.
            UndoRedo.setDrawMap(Dmap)
            UndoRedo.setNodeMap(Nmap)
            UndoRedo.setPicture(Pict)

            Canv.change()

        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The Finally block writes the end entry to the log even when saving the settings
            ' fails.
            FHPsetting.Save()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        Finally
            LogKit.Write(MethodInfo.GetCurrentMethod(), "終了")
        End Try
    End Sub

    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If Canv Is Nothing Then Exit Sub
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the left button acts; in a drawing mode an undo point is opened only if the pointer is
    ''' over the picture, and the same test in MouseUp decides whether that step is recorded.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        Try
            If Pict Is Nothing Then Exit Sub
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Pict.MouseDown()
                Nmap.MouseDown()
                If Mode > 0 Then
                    If Pict.OnMouse() Then UndoRedo.Setup()
                    ' Starts a stroke at the picture position; in line mode this is the fixed
                    ' start point the preview reads.
                    Dmap.Setup(Pict.X, Pict.Y)
                End If
                Canv.change()
            End If

        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Try
            If Pict Is Nothing Then Exit Sub
            ' sender is late-bound; while a button is held the picture box captures the mouse, so
            ' this branch runs only during a drag.
            If sender.Capture = True Then
                Pict.MouseMove()
                Nmap.MouseMove()
                If Mode = 1 Then Dmap.Draw(Pict.Location)
                If Mode = 2 Then
                    ' The preview is cleared before each redraw so only one dotted line, from the
                    ' stroke start to the current position, is ever visible.
                    Prev.Clear()
                    Prev.DrawLine(Dmap.StPoint, Pict.Location)
                End If
                Canv.change()
            End If

        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Try
            If Pict Is Nothing Then Exit Sub
            ' This runs for any button, while MouseDown acts on the left button only, so the tools
            ' below act on a left release alone.
            Pict.MouseUp()
            Nmap.MouseUp()
            If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
            If Mode = 2 Then
                ' In line mode the preview is dropped and the end point goes to Dmap once, on
                ' release.
                Prev.Clear()
                Dmap.Draw(Pict.Location)
                Canv.change()
            End If
            If Mode > 0 Then
                If Pict.OnMouse Then UndoRedo.Add()
            End If
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub PictureBox1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox1.DragEnter
        Try
            If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
                e.Effect = DragDropEffects.Copy
            Else

                e.Effect = DragDropEffects.None

            End If

        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub PictureBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox1.DragDrop
        Try
            ' Only the first dropped file is used; the last three characters of its name,
            ' lowercased, must appear in the listed extensions, so "photo.PNG" gives "png" and is
            ' accepted while "a.jpg" gives "jpg" and is ignored.
            Dim StArray() As String = e.Data.GetData(DataFormats.FileDrop), tmpFN As String, FExt As String
            tmpFN = StArray(0)
            FExt = Microsoft.VisualBasic.Right(tmpFN, 3).ToLower
            If Not "png/bmp/xyz".Contains(FExt) Then Exit Sub

            ' Dropping onto the background replaces the background image; dropping anywhere else
            ' loads the picture, creating Pict if needed.
            If Pano.OnMouse Then
                Pano.Filename = StArray(0)
            Else
                If Pict Is Nothing Then
                    Pict = New Sprite
                    Add(Pict)
                End If

                Pict.BackTransparent = FHPsetting.PictureTransp
                Pict.Filename = StArray(0)
                Pict.Z = 20
                Pict.OxyCenter()
            End If
            Canv.change()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        Try
            ' A double click opens node settings only while the pointer is over the node layer.
            If Nmap.OnMouse Then
                showNodeSetting()
            End If
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>描画再設定</summary>
    Private Sub Rewrite()
        ' Reapplies every setting to the existing layers without recreating them: pens are rebuilt
        ' from the current colours and the drawing and node layers redraw with them.
        Dim wp As Pen
        Try
            Nmap.Interval = FHPsetting.NodeInterval

            Canv.BackColor = FHPsetting.ColorOutScreenBack

            wp = New Pen(FHPsetting.ColorDrawline, 3)
            wp.DashStyle = Drawing2D.DashStyle.Dot
            Prev.Pen = wp

            Dmap.Pen = New Pen(FHPsetting.ColorDrawline, 3)
            Dmap.ReWrite()

            Nmap.Pen = New Pen(FHPsetting.ColorNodeLine, 1)
            Nmap.NodePen = New Pen(FHPsetting.ColorNode, 1)
            Nmap.Draw()

            ' The grid is always cleared first, so turning the setting off removes it and turning
            ' it on draws it afresh at the current spacing.
            PGrd.Clear()
            If FHPsetting.GaidUse Then
                PGrd.GaidX = FHPsetting.GaidWidth
                PGrd.GaidY = FHPsetting.GaidHeight
                PGrd.Pen = New Pen(FHPsetting.ColorGaid, 1)
                PGrd.DrawGaid(Pano.Left, Pano.Top)
            End If

            ' Only an empty background is repainted in the screen colour; a loaded image is kept.
            If Pano.Filename = "" Then Pano.Clear(FHPsetting.ColorOnScreenBack)

            Pict.BackTransparent = FHPsetting.PictureTransp

            ' A picture with no file takes the file name from the settings and is recentred; a
            ' loaded picture keeps its place.
            If Pict.Filename = "" Then
                Pict.Filename = FHPsetting.PictureName
                Pict.OxyCenter()
            End If
            Canv.change()
        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    ''' <summary>初期設定の時ノードを設定する</summary>
    Private Sub setNodeIni()
        Try
            If Nmap Is Nothing Then Exit Sub
            Nmap.Filename = System.IO.Path.GetFileNameWithoutExtension(FHPsetting.PictureName)
            ' CByte throws when the setting is below 0 or above 255; the catch logs it and every
            ' assignment after that line is skipped.
            Nmap.Number = CByte(FHPsetting.PictureNumber)
            Nmap.Type = FHPsetting.PictureType
            Nmap.VX = FHPsetting.PictureVarX
            Nmap.VY = FHPsetting.PictureVarY
            Nmap.Connect = FHPsetting.PictureConnect
            Nmap.Transp = FHPsetting.PictureTransp
            Nmap.Zoom = FHPsetting.PictureZoom
            Nmap.Opacity = FHPsetting.PictureOpacity
            Nmap.R = FHPsetting.PictureRed
            Nmap.G = FHPsetting.PictureGreen
            Nmap.B = FHPsetting.PictureBlue
            Nmap.S = FHPsetting.PictureSai
            Nmap.Effect = CByte(FHPsetting.PictureEffect)
            Nmap.Str = FHPsetting.PictureEffectStr
            Nmap.Speed = FHPsetting.PictureSpeed

        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

    Private Shared Function GetAppPath() As String
        ' Folder of the running assembly, used to find the help file beside the program.
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

#End Region

#Region "キーコントロール"
    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Arrow keys nudge the picture by one pixel; Up lowers Y because screen Y grows
            ' downward, and each step redraws at once.
            If e.KeyCode = Keys.Right Then
                Pict.X += 1
                Canv.change()
            End If
            If e.KeyCode = Keys.Left Then
                Pict.X -= 1
                Canv.change()
            End If

            If e.KeyCode = Keys.Up Then
                Pict.Y -= 1
                Canv.change()
            End If
            If e.KeyCode = Keys.Down Then
                Pict.Y += 1
                Canv.change()
            End If

        Catch exp As Exception
            LogKit.Write(MethodInfo.GetCurrentMethod(), exp.Message)
        End Try
    End Sub

#End Region


End Class
