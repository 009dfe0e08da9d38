<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NodeSetForm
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
        Me.lblFile = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.colFileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colType = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colVX = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colVY = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colX = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colY = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colConnect = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colZoom = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOpacity = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTransp = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colG = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colB = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEffect = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colStr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnOK = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(12, 9)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(0, 12)
        Me.lblFile.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFileName, Me.colNumber, Me.colType, Me.colVX, Me.colVY, Me.colX, Me.colY, Me.colConnect, Me.colZoom, Me.colOpacity, Me.colTransp, Me.colR, Me.colG, Me.colB, Me.colS, Me.colEffect, Me.colStr, Me.colSpeed})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 30)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(696, 300)
        Me.DataGridView1.TabIndex = 1
        '
        'colFileName
        '
        Me.colFileName.DataPropertyName = "FileName"
        Me.colFileName.HeaderText = "ピクチャー"
        Me.colFileName.Name = "colFileName"
        '
        'colNumber
        '
        Me.colNumber.DataPropertyName = "Number"
        Me.colNumber.HeaderText = "番号"
        Me.colNumber.Name = "colNumber"
        '
        'colType
        '
        Me.colType.DataPropertyName = "Type"
        Me.colType.HeaderText = "変数指定"
        Me.colType.Name = "colType"
        '
        'colVX
        '
        Me.colVX.DataPropertyName = "VX"
        Me.colVX.HeaderText = "変数番号X"
        Me.colVX.Name = "colVX"
        '
        'colVY
        '
        Me.colVY.DataPropertyName = "VY"
        Me.colVY.HeaderText = "変数番号Y"
        Me.colVY.Name = "colVY"
        '
        'colX
        '
        Me.colX.DataPropertyName = "X"
        Me.colX.HeaderText = "X"
        Me.colX.Name = "colX"
        '
        'colY
        '
        Me.colY.DataPropertyName = "Y"
        Me.colY.HeaderText = "Y"
        Me.colY.Name = "colY"
        '
        'colConnect
        '
        Me.colConnect.DataPropertyName = "Connect"
        Me.colConnect.HeaderText = "スクロール連動"
        Me.colConnect.Name = "colConnect"
        '
        'colZoom
        '
        Me.colZoom.DataPropertyName = "Zoom"
        Me.colZoom.HeaderText = "拡大率"
        Me.colZoom.Name = "colZoom"
        '
        'colOpacity
        '
        Me.colOpacity.DataPropertyName = "Opacity"
        Me.colOpacity.HeaderText = "透明度"
        Me.colOpacity.Name = "colOpacity"
        '
        'colTransp
        '
        Me.colTransp.DataPropertyName = "Transp"
        Me.colTransp.HeaderText = "透明色"
        Me.colTransp.Name = "colTransp"
        '
        'colR
        '
        Me.colR.DataPropertyName = "R"
        Me.colR.HeaderText = "赤(R)"
        Me.colR.Name = "colR"
        '
        'colG
        '
        Me.colG.DataPropertyName = "G"
        Me.colG.HeaderText = "緑(G)"
        Me.colG.Name = "colG"
        '
        'colB
        '
        Me.colB.DataPropertyName = "B"
        Me.colB.HeaderText = "青(B)"
        Me.colB.Name = "colB"
        '
        'colS
        '
        Me.colS.DataPropertyName = "S"
        Me.colS.HeaderText = "彩度(S)"
        Me.colS.Name = "colS"
        '
        'colEffect
        '
        Me.colEffect.DataPropertyName = "Effect"
        Me.colEffect.HeaderText = "特殊効果"
        Me.colEffect.Name = "colEffect"
        '
        'colStr
        '
        Me.colStr.DataPropertyName = "Str"
        Me.colStr.HeaderText = "効果の強さ"
        Me.colStr.Name = "colStr"
        '
        'colSpeed
        '
        Me.colSpeed.DataPropertyName = "Speed"
        Me.colSpeed.HeaderText = "速度(P/S)"
        Me.colSpeed.Name = "colSpeed"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(628, 340)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'NodeSetForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 376)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.lblFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "NodeSetForm"
        Me.Text = "FreeHandPicture - ノード管理"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents colFileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colVX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colConnect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colZoom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOpacity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTransp As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colG As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEffect As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSpeed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
