''' <summary>
''' Edits the program's display and picture options: ReadSetting copies each FHPsetting value into a
''' control, and btnOK_Click copies every control back and closes, while Cancel closes without
''' writing. SetCanvas builds a preview in PBox from four layered sprites on one Canvas, which
''' Timer1 refreshes on each tick. Rewrite repaints those layers from the current button colours,
''' grid fields and node layer, so the preview shows unsaved choices. Reset buttons load the
''' FHPsetting Ini defaults into the controls only; nothing is stored until OK.
''' </summary>
Public Class SettingForm
    ''' <summary>
    ''' Preview layers are created by SetCanvas and stay Nothing until it runs, which is why Rewrite
    ''' and numNode_ValueChanged test Canv before touching them.
    ''' </summary>
    Dim Pano As Sprite
    Dim PGrd As Sprite
    Dim Dmap As Sprite
    Dim Canv As Canvas
    Dim Nmap As NodeMap
    ''' <summary>
    ''' Points handed to Nmap.CreateNodes on every node interval change; they are built once and
    ''' never altered afterwards.
    ''' </summary>
    Dim DPlist As List(Of DrawMap.DrawP)
    ''' <summary>
    ''' Vertical pixel position of the row of points that the preview nodes are made from.
    ''' </summary>
    Const NodePos = 26

    Public Sub New()
        InitializeComponent()
        ' Attached here rather than with Handles; it still fires when ReadSetting assigns
        ' numNode.Value, but returns at once because Canv is still Nothing then.
        AddHandler numNode.ValueChanged, AddressOf numNode_ValueChanged
    End Sub

    Private Sub SettingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' ReadSetting must run before SetCanvas: the change events it raises all reach Rewrite
            ' or numNode_ValueChanged, which do nothing while Canv is Nothing, so the preview is
            ' drawn only once, from SetCanvas.
            ReadSetting()
            SetCanvas()
            ' Enabled only after the preview exists, since Timer1_Tick calls Canv.Update without
            ' checking for Nothing.
            Timer1.Enabled = True
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub
    Private Sub SettingForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stops the Canv.Update ticks once the form starts closing.
        Timer1.Enabled = False
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' NumericUpDown values are Decimal and are converted on assignment; if any line
            ' throws, the later settings are not written and Me.Close is skipped, so the form
            ' stays open.
            FHPsetting.ColorOnScreenBack = btnC1.BackColor
            FHPsetting.ColorOutScreenBack = btnC2.BackColor
            FHPsetting.ColorDrawline = btnC3.BackColor
            FHPsetting.ColorNode = btnC4.BackColor
            FHPsetting.ColorNodeLine = btnC5.BackColor
            FHPsetting.ColorGaid = btnC6.BackColor
            FHPsetting.GaidUse = chkGaid.Checked
            FHPsetting.GaidWidth = numGaidX.Value
            FHPsetting.GaidHeight = numGaidY.Value
            FHPsetting.NodeInterval = numNode.Value
            FHPsetting.PanoramaName = txtPanorama.Text
            FHPsetting.PictureName = txtPicture.Text
            FHPsetting.PictureNumber = numNumber.Value
            FHPsetting.PictureZoom = numZoom.Value
            FHPsetting.PictureOpacity = numOpoc.Value
            FHPsetting.PictureEffect = CmbEffect.SelectedIndex
            FHPsetting.PictureEffectStr = numEffect.Value
            FHPsetting.PictureSpeed = numSpeed.Value
            FHPsetting.PictureSpeedSub = cmbSpeed.SelectedIndex
            FHPsetting.PictureRed = numRed.Value
            FHPsetting.PictureGreen = numGreen.Value
            FHPsetting.PictureBlue = numBlue.Value
            FHPsetting.PictureSai = numS.Value
            FHPsetting.PictureType = ChkVar.Checked
            FHPsetting.PictureVarX = NumVarX.Value
            FHPsetting.PictureVarY = NumVarY.Value
            FHPsetting.PictureConnect = ChkConnect.Checked
            FHPsetting.PictureTransp = ChkTransp.Checked
            Me.Close()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub ReadSetting()
        Try
            ' Assigning a NumericUpDown a stored value outside its Minimum and Maximum throws; the
            ' catch then leaves every later control at its designer value.
            btnC1.BackColor = FHPsetting.ColorOnScreenBack
            btnC2.BackColor = FHPsetting.ColorOutScreenBack
            btnC3.BackColor = FHPsetting.ColorDrawline
            btnC4.BackColor = FHPsetting.ColorNode
            btnC5.BackColor = FHPsetting.ColorNodeLine
            btnC6.BackColor = FHPsetting.ColorGaid
            chkGaid.Checked = FHPsetting.GaidUse
            numGaidX.Value = FHPsetting.GaidWidth
            numGaidY.Value = FHPsetting.GaidHeight
            ' Called directly because setting Checked to the value it already has raises no
            ' CheckedChanged, so the enabled state of the grid fields would not otherwise be set.
            ChangeGaidCnt()
            numNode.Value = FHPsetting.NodeInterval
            txtPanorama.Text = FHPsetting.PanoramaName
            txtPicture.Text = FHPsetting.PictureName
            numNumber.Value = FHPsetting.PictureNumber
            numZoom.Value = FHPsetting.PictureZoom
            numOpoc.Value = FHPsetting.PictureOpacity
            CmbEffect.SelectedIndex = FHPsetting.PictureEffect
            numEffect.Value = FHPsetting.PictureEffectStr
            numSpeed.Value = FHPsetting.PictureSpeed
            cmbSpeed.SelectedIndex = FHPsetting.PictureSpeedSub
            numRed.Value = FHPsetting.PictureRed
            numGreen.Value = FHPsetting.PictureGreen
            numBlue.Value = FHPsetting.PictureBlue
            numS.Value = FHPsetting.PictureSai
            ChkVar.Checked = FHPsetting.PictureType
            NumVarX.Value = FHPsetting.PictureVarX
            NumVarY.Value = FHPsetting.PictureVarY
            ' Called directly for the same reason as ChangeGaidCnt: an unchanged ChkVar.Checked
            ' raises no event.
            ChangeVarCnt()
            ChkConnect.Checked = FHPsetting.PictureConnect
            ChkTransp.Checked = FHPsetting.PictureTransp
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub ColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnC6.Click, btnC5.Click, btnC4.Click, btnC3.Click, btnC2.Click, btnC1.Click
        Try
            ' sender is Object, so BackColor is resolved late-bound on whichever colour button was
            ' clicked; the dialog opens on that button's current colour.
            ClDialog.Color = sender.BackColor
            If ClDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only on OK does the button take the new colour and the preview redraw;
                ' cancelling changes nothing.
                sender.BackColor = ClDialog.Color
                Rewrite()
            End If
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub Rewrite()
        Try
            If Canv Is Nothing Then Exit Sub

            ' btnC2 colours the canvas behind the sprites, while btnC1 fills the Pano layer
            ' further down.
            Canv.BackColor = btnC2.BackColor

            ' Fresh pens are made on every redraw from the current button colours, so a changed
            ' colour takes effect at once.
            Nmap.Pen = New Pen(btnC5.BackColor, 1)
            Nmap.NodePen = New Pen(btnC4.BackColor, 1)
            Nmap.Draw()

            ' The grid layer is cleared even when the grid is off, so unchecking chkGaid removes
            ' the lines already drawn.
            PGrd.Clear()
            If chkGaid.Checked Then
                PGrd.GaidX = numGaidX.Value
                PGrd.GaidY = numGaidY.Value
                PGrd.Pen = New Pen(btnC6.BackColor, 1)
                ' The grid is laid out from the background layer's top-left corner.
                PGrd.DrawGaid(Pano.Left, Pano.Top)
            End If

            Dmap.Clear()
            Dmap.Pen = New Pen(btnC3.BackColor, 3)
            ' A sample stroke three pixels wide runs corner to corner, from the top-left of PBox
            ' to its bottom-right.
            Dmap.DrawLine(0, 0, PBox.Width, PBox.Height)

            Pano.Clear(btnC1.BackColor)
            ' Called last, after every layer has been redrawn.
            Canv.change()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the preview in PBox with the layers of the main canvas: background, guide, sample
    ''' stroke and nodes.
    ''' </summary>
    Private Sub SetCanvas()
        Try
            ' Each layer gets its own bitmap the size of PBox; Z sets the stacking of background
            ' 10, grid 15, stroke 30 and nodes 40.
            Canv = New Canvas(PBox)

            Pano = New Sprite
            Canv.Add(Pano)
            Pano.Bitmap = New Bitmap(PBox.Width, PBox.Height)
            Pano.Z = 10

            PGrd = New Sprite
            Canv.Add(PGrd)
            PGrd.Bitmap = New Bitmap(PBox.Width, PBox.Height)
            PGrd.Z = 15

            Dmap = New Sprite
            Canv.Add(Dmap)
            Dmap.Bitmap = New Bitmap(PBox.Width, PBox.Height)
            Dmap.Z = 30

            Nmap = New NodeMap
            Canv.Add(Nmap)
            Nmap.Bitmap = New Bitmap(PBox.Width, PBox.Height)
            Nmap.Z = 40

            ' The nodes are made from points one pixel apart across the preview, NodePos down.
            DPlist = New List(Of DrawMap.DrawP)
            ' The loop is inclusive, so a PBox 200 pixels wide gives 201 points, x from 0 to 200.
            For x As Integer = 0 To PBox.Width
                Dim dp As New DrawMap.DrawP
                dp.Point = New Point(x, NodePos)
                DPlist.Add(dp)
            Next
            ' Builds the nodes and draws the first preview, since no ValueChanged event occurs
            ' during SetCanvas.
            numNode_ValueChanged(numNode, EventArgs.Empty)
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub numNode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Canv Is Nothing Then Exit Sub
            ' The interval must be set before CreateNodes, which rebuilds the nodes from the same
            ' DPlist each time.
            Nmap.Interval = numNode.Value
            Nmap.CreateNodes(DPlist)
            Rewrite()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Canv.Update runs on each tick, independent of the Rewrite calls.
            Canv.Update()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub btnColorIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColorIni.Click
        Try
            ' Only the colour buttons change here; FHPsetting keeps its colours until OK is
            ' pressed.
            btnC1.BackColor = FHPsetting.IniColorOnScreenBack
            btnC2.BackColor = FHPsetting.IniColorOutScreenBack
            btnC3.BackColor = FHPsetting.IniColorDrawline
            btnC4.BackColor = FHPsetting.IniColorNode
            btnC5.BackColor = FHPsetting.IniColorNodeLine
            btnC6.BackColor = FHPsetting.IniColorGaid
            Rewrite()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub chkGaid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGaid.CheckedChanged
        Try
            ' Enables or disables the size fields first, then redraws the grid layer shown or
            ' cleared.
            ChangeGaidCnt()
            Rewrite()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub
    Private Sub ChangeGaidCnt()
        Try
            ' The size fields are only editable while the grid is on; their values are kept and
            ' still saved by OK either way.
            If chkGaid.Checked Then
                numGaidX.Enabled = True
                numGaidY.Enabled = True
            Else
                numGaidX.Enabled = False
                numGaidY.Enabled = False
            End If
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub numGaidX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numGaidX.ValueChanged
        Try
            ' Redraws the grid with the new width; before SetCanvas this returns without drawing.
            Rewrite()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub
    Private Sub numGaidY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numGaidY.ValueChanged
        Try
            Rewrite()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub btnGridIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridIni.Click
        Try
            ' Changing these values raises their own handlers, which already redraw; the explicit
            ' calls cover values that were already equal to the defaults.
            chkGaid.Checked = FHPsetting.IniGaidUse
            numGaidX.Value = FHPsetting.IniGaidWidth
            numGaidY.Value = FHPsetting.IniGaidHeight
            ChangeGaidCnt()
            Rewrite()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub btnNodeIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNodeIni.Click
        Try
            ' A changed value raises numNode_ValueChanged, which rebuilds the nodes; if unchanged,
            ' Rewrite simply redraws the existing ones.
            numNode.Value = FHPsetting.IniNodeInterval
            Rewrite()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub btnPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPicture.Click
        OpenFile(txtPicture)
    End Sub

    Private Sub btnPanorama_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanorama.Click
        OpenFile(txtPanorama)
    End Sub

    Private Sub OpenFile(ByVal txtBox As TextBox)
        Try
            ' One dialog serves both file fields; cancelling leaves the text box as it was.
            If OpenD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtBox.Text = OpenD1.FileName
            End If
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub btnIniNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIniNum.Click
        Try
            ' No Rewrite here, as none of these picture values feed the preview.
            numNumber.Value = FHPsetting.IniPictureNumber
            numZoom.Value = FHPsetting.IniPictureZoom
            numOpoc.Value = FHPsetting.IniPictureOpacity
            CmbEffect.SelectedIndex = FHPsetting.IniPictureEffect
            numEffect.Value = FHPsetting.IniPictureEffectStr
            numSpeed.Value = FHPsetting.IniPictureSpeed
            cmbSpeed.SelectedIndex = FHPsetting.IniPictureSpeedSub
            numRed.Value = FHPsetting.IniPictureRed
            numGreen.Value = FHPsetting.IniPictureGreen
            numBlue.Value = FHPsetting.IniPictureBlue
            numS.Value = FHPsetting.IniPictureSai
            ChkVar.Checked = FHPsetting.IniPictureType
            NumVarX.Value = FHPsetting.IniPictureVarX
            NumVarY.Value = FHPsetting.IniPictureVarY
            ChkConnect.Checked = FHPsetting.IniPictureConnect
            ChkTransp.Checked = FHPsetting.IniPictureTransp
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub cmbSpeed_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpeed.SelectedIndexChanged
        Try
            ' Index n above 0 sets the speed to 15 times 2 to the power n minus 1: index 1 gives
            ' 15, 2 gives 30, 3 gives 60. Index 0 leaves the speed as typed.
            If cmbSpeed.SelectedIndex > 0 Then
                numSpeed.Value = (2 ^ (cmbSpeed.SelectedIndex - 1)) * 15
            End If
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub numSpeed_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numSpeed.ValueChanged
        ' Uses the same formula as cmbSpeed_SelectedIndexChanged, so a value set from the list
        ' matches and the index stays; with index 2 (30), typing 45 resets the list to 0. For
        ' index 0 the formula gives 7.5, and setting index 0 makes cmbSpeed_SelectedIndexChanged
        ' do nothing, so the two handlers never loop.
        If numSpeed.Value <> (2 ^ (cmbSpeed.SelectedIndex - 1)) * 15 Then
            cmbSpeed.SelectedIndex = 0
        End If
    End Sub

    Private Sub ChkVar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkVar.CheckedChanged
        Try
            ' Applies the same enabling rule as ChangeVarCnt, but only when the checkbox actually
            ' changes.
            If ChkVar.Checked Then
                NumVarX.Enabled = True
                NumVarY.Enabled = True
            Else
                NumVarX.Enabled = False
                NumVarY.Enabled = False
            End If
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub ChangeVarCnt()
        Try
            ' The variation fields are editable only while ChkVar is checked; their values are
            ' still saved by OK either way.
            If ChkVar.Checked Then
                NumVarX.Enabled = True
                NumVarY.Enabled = True
            Else
                NumVarX.Enabled = False
                NumVarY.Enabled = False
            End If
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

End Class
