<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingForm))
        Me.ClDialog = New System.Windows.Forms.ColorDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnColorIni = New System.Windows.Forms.Button
        Me.btnC6 = New System.Windows.Forms.Button
        Me.btnC5 = New System.Windows.Forms.Button
        Me.btnC4 = New System.Windows.Forms.Button
        Me.btnC3 = New System.Windows.Forms.Button
        Me.btnC2 = New System.Windows.Forms.Button
        Me.btnC1 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnGridIni = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.numGaidY = New System.Windows.Forms.NumericUpDown
        Me.numGaidX = New System.Windows.Forms.NumericUpDown
        Me.chkGaid = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNodeIni = New System.Windows.Forms.Button
        Me.numNode = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.PBox = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabSetting = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnPanorama = New System.Windows.Forms.Button
        Me.btnPicture = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtPicture = New System.Windows.Forms.TextBox
        Me.txtPanorama = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.NumVarY = New System.Windows.Forms.NumericUpDown
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.numEffect = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.CmbEffect = New System.Windows.Forms.ComboBox
        Me.NumVarX = New System.Windows.Forms.NumericUpDown
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.numRed = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.numGreen = New System.Windows.Forms.NumericUpDown
        Me.Label18 = New System.Windows.Forms.Label
        Me.numBlue = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.numS = New System.Windows.Forms.NumericUpDown
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.ChkTransp = New System.Windows.Forms.CheckBox
        Me.ChkVar = New System.Windows.Forms.CheckBox
        Me.ChkConnect = New System.Windows.Forms.CheckBox
        Me.btnIniNum = New System.Windows.Forms.Button
        Me.numNumber = New System.Windows.Forms.NumericUpDown
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbSpeed = New System.Windows.Forms.ComboBox
        Me.numSpeed = New System.Windows.Forms.NumericUpDown
        Me.Label20 = New System.Windows.Forms.Label
        Me.numZoom = New System.Windows.Forms.NumericUpDown
        Me.numOpoc = New System.Windows.Forms.NumericUpDown
        Me.OpenD1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numGaidY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numGaidX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.numNode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSetting.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumVarY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.numEffect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumVarX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.numRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOpoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ClDialog
        '
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "背景色（画面内）"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnColorIni)
        Me.GroupBox1.Controls.Add(Me.btnC6)
        Me.GroupBox1.Controls.Add(Me.btnC5)
        Me.GroupBox1.Controls.Add(Me.btnC4)
        Me.GroupBox1.Controls.Add(Me.btnC3)
        Me.GroupBox1.Controls.Add(Me.btnC2)
        Me.GroupBox1.Controls.Add(Me.btnC1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 81)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(189, 211)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "色"
        '
        'btnColorIni
        '
        Me.btnColorIni.Location = New System.Drawing.Point(44, 171)
        Me.btnColorIni.Name = "btnColorIni"
        Me.btnColorIni.Size = New System.Drawing.Size(80, 24)
        Me.btnColorIni.TabIndex = 9
        Me.btnColorIni.Text = "規定値"
        Me.btnColorIni.UseVisualStyleBackColor = True
        '
        'btnC6
        '
        Me.btnC6.Location = New System.Drawing.Point(109, 145)
        Me.btnC6.Name = "btnC6"
        Me.btnC6.Size = New System.Drawing.Size(56, 18)
        Me.btnC6.TabIndex = 8
        Me.btnC6.UseVisualStyleBackColor = False
        '
        'btnC5
        '
        Me.btnC5.Location = New System.Drawing.Point(109, 120)
        Me.btnC5.Name = "btnC5"
        Me.btnC5.Size = New System.Drawing.Size(56, 18)
        Me.btnC5.TabIndex = 7
        Me.btnC5.UseVisualStyleBackColor = False
        '
        'btnC4
        '
        Me.btnC4.Location = New System.Drawing.Point(109, 95)
        Me.btnC4.Name = "btnC4"
        Me.btnC4.Size = New System.Drawing.Size(56, 18)
        Me.btnC4.TabIndex = 6
        Me.btnC4.UseVisualStyleBackColor = False
        '
        'btnC3
        '
        Me.btnC3.Location = New System.Drawing.Point(109, 71)
        Me.btnC3.Name = "btnC3"
        Me.btnC3.Size = New System.Drawing.Size(56, 18)
        Me.btnC3.TabIndex = 5
        Me.btnC3.UseVisualStyleBackColor = False
        '
        'btnC2
        '
        Me.btnC2.Location = New System.Drawing.Point(109, 47)
        Me.btnC2.Name = "btnC2"
        Me.btnC2.Size = New System.Drawing.Size(56, 18)
        Me.btnC2.TabIndex = 4
        Me.btnC2.UseVisualStyleBackColor = False
        '
        'btnC1
        '
        Me.btnC1.BackColor = System.Drawing.SystemColors.Control
        Me.btnC1.Location = New System.Drawing.Point(109, 21)
        Me.btnC1.Name = "btnC1"
        Me.btnC1.Size = New System.Drawing.Size(56, 18)
        Me.btnC1.TabIndex = 3
        Me.btnC1.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "ガイド"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "ノード接続線"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "ノード"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "手書き線"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "背景色（画面外）"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(256, 397)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnGridIni)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.numGaidY)
        Me.GroupBox2.Controls.Add(Me.numGaidX)
        Me.GroupBox2.Controls.Add(Me.chkGaid)
        Me.GroupBox2.Location = New System.Drawing.Point(201, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(201, 124)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ガイド"
        '
        'btnGridIni
        '
        Me.btnGridIni.Location = New System.Drawing.Point(49, 87)
        Me.btnGridIni.Name = "btnGridIni"
        Me.btnGridIni.Size = New System.Drawing.Size(80, 24)
        Me.btnGridIni.TabIndex = 4
        Me.btnGridIni.Text = "規定値"
        Me.btnGridIni.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(32, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(25, 12)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "高さ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(32, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "幅"
        '
        'numGaidY
        '
        Me.numGaidY.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numGaidY.Location = New System.Drawing.Point(113, 64)
        Me.numGaidY.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numGaidY.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numGaidY.Name = "numGaidY"
        Me.numGaidY.Size = New System.Drawing.Size(53, 19)
        Me.numGaidY.TabIndex = 3
        Me.numGaidY.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numGaidX
        '
        Me.numGaidX.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numGaidX.Location = New System.Drawing.Point(113, 39)
        Me.numGaidX.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numGaidX.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numGaidX.Name = "numGaidX"
        Me.numGaidX.Size = New System.Drawing.Size(54, 19)
        Me.numGaidX.TabIndex = 2
        Me.numGaidX.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkGaid
        '
        Me.chkGaid.AutoSize = True
        Me.chkGaid.Location = New System.Drawing.Point(26, 20)
        Me.chkGaid.Name = "chkGaid"
        Me.chkGaid.Size = New System.Drawing.Size(104, 16)
        Me.chkGaid.TabIndex = 1
        Me.chkGaid.Text = "ガイドを表示する"
        Me.chkGaid.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNodeIni)
        Me.GroupBox3.Controls.Add(Me.numNode)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(201, 211)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(201, 81)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ノード"
        '
        'btnNodeIni
        '
        Me.btnNodeIni.Location = New System.Drawing.Point(48, 41)
        Me.btnNodeIni.Name = "btnNodeIni"
        Me.btnNodeIni.Size = New System.Drawing.Size(80, 24)
        Me.btnNodeIni.TabIndex = 2
        Me.btnNodeIni.Text = "規定値"
        Me.btnNodeIni.UseVisualStyleBackColor = True
        '
        'numNode
        '
        Me.numNode.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numNode.Location = New System.Drawing.Point(113, 12)
        Me.numNode.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numNode.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numNode.Name = "numNode"
        Me.numNode.Size = New System.Drawing.Size(53, 19)
        Me.numNode.TabIndex = 1
        Me.numNode.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "ノード配置間隔"
        '
        'PBox
        '
        Me.PBox.Location = New System.Drawing.Point(9, 298)
        Me.PBox.Name = "PBox"
        Me.PBox.Size = New System.Drawing.Size(396, 48)
        Me.PBox.TabIndex = 4
        Me.PBox.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(352, 397)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TabSetting
        '
        Me.TabSetting.Controls.Add(Me.TabPage1)
        Me.TabSetting.Controls.Add(Me.TabPage2)
        Me.TabSetting.Location = New System.Drawing.Point(12, 8)
        Me.TabSetting.Name = "TabSetting"
        Me.TabSetting.SelectedIndex = 0
        Me.TabSetting.Size = New System.Drawing.Size(419, 383)
        Me.TabSetting.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.PBox)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(411, 357)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "画面"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnPanorama)
        Me.GroupBox4.Controls.Add(Me.btnPicture)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txtPicture)
        Me.GroupBox4.Controls.Add(Me.txtPanorama)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(393, 72)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "画像ファイル"
        '
        'btnPanorama
        '
        Me.btnPanorama.Image = CType(resources.GetObject("btnPanorama.Image"), System.Drawing.Image)
        Me.btnPanorama.Location = New System.Drawing.Point(350, 46)
        Me.btnPanorama.Name = "btnPanorama"
        Me.btnPanorama.Size = New System.Drawing.Size(24, 20)
        Me.btnPanorama.TabIndex = 14
        Me.btnPanorama.TabStop = False
        Me.btnPanorama.UseVisualStyleBackColor = True
        '
        'btnPicture
        '
        Me.btnPicture.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPicture.Image = CType(resources.GetObject("btnPicture.Image"), System.Drawing.Image)
        Me.btnPicture.Location = New System.Drawing.Point(350, 17)
        Me.btnPicture.Name = "btnPicture"
        Me.btnPicture.Size = New System.Drawing.Size(24, 20)
        Me.btnPicture.TabIndex = 13
        Me.btnPicture.TabStop = False
        Me.btnPicture.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "ピクチャー"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "遠景"
        '
        'txtPicture
        '
        Me.txtPicture.Location = New System.Drawing.Point(80, 18)
        Me.txtPicture.Name = "txtPicture"
        Me.txtPicture.Size = New System.Drawing.Size(269, 19)
        Me.txtPicture.TabIndex = 1
        '
        'txtPanorama
        '
        Me.txtPanorama.Location = New System.Drawing.Point(80, 47)
        Me.txtPanorama.Name = "txtPanorama"
        Me.txtPanorama.Size = New System.Drawing.Size(269, 19)
        Me.txtPanorama.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(411, 357)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "初期値"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.NumVarY)
        Me.GroupBox5.Controls.Add(Me.GroupBox8)
        Me.GroupBox5.Controls.Add(Me.NumVarX)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.ChkTransp)
        Me.GroupBox5.Controls.Add(Me.ChkVar)
        Me.GroupBox5.Controls.Add(Me.ChkConnect)
        Me.GroupBox5.Controls.Add(Me.btnIniNum)
        Me.GroupBox5.Controls.Add(Me.numNumber)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.cmbSpeed)
        Me.GroupBox5.Controls.Add(Me.numSpeed)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.numZoom)
        Me.GroupBox5.Controls.Add(Me.numOpoc)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(399, 345)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "ピクチャーコマンドの初期設定"
        '
        'NumVarY
        '
        Me.NumVarY.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.NumVarY.Location = New System.Drawing.Point(296, 84)
        Me.NumVarY.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumVarY.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumVarY.Name = "NumVarY"
        Me.NumVarY.Size = New System.Drawing.Size(58, 19)
        Me.NumVarY.TabIndex = 8
        Me.NumVarY.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label14)
        Me.GroupBox8.Controls.Add(Me.numEffect)
        Me.GroupBox8.Controls.Add(Me.Label15)
        Me.GroupBox8.Controls.Add(Me.CmbEffect)
        Me.GroupBox8.Location = New System.Drawing.Point(208, 167)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(185, 80)
        Me.GroupBox8.TabIndex = 27
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "特殊効果"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(17, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "特殊効果"
        '
        'numEffect
        '
        Me.numEffect.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numEffect.Location = New System.Drawing.Point(86, 48)
        Me.numEffect.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.numEffect.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEffect.Name = "numEffect"
        Me.numEffect.Size = New System.Drawing.Size(58, 19)
        Me.numEffect.TabIndex = 5
        Me.numEffect.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(17, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 12)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "効果の強さ"
        '
        'CmbEffect
        '
        Me.CmbEffect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEffect.FormattingEnabled = True
        Me.CmbEffect.Items.AddRange(New Object() {"なし", "回転描画", "波形描画"})
        Me.CmbEffect.Location = New System.Drawing.Point(86, 16)
        Me.CmbEffect.Name = "CmbEffect"
        Me.CmbEffect.Size = New System.Drawing.Size(87, 20)
        Me.CmbEffect.TabIndex = 4
        '
        'NumVarX
        '
        Me.NumVarX.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.NumVarX.Location = New System.Drawing.Point(296, 56)
        Me.NumVarX.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumVarX.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumVarX.Name = "NumVarX"
        Me.NumVarX.Size = New System.Drawing.Size(58, 19)
        Me.NumVarX.TabIndex = 7
        Me.NumVarX.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.numRed)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.numGreen)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.numBlue)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.numS)
        Me.GroupBox6.Location = New System.Drawing.Point(17, 167)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(185, 141)
        Me.GroupBox6.TabIndex = 25
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "色調"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(17, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 12)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "赤(R)"
        '
        'numRed
        '
        Me.numRed.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numRed.Location = New System.Drawing.Point(92, 22)
        Me.numRed.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numRed.Name = "numRed"
        Me.numRed.Size = New System.Drawing.Size(57, 19)
        Me.numRed.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(17, 105)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(44, 12)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "彩度(S)"
        '
        'numGreen
        '
        Me.numGreen.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numGreen.Location = New System.Drawing.Point(92, 48)
        Me.numGreen.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numGreen.Name = "numGreen"
        Me.numGreen.Size = New System.Drawing.Size(57, 19)
        Me.numGreen.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(17, 78)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(33, 12)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "青(B)"
        '
        'numBlue
        '
        Me.numBlue.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numBlue.Location = New System.Drawing.Point(92, 76)
        Me.numBlue.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numBlue.Name = "numBlue"
        Me.numBlue.Size = New System.Drawing.Size(57, 19)
        Me.numBlue.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(17, 50)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 12)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "緑(G)"
        '
        'numS
        '
        Me.numS.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numS.Location = New System.Drawing.Point(92, 103)
        Me.numS.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numS.Name = "numS"
        Me.numS.Size = New System.Drawing.Size(57, 19)
        Me.numS.TabIndex = 11
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(228, 86)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 12)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "変数番号Y"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(228, 58)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 12)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "変数番号X"
        '
        'ChkTransp
        '
        Me.ChkTransp.AutoSize = True
        Me.ChkTransp.Location = New System.Drawing.Point(219, 143)
        Me.ChkTransp.Name = "ChkTransp"
        Me.ChkTransp.Size = New System.Drawing.Size(78, 16)
        Me.ChkTransp.TabIndex = 10
        Me.ChkTransp.Text = "透明色あり"
        Me.ChkTransp.UseVisualStyleBackColor = True
        '
        'ChkVar
        '
        Me.ChkVar.AutoSize = True
        Me.ChkVar.Location = New System.Drawing.Point(219, 28)
        Me.ChkVar.Name = "ChkVar"
        Me.ChkVar.Size = New System.Drawing.Size(133, 16)
        Me.ChkVar.TabIndex = 6
        Me.ChkVar.Text = "座標を変数指定にする"
        Me.ChkVar.UseVisualStyleBackColor = True
        '
        'ChkConnect
        '
        Me.ChkConnect.AutoSize = True
        Me.ChkConnect.Location = New System.Drawing.Point(219, 115)
        Me.ChkConnect.Name = "ChkConnect"
        Me.ChkConnect.Size = New System.Drawing.Size(128, 16)
        Me.ChkConnect.TabIndex = 9
        Me.ChkConnect.Text = "マップスクロールに連動"
        Me.ChkConnect.UseVisualStyleBackColor = True
        '
        'btnIniNum
        '
        Me.btnIniNum.Location = New System.Drawing.Point(294, 284)
        Me.btnIniNum.Name = "btnIniNum"
        Me.btnIniNum.Size = New System.Drawing.Size(80, 24)
        Me.btnIniNum.TabIndex = 30
        Me.btnIniNum.Text = "規定値"
        Me.btnIniNum.UseVisualStyleBackColor = True
        '
        'numNumber
        '
        Me.numNumber.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numNumber.Location = New System.Drawing.Point(109, 27)
        Me.numNumber.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNumber.Name = "numNumber"
        Me.numNumber.Size = New System.Drawing.Size(58, 19)
        Me.numNumber.TabIndex = 1
        Me.numNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(30, 29)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(73, 12)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "ピクチャー番号"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(30, 58)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 12)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "拡大率"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(30, 86)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "透明度"
        '
        'cmbSpeed
        '
        Me.cmbSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpeed.FormattingEnabled = True
        Me.cmbSpeed.Items.AddRange(New Object() {"直接指定", "1/8倍速", "1/4倍速", "1/2倍速", "標準速", "2倍速", "4倍速"})
        Me.cmbSpeed.Location = New System.Drawing.Point(92, 141)
        Me.cmbSpeed.Name = "cmbSpeed"
        Me.cmbSpeed.Size = New System.Drawing.Size(75, 20)
        Me.cmbSpeed.TabIndex = 5
        Me.cmbSpeed.TabStop = False
        '
        'numSpeed
        '
        Me.numSpeed.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numSpeed.Location = New System.Drawing.Point(109, 116)
        Me.numSpeed.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numSpeed.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numSpeed.Name = "numSpeed"
        Me.numSpeed.Size = New System.Drawing.Size(58, 19)
        Me.numSpeed.TabIndex = 4
        Me.numSpeed.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(30, 119)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(57, 12)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "速度(P/S)"
        '
        'numZoom
        '
        Me.numZoom.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numZoom.Location = New System.Drawing.Point(109, 56)
        Me.numZoom.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numZoom.Name = "numZoom"
        Me.numZoom.Size = New System.Drawing.Size(58, 19)
        Me.numZoom.TabIndex = 2
        '
        'numOpoc
        '
        Me.numOpoc.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.numOpoc.Location = New System.Drawing.Point(109, 84)
        Me.numOpoc.Name = "numOpoc"
        Me.numOpoc.Size = New System.Drawing.Size(58, 19)
        Me.numOpoc.TabIndex = 3
        '
        'OpenD1
        '
        Me.OpenD1.Filter = "画像ファイル(*.bmp;*.png)|*.bmp;*.png"
        Me.OpenD1.RestoreDirectory = True
        '
        'SettingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 433)
        Me.Controls.Add(Me.TabSetting)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "SettingForm"
        Me.Text = "FreeHandPicture - 設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numGaidY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGaidX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numNode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSetting.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumVarY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.numEffect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumVarX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.numRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOpoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ClDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnC1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnC2 As System.Windows.Forms.Button
    Friend WithEvents btnC5 As System.Windows.Forms.Button
    Friend WithEvents btnC4 As System.Windows.Forms.Button
    Friend WithEvents btnC3 As System.Windows.Forms.Button
    Friend WithEvents btnC6 As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnColorIni As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkGaid As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents numGaidY As System.Windows.Forms.NumericUpDown
    Friend WithEvents numGaidX As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents numNode As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PBox As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnGridIni As System.Windows.Forms.Button
    Friend WithEvents btnNodeIni As System.Windows.Forms.Button
    Friend WithEvents TabSetting As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents CmbEffect As System.Windows.Forms.ComboBox
    Friend WithEvents numSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents numS As System.Windows.Forms.NumericUpDown
    Friend WithEvents numBlue As System.Windows.Forms.NumericUpDown
    Friend WithEvents numGreen As System.Windows.Forms.NumericUpDown
    Friend WithEvents numRed As System.Windows.Forms.NumericUpDown
    Friend WithEvents numEffect As System.Windows.Forms.NumericUpDown
    Friend WithEvents numOpoc As System.Windows.Forms.NumericUpDown
    Friend WithEvents numZoom As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents numNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnIniNum As System.Windows.Forms.Button
    Friend WithEvents OpenD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPanorama As System.Windows.Forms.Button
    Friend WithEvents btnPicture As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPicture As System.Windows.Forms.TextBox
    Friend WithEvents txtPanorama As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkVar As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents NumVarY As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumVarX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ChkTransp As System.Windows.Forms.CheckBox
    Friend WithEvents ChkConnect As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
End Class
