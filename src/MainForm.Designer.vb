<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mmFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mmOpenPic = New System.Windows.Forms.ToolStripMenuItem
        Me.mmOpenEn = New System.Windows.Forms.ToolStripMenuItem
        Me.mmClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mmEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mmUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.mmRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mmPoint = New System.Windows.Forms.ToolStripMenuItem
        Me.mmPen = New System.Windows.Forms.ToolStripMenuItem
        Me.mmLine = New System.Windows.Forms.ToolStripMenuItem
        Me.mmRun = New System.Windows.Forms.ToolStripMenuItem
        Me.mmNode = New System.Windows.Forms.ToolStripMenuItem
        Me.mmEvent = New System.Windows.Forms.ToolStripMenuItem
        Me.mmAllDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mmSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mmAppsetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mmNodeSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mmHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mmHelpfile = New System.Windows.Forms.ToolStripMenuItem
        Me.mmVer = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tbOpPict = New System.Windows.Forms.ToolStripButton
        Me.tbOpEn = New System.Windows.Forms.ToolStripButton
        Me.ts1 = New System.Windows.Forms.ToolStripSeparator
        Me.tbPoint = New System.Windows.Forms.ToolStripButton
        Me.tbPen = New System.Windows.Forms.ToolStripButton
        Me.tbLine = New System.Windows.Forms.ToolStripButton
        Me.ts2 = New System.Windows.Forms.ToolStripSeparator
        Me.tbNode = New System.Windows.Forms.ToolStripButton
        Me.tbCommand = New System.Windows.Forms.ToolStripButton
        Me.ts3 = New System.Windows.Forms.ToolStripSeparator
        Me.tbUndo = New System.Windows.Forms.ToolStripButton
        Me.tbRedo = New System.Windows.Forms.ToolStripButton
        Me.tbDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tbNodeSet = New System.Windows.Forms.ToolStripButton
        Me.tbSet = New System.Windows.Forms.ToolStripButton
        Me.OpenD1 = New System.Windows.Forms.OpenFileDialog
        Me.Sbar = New System.Windows.Forms.StatusStrip
        Me.Status1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Status2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Sbar.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmFile, Me.mmEdit, Me.mmRun, Me.mmSetting, Me.mmHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(640, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mmFile
        '
        Me.mmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmOpenPic, Me.mmOpenEn, Me.mmClose})
        Me.mmFile.Name = "mmFile"
        Me.mmFile.Size = New System.Drawing.Size(85, 22)
        Me.mmFile.Text = "ファイル(&F)"
        '
        'mmOpenPic
        '
        Me.mmOpenPic.Image = CType(resources.GetObject("mmOpenPic.Image"), System.Drawing.Image)
        Me.mmOpenPic.ImageTransparentColor = System.Drawing.Color.White
        Me.mmOpenPic.Name = "mmOpenPic"
        Me.mmOpenPic.Size = New System.Drawing.Size(191, 22)
        Me.mmOpenPic.Text = "ピクチャーを開く(&O)"
        '
        'mmOpenEn
        '
        Me.mmOpenEn.Image = CType(resources.GetObject("mmOpenEn.Image"), System.Drawing.Image)
        Me.mmOpenEn.ImageTransparentColor = System.Drawing.Color.White
        Me.mmOpenEn.Name = "mmOpenEn"
        Me.mmOpenEn.Size = New System.Drawing.Size(191, 22)
        Me.mmOpenEn.Text = "遠景を開く(&E)"
        '
        'mmClose
        '
        Me.mmClose.Name = "mmClose"
        Me.mmClose.Size = New System.Drawing.Size(191, 22)
        Me.mmClose.Text = "終了(&X)"
        '
        'mmEdit
        '
        Me.mmEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmUndo, Me.mmRedo, Me.ToolStripMenuItem1, Me.mmPoint, Me.mmPen, Me.mmLine})
        Me.mmEdit.Name = "mmEdit"
        Me.mmEdit.Size = New System.Drawing.Size(61, 22)
        Me.mmEdit.Text = "編集(E)"
        '
        'mmUndo
        '
        Me.mmUndo.Image = CType(resources.GetObject("mmUndo.Image"), System.Drawing.Image)
        Me.mmUndo.ImageTransparentColor = System.Drawing.Color.White
        Me.mmUndo.Name = "mmUndo"
        Me.mmUndo.Size = New System.Drawing.Size(165, 22)
        Me.mmUndo.Text = "元に戻す(&U)"
        '
        'mmRedo
        '
        Me.mmRedo.Image = CType(resources.GetObject("mmRedo.Image"), System.Drawing.Image)
        Me.mmRedo.ImageTransparentColor = System.Drawing.Color.White
        Me.mmRedo.Name = "mmRedo"
        Me.mmRedo.Size = New System.Drawing.Size(165, 22)
        Me.mmRedo.Text = "やり直し(R)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(162, 6)
        '
        'mmPoint
        '
        Me.mmPoint.Image = CType(resources.GetObject("mmPoint.Image"), System.Drawing.Image)
        Me.mmPoint.ImageTransparentColor = System.Drawing.Color.White
        Me.mmPoint.Name = "mmPoint"
        Me.mmPoint.Size = New System.Drawing.Size(165, 22)
        Me.mmPoint.Text = "選択(&C)"
        '
        'mmPen
        '
        Me.mmPen.Image = CType(resources.GetObject("mmPen.Image"), System.Drawing.Image)
        Me.mmPen.ImageTransparentColor = System.Drawing.Color.White
        Me.mmPen.Name = "mmPen"
        Me.mmPen.Size = New System.Drawing.Size(165, 22)
        Me.mmPen.Text = "ペンツール(&P)"
        '
        'mmLine
        '
        Me.mmLine.Image = CType(resources.GetObject("mmLine.Image"), System.Drawing.Image)
        Me.mmLine.ImageTransparentColor = System.Drawing.Color.White
        Me.mmLine.Name = "mmLine"
        Me.mmLine.Size = New System.Drawing.Size(165, 22)
        Me.mmLine.Text = "ラインツール(&L)"
        '
        'mmRun
        '
        Me.mmRun.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmNode, Me.mmEvent, Me.mmAllDelete})
        Me.mmRun.Name = "mmRun"
        Me.mmRun.Size = New System.Drawing.Size(62, 22)
        Me.mmRun.Text = "実行(&R)"
        '
        'mmNode
        '
        Me.mmNode.Image = CType(resources.GetObject("mmNode.Image"), System.Drawing.Image)
        Me.mmNode.ImageTransparentColor = System.Drawing.Color.White
        Me.mmNode.Name = "mmNode"
        Me.mmNode.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mmNode.Size = New System.Drawing.Size(235, 22)
        Me.mmNode.Text = "ノード作成(&N)"
        '
        'mmEvent
        '
        Me.mmEvent.Image = CType(resources.GetObject("mmEvent.Image"), System.Drawing.Image)
        Me.mmEvent.ImageTransparentColor = System.Drawing.Color.White
        Me.mmEvent.Name = "mmEvent"
        Me.mmEvent.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mmEvent.Size = New System.Drawing.Size(235, 22)
        Me.mmEvent.Text = "イベントコマンド生成(&E)"
        '
        'mmAllDelete
        '
        Me.mmAllDelete.Image = CType(resources.GetObject("mmAllDelete.Image"), System.Drawing.Image)
        Me.mmAllDelete.ImageTransparentColor = System.Drawing.Color.White
        Me.mmAllDelete.Name = "mmAllDelete"
        Me.mmAllDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mmAllDelete.Size = New System.Drawing.Size(235, 22)
        Me.mmAllDelete.Text = "全削除(D)"
        '
        'mmSetting
        '
        Me.mmSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmAppsetting, Me.mmNodeSetting})
        Me.mmSetting.Name = "mmSetting"
        Me.mmSetting.Size = New System.Drawing.Size(62, 22)
        Me.mmSetting.Text = "設定(&S)"
        '
        'mmAppsetting
        '
        Me.mmAppsetting.Image = CType(resources.GetObject("mmAppsetting.Image"), System.Drawing.Image)
        Me.mmAppsetting.ImageTransparentColor = System.Drawing.Color.White
        Me.mmAppsetting.Name = "mmAppsetting"
        Me.mmAppsetting.Size = New System.Drawing.Size(214, 22)
        Me.mmAppsetting.Text = "アプリケーション設定(&S)"
        '
        'mmNodeSetting
        '
        Me.mmNodeSetting.Image = CType(resources.GetObject("mmNodeSetting.Image"), System.Drawing.Image)
        Me.mmNodeSetting.ImageTransparentColor = System.Drawing.Color.White
        Me.mmNodeSetting.Name = "mmNodeSetting"
        Me.mmNodeSetting.Size = New System.Drawing.Size(214, 22)
        Me.mmNodeSetting.Text = "ノード管理画面(&N)"
        '
        'mmHelp
        '
        Me.mmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmHelpfile, Me.mmVer})
        Me.mmHelp.Name = "mmHelp"
        Me.mmHelp.Size = New System.Drawing.Size(75, 22)
        Me.mmHelp.Text = "ヘルプ(&H)"
        '
        'mmHelpfile
        '
        Me.mmHelpfile.Name = "mmHelpfile"
        Me.mmHelpfile.Size = New System.Drawing.Size(178, 22)
        Me.mmHelpfile.Text = "ヘルプ(&H)"
        '
        'mmVer
        '
        Me.mmVer.Name = "mmVer"
        Me.mmVer.Size = New System.Drawing.Size(178, 22)
        Me.mmVer.Text = "バージョン情報(&A)"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbOpPict, Me.tbOpEn, Me.ts1, Me.tbPoint, Me.tbPen, Me.tbLine, Me.ts2, Me.tbNode, Me.tbCommand, Me.ts3, Me.tbUndo, Me.tbRedo, Me.tbDel, Me.ToolStripSeparator1, Me.tbNodeSet, Me.tbSet})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 26)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(640, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ノード作成"
        '
        'tbOpPict
        '
        Me.tbOpPict.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbOpPict.Image = CType(resources.GetObject("tbOpPict.Image"), System.Drawing.Image)
        Me.tbOpPict.ImageTransparentColor = System.Drawing.Color.White
        Me.tbOpPict.Name = "tbOpPict"
        Me.tbOpPict.Size = New System.Drawing.Size(23, 22)
        Me.tbOpPict.Text = "ピクチャーを開く"
        '
        'tbOpEn
        '
        Me.tbOpEn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbOpEn.Image = CType(resources.GetObject("tbOpEn.Image"), System.Drawing.Image)
        Me.tbOpEn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbOpEn.Name = "tbOpEn"
        Me.tbOpEn.Size = New System.Drawing.Size(23, 22)
        Me.tbOpEn.Text = "遠景を開く"
        '
        'ts1
        '
        Me.ts1.Name = "ts1"
        Me.ts1.Size = New System.Drawing.Size(6, 25)
        '
        'tbPoint
        '
        Me.tbPoint.Checked = True
        Me.tbPoint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbPoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbPoint.Image = CType(resources.GetObject("tbPoint.Image"), System.Drawing.Image)
        Me.tbPoint.ImageTransparentColor = System.Drawing.Color.White
        Me.tbPoint.Name = "tbPoint"
        Me.tbPoint.Size = New System.Drawing.Size(23, 22)
        Me.tbPoint.Text = "選択"
        '
        'tbPen
        '
        Me.tbPen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbPen.Image = CType(resources.GetObject("tbPen.Image"), System.Drawing.Image)
        Me.tbPen.ImageTransparentColor = System.Drawing.Color.White
        Me.tbPen.Name = "tbPen"
        Me.tbPen.Size = New System.Drawing.Size(23, 22)
        Me.tbPen.Text = "ペンツール"
        '
        'tbLine
        '
        Me.tbLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbLine.Image = CType(resources.GetObject("tbLine.Image"), System.Drawing.Image)
        Me.tbLine.ImageTransparentColor = System.Drawing.Color.White
        Me.tbLine.Name = "tbLine"
        Me.tbLine.Size = New System.Drawing.Size(23, 22)
        Me.tbLine.Text = "ラインツール"
        '
        'ts2
        '
        Me.ts2.Name = "ts2"
        Me.ts2.Size = New System.Drawing.Size(6, 25)
        '
        'tbNode
        '
        Me.tbNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNode.Image = CType(resources.GetObject("tbNode.Image"), System.Drawing.Image)
        Me.tbNode.ImageTransparentColor = System.Drawing.Color.White
        Me.tbNode.Name = "tbNode"
        Me.tbNode.Size = New System.Drawing.Size(23, 22)
        Me.tbNode.Text = "ノード作成"
        '
        'tbCommand
        '
        Me.tbCommand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbCommand.Image = CType(resources.GetObject("tbCommand.Image"), System.Drawing.Image)
        Me.tbCommand.ImageTransparentColor = System.Drawing.Color.White
        Me.tbCommand.Name = "tbCommand"
        Me.tbCommand.Size = New System.Drawing.Size(23, 22)
        Me.tbCommand.Text = "イベントコマンド生成"
        '
        'ts3
        '
        Me.ts3.Name = "ts3"
        Me.ts3.Size = New System.Drawing.Size(6, 25)
        '
        'tbUndo
        '
        Me.tbUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbUndo.Image = CType(resources.GetObject("tbUndo.Image"), System.Drawing.Image)
        Me.tbUndo.ImageTransparentColor = System.Drawing.Color.White
        Me.tbUndo.Name = "tbUndo"
        Me.tbUndo.Size = New System.Drawing.Size(23, 22)
        Me.tbUndo.Text = "アンドゥ"
        '
        'tbRedo
        '
        Me.tbRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbRedo.Image = CType(resources.GetObject("tbRedo.Image"), System.Drawing.Image)
        Me.tbRedo.ImageTransparentColor = System.Drawing.Color.White
        Me.tbRedo.Name = "tbRedo"
        Me.tbRedo.Size = New System.Drawing.Size(23, 22)
        Me.tbRedo.Text = "リドゥ"
        '
        'tbDel
        '
        Me.tbDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbDel.Image = CType(resources.GetObject("tbDel.Image"), System.Drawing.Image)
        Me.tbDel.ImageTransparentColor = System.Drawing.Color.White
        Me.tbDel.Name = "tbDel"
        Me.tbDel.Size = New System.Drawing.Size(23, 22)
        Me.tbDel.Text = "削除"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbNodeSet
        '
        Me.tbNodeSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNodeSet.Image = CType(resources.GetObject("tbNodeSet.Image"), System.Drawing.Image)
        Me.tbNodeSet.ImageTransparentColor = System.Drawing.Color.White
        Me.tbNodeSet.Name = "tbNodeSet"
        Me.tbNodeSet.Size = New System.Drawing.Size(23, 22)
        Me.tbNodeSet.Text = "ノード管理画面"
        '
        'tbSet
        '
        Me.tbSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbSet.Image = CType(resources.GetObject("tbSet.Image"), System.Drawing.Image)
        Me.tbSet.ImageTransparentColor = System.Drawing.Color.White
        Me.tbSet.Name = "tbSet"
        Me.tbSet.Size = New System.Drawing.Size(23, 22)
        Me.tbSet.Text = "セッティング"
        '
        'OpenD1
        '
        Me.OpenD1.Filter = "画像ファイル(*.bmp;*.png)|*.bmp;*.png"
        Me.OpenD1.RestoreDirectory = True
        '
        'Sbar
        '
        Me.Sbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Status1, Me.Status2})
        Me.Sbar.Location = New System.Drawing.Point(0, 538)
        Me.Sbar.Name = "Sbar"
        Me.Sbar.Size = New System.Drawing.Size(640, 23)
        Me.Sbar.TabIndex = 2
        Me.Sbar.Text = "StatusStrip1"
        '
        'Status1
        '
        Me.Status1.AutoSize = False
        Me.Status1.Name = "Status1"
        Me.Status1.Size = New System.Drawing.Size(200, 18)
        Me.Status1.Text = "(Empty...)"
        '
        'Status2
        '
        Me.Status2.AutoSize = False
        Me.Status2.Name = "Status2"
        Me.Status2.Size = New System.Drawing.Size(200, 18)
        Me.Status2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 20
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 54)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(640, 480)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 561)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Sbar)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(352, 374)
        Me.Name = "MainForm"
        Me.Text = "FreeHandPicture"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Sbar.ResumeLayout(False)
        Me.Sbar.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmOpenPic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbOpPict As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbOpEn As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Sbar As System.Windows.Forms.StatusStrip
    Friend WithEvents Status1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Status2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mmOpenEn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tbPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbPen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbCommand As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mmEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mmPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmPen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmNode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmEvent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmAllDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmAppsetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmNodeSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmVer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbNodeSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents mmHelpfile As System.Windows.Forms.ToolStripMenuItem

End Class
