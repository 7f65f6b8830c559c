<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabOption = New System.Windows.Forms.TabControl
        Me.tabDisplay = New System.Windows.Forms.TabPage
        Me.lblRowCount = New System.Windows.Forms.Label
        Me.numRowCount = New System.Windows.Forms.NumericUpDown
        Me.lblColumnCount = New System.Windows.Forms.Label
        Me.numColumnCount = New System.Windows.Forms.NumericUpDown
        Me.lblOneLineLength = New System.Windows.Forms.Label
        Me.numOneLineLength = New System.Windows.Forms.NumericUpDown
        Me.lblFont = New System.Windows.Forms.Label
        Me.txtFont = New System.Windows.Forms.TextBox
        Me.btnFont = New System.Windows.Forms.Button
        Me.lblFontColor = New System.Windows.Forms.Label
        Me.btnFontColor = New System.Windows.Forms.Button
        Me.lblBackColor = New System.Windows.Forms.Label
        Me.btnBackColor = New System.Windows.Forms.Button
        Me.lblPanelColor = New System.Windows.Forms.Label
        Me.btnPanelColor = New System.Windows.Forms.Button
        Me.lblHoverColor = New System.Windows.Forms.Label
        Me.btnHoverColor = New System.Windows.Forms.Button
        Me.chkEffect = New System.Windows.Forms.CheckBox
        Me.tabWait = New System.Windows.Forms.TabPage
        Me.chkWait = New System.Windows.Forms.CheckBox
        Me.lblWaitIndex = New System.Windows.Forms.Label
        Me.cmbWaitIndex = New System.Windows.Forms.ComboBox
        Me.chkWaitRandomList = New System.Windows.Forms.CheckBox
        Me.chkWaitRandomFolder = New System.Windows.Forms.CheckBox
        Me.lblWaitTime = New System.Windows.Forms.Label
        Me.numWaitTime = New System.Windows.Forms.NumericUpDown
        Me.chkSound = New System.Windows.Forms.CheckBox
        Me.lblSoundStyle = New System.Windows.Forms.Label
        Me.cmbSoundStyle = New System.Windows.Forms.ComboBox
        Me.lblOpenSound = New System.Windows.Forms.Label
        Me.txtOpenSound = New System.Windows.Forms.TextBox
        Me.btnOpenSound = New System.Windows.Forms.Button
        Me.lblWaitSound = New System.Windows.Forms.Label
        Me.txtWaitSound = New System.Windows.Forms.TextBox
        Me.btnWaitSound = New System.Windows.Forms.Button
        Me.tabGift = New System.Windows.Forms.TabPage
        Me.dgvGift = New System.Windows.Forms.DataGridView
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colImageFile = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPanelNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDelay = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSound = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDefaultString = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnGiftAdd = New System.Windows.Forms.Button
        Me.btnGiftDelete = New System.Windows.Forms.Button
        Me.btnGiftImage = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.dlgFont = New System.Windows.Forms.FontDialog
        Me.dlgColor = New System.Windows.Forms.ColorDialog
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.tabOption.SuspendLayout()
        Me.tabDisplay.SuspendLayout()
        CType(Me.numRowCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numColumnCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOneLineLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWait.SuspendLayout()
        CType(Me.numWaitTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGift.SuspendLayout()
        CType(Me.dgvGift, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabOption
        '
        Me.tabOption.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOption.Controls.Add(Me.tabDisplay)
        Me.tabOption.Controls.Add(Me.tabWait)
        Me.tabOption.Controls.Add(Me.tabGift)
        Me.tabOption.Location = New System.Drawing.Point(12, 12)
        Me.tabOption.Name = "tabOption"
        Me.tabOption.SelectedIndex = 0
        Me.tabOption.Size = New System.Drawing.Size(456, 345)
        Me.tabOption.TabIndex = 0
        '
        'tabDisplay
        '
        Me.tabDisplay.Controls.Add(Me.lblRowCount)
        Me.tabDisplay.Controls.Add(Me.numRowCount)
        Me.tabDisplay.Controls.Add(Me.lblColumnCount)
        Me.tabDisplay.Controls.Add(Me.numColumnCount)
        Me.tabDisplay.Controls.Add(Me.lblOneLineLength)
        Me.tabDisplay.Controls.Add(Me.numOneLineLength)
        Me.tabDisplay.Controls.Add(Me.lblFont)
        Me.tabDisplay.Controls.Add(Me.txtFont)
        Me.tabDisplay.Controls.Add(Me.btnFont)
        Me.tabDisplay.Controls.Add(Me.lblFontColor)
        Me.tabDisplay.Controls.Add(Me.btnFontColor)
        Me.tabDisplay.Controls.Add(Me.lblBackColor)
        Me.tabDisplay.Controls.Add(Me.btnBackColor)
        Me.tabDisplay.Controls.Add(Me.lblPanelColor)
        Me.tabDisplay.Controls.Add(Me.btnPanelColor)
        Me.tabDisplay.Controls.Add(Me.lblHoverColor)
        Me.tabDisplay.Controls.Add(Me.btnHoverColor)
        Me.tabDisplay.Controls.Add(Me.chkEffect)
        Me.tabDisplay.Location = New System.Drawing.Point(4, 22)
        Me.tabDisplay.Name = "tabDisplay"
        Me.tabDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDisplay.Size = New System.Drawing.Size(448, 319)
        Me.tabDisplay.TabIndex = 0
        Me.tabDisplay.Text = "表示"
        '
        'lblRowCount
        '
        Me.lblRowCount.AutoSize = True
        Me.lblRowCount.Location = New System.Drawing.Point(12, 15)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Text = "行数(&R)"
        '
        'numRowCount
        '
        Me.numRowCount.Location = New System.Drawing.Point(150, 13)
        Me.numRowCount.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numRowCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRowCount.Name = "numRowCount"
        Me.numRowCount.Size = New System.Drawing.Size(60, 19)
        Me.numRowCount.TabIndex = 1
        Me.numRowCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblColumnCount
        '
        Me.lblColumnCount.AutoSize = True
        Me.lblColumnCount.Location = New System.Drawing.Point(12, 40)
        Me.lblColumnCount.Name = "lblColumnCount"
        Me.lblColumnCount.Text = "列数(&C)"
        '
        'numColumnCount
        '
        Me.numColumnCount.Location = New System.Drawing.Point(150, 38)
        Me.numColumnCount.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numColumnCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numColumnCount.Name = "numColumnCount"
        Me.numColumnCount.Size = New System.Drawing.Size(60, 19)
        Me.numColumnCount.TabIndex = 3
        Me.numColumnCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblOneLineLength
        '
        Me.lblOneLineLength.AutoSize = True
        Me.lblOneLineLength.Location = New System.Drawing.Point(12, 65)
        Me.lblOneLineLength.Name = "lblOneLineLength"
        Me.lblOneLineLength.Text = "1行の文字数(&L)"
        '
        'numOneLineLength
        '
        Me.numOneLineLength.Location = New System.Drawing.Point(150, 63)
        Me.numOneLineLength.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numOneLineLength.Name = "numOneLineLength"
        Me.numOneLineLength.Size = New System.Drawing.Size(60, 19)
        Me.numOneLineLength.TabIndex = 5
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Location = New System.Drawing.Point(12, 90)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Text = "景品名のフォント"
        '
        'txtFont
        '
        Me.txtFont.Location = New System.Drawing.Point(150, 88)
        Me.txtFont.Name = "txtFont"
        Me.txtFont.ReadOnly = True
        Me.txtFont.Size = New System.Drawing.Size(200, 19)
        Me.txtFont.TabStop = False
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(356, 86)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(30, 23)
        Me.btnFont.TabIndex = 7
        Me.btnFont.Text = "..."
        '
        'lblFontColor
        '
        Me.lblFontColor.AutoSize = True
        Me.lblFontColor.Location = New System.Drawing.Point(12, 117)
        Me.lblFontColor.Name = "lblFontColor"
        Me.lblFontColor.Text = "景品名の色"
        '
        'btnFontColor
        '
        Me.btnFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFontColor.Location = New System.Drawing.Point(150, 113)
        Me.btnFontColor.Name = "btnFontColor"
        Me.btnFontColor.Size = New System.Drawing.Size(60, 23)
        Me.btnFontColor.TabIndex = 9
        '
        'lblBackColor
        '
        Me.lblBackColor.AutoSize = True
        Me.lblBackColor.Location = New System.Drawing.Point(12, 144)
        Me.lblBackColor.Name = "lblBackColor"
        Me.lblBackColor.Text = "背景色"
        '
        'btnBackColor
        '
        Me.btnBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackColor.Location = New System.Drawing.Point(150, 140)
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.Size = New System.Drawing.Size(60, 23)
        Me.btnBackColor.TabIndex = 11
        '
        'lblPanelColor
        '
        Me.lblPanelColor.AutoSize = True
        Me.lblPanelColor.Location = New System.Drawing.Point(12, 171)
        Me.lblPanelColor.Name = "lblPanelColor"
        Me.lblPanelColor.Text = "パネルの色"
        '
        'btnPanelColor
        '
        Me.btnPanelColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPanelColor.Location = New System.Drawing.Point(150, 167)
        Me.btnPanelColor.Name = "btnPanelColor"
        Me.btnPanelColor.Size = New System.Drawing.Size(60, 23)
        Me.btnPanelColor.TabIndex = 13
        '
        'lblHoverColor
        '
        Me.lblHoverColor.AutoSize = True
        Me.lblHoverColor.Location = New System.Drawing.Point(12, 198)
        Me.lblHoverColor.Name = "lblHoverColor"
        Me.lblHoverColor.Text = "マウスオーバー時の色"
        '
        'btnHoverColor
        '
        Me.btnHoverColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHoverColor.Location = New System.Drawing.Point(150, 194)
        Me.btnHoverColor.Name = "btnHoverColor"
        Me.btnHoverColor.Size = New System.Drawing.Size(60, 23)
        Me.btnHoverColor.TabIndex = 15
        '
        'chkEffect
        '
        Me.chkEffect.AutoSize = True
        Me.chkEffect.Location = New System.Drawing.Point(12, 228)
        Me.chkEffect.Name = "chkEffect"
        Me.chkEffect.TabIndex = 16
        Me.chkEffect.Text = "拡大しながら表示する(&E)"
        '
        'tabWait
        '
        Me.tabWait.Controls.Add(Me.chkWait)
        Me.tabWait.Controls.Add(Me.lblWaitIndex)
        Me.tabWait.Controls.Add(Me.cmbWaitIndex)
        Me.tabWait.Controls.Add(Me.chkWaitRandomList)
        Me.tabWait.Controls.Add(Me.chkWaitRandomFolder)
        Me.tabWait.Controls.Add(Me.lblWaitTime)
        Me.tabWait.Controls.Add(Me.numWaitTime)
        Me.tabWait.Controls.Add(Me.chkSound)
        Me.tabWait.Controls.Add(Me.lblSoundStyle)
        Me.tabWait.Controls.Add(Me.cmbSoundStyle)
        Me.tabWait.Controls.Add(Me.lblOpenSound)
        Me.tabWait.Controls.Add(Me.txtOpenSound)
        Me.tabWait.Controls.Add(Me.btnOpenSound)
        Me.tabWait.Controls.Add(Me.lblWaitSound)
        Me.tabWait.Controls.Add(Me.txtWaitSound)
        Me.tabWait.Controls.Add(Me.btnWaitSound)
        Me.tabWait.Location = New System.Drawing.Point(4, 22)
        Me.tabWait.Name = "tabWait"
        Me.tabWait.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWait.Size = New System.Drawing.Size(448, 319)
        Me.tabWait.TabIndex = 1
        Me.tabWait.Text = "待ち・音"
        '
        'chkWait
        '
        Me.chkWait.AutoSize = True
        Me.chkWait.Location = New System.Drawing.Point(12, 13)
        Me.chkWait.Name = "chkWait"
        Me.chkWait.TabIndex = 0
        Me.chkWait.Text = "開封前に待ち演出を行う(&W)"
        '
        'lblWaitIndex
        '
        Me.lblWaitIndex.AutoSize = True
        Me.lblWaitIndex.Location = New System.Drawing.Point(12, 40)
        Me.lblWaitIndex.Name = "lblWaitIndex"
        Me.lblWaitIndex.Text = "待ち演出の表示"
        '
        'cmbWaitIndex
        '
        Me.cmbWaitIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWaitIndex.Items.AddRange(New Object() {"景品の画像", "WaitPicture フォルダの画像", "カウントダウン"})
        Me.cmbWaitIndex.Location = New System.Drawing.Point(150, 37)
        Me.cmbWaitIndex.Name = "cmbWaitIndex"
        Me.cmbWaitIndex.Size = New System.Drawing.Size(200, 20)
        Me.cmbWaitIndex.TabIndex = 2
        '
        'chkWaitRandomList
        '
        Me.chkWaitRandomList.AutoSize = True
        Me.chkWaitRandomList.Location = New System.Drawing.Point(150, 63)
        Me.chkWaitRandomList.Name = "chkWaitRandomList"
        Me.chkWaitRandomList.TabIndex = 3
        Me.chkWaitRandomList.Text = "景品の画像をランダムな位置に表示"
        '
        'chkWaitRandomFolder
        '
        Me.chkWaitRandomFolder.AutoSize = True
        Me.chkWaitRandomFolder.Location = New System.Drawing.Point(150, 88)
        Me.chkWaitRandomFolder.Name = "chkWaitRandomFolder"
        Me.chkWaitRandomFolder.TabIndex = 4
        Me.chkWaitRandomFolder.Text = "フォルダの画像をランダムな位置に表示"
        '
        'lblWaitTime
        '
        Me.lblWaitTime.AutoSize = True
        Me.lblWaitTime.Location = New System.Drawing.Point(12, 115)
        Me.lblWaitTime.Name = "lblWaitTime"
        Me.lblWaitTime.Text = "待ち時間(ミリ秒)"
        '
        'numWaitTime
        '
        Me.numWaitTime.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numWaitTime.Location = New System.Drawing.Point(150, 113)
        Me.numWaitTime.Maximum = New Decimal(New Integer() {600000, 0, 0, 0})
        Me.numWaitTime.Name = "numWaitTime"
        Me.numWaitTime.Size = New System.Drawing.Size(80, 19)
        Me.numWaitTime.TabIndex = 6
        '
        'chkSound
        '
        Me.chkSound.AutoSize = True
        Me.chkSound.Location = New System.Drawing.Point(12, 145)
        Me.chkSound.Name = "chkSound"
        Me.chkSound.TabIndex = 7
        Me.chkSound.Text = "音を鳴らす(&S)"
        '
        'lblSoundStyle
        '
        Me.lblSoundStyle.AutoSize = True
        Me.lblSoundStyle.Location = New System.Drawing.Point(12, 172)
        Me.lblSoundStyle.Name = "lblSoundStyle"
        Me.lblSoundStyle.Text = "再生方法"
        '
        'cmbSoundStyle
        '
        Me.cmbSoundStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSoundStyle.Items.AddRange(New Object() {"景品ごとの音", "開封音の後に景品ごとの音"})
        Me.cmbSoundStyle.Location = New System.Drawing.Point(150, 169)
        Me.cmbSoundStyle.Name = "cmbSoundStyle"
        Me.cmbSoundStyle.Size = New System.Drawing.Size(200, 20)
        Me.cmbSoundStyle.TabIndex = 9
        '
        'lblOpenSound
        '
        Me.lblOpenSound.AutoSize = True
        Me.lblOpenSound.Location = New System.Drawing.Point(12, 199)
        Me.lblOpenSound.Name = "lblOpenSound"
        Me.lblOpenSound.Text = "開封音"
        '
        'txtOpenSound
        '
        Me.txtOpenSound.Location = New System.Drawing.Point(150, 196)
        Me.txtOpenSound.Name = "txtOpenSound"
        Me.txtOpenSound.Size = New System.Drawing.Size(200, 19)
        Me.txtOpenSound.TabIndex = 11
        '
        'btnOpenSound
        '
        Me.btnOpenSound.Location = New System.Drawing.Point(356, 194)
        Me.btnOpenSound.Name = "btnOpenSound"
        Me.btnOpenSound.Size = New System.Drawing.Size(30, 23)
        Me.btnOpenSound.TabIndex = 12
        Me.btnOpenSound.Text = "..."
        '
        'lblWaitSound
        '
        Me.lblWaitSound.AutoSize = True
        Me.lblWaitSound.Location = New System.Drawing.Point(12, 226)
        Me.lblWaitSound.Name = "lblWaitSound"
        Me.lblWaitSound.Text = "待ち演出の音"
        '
        'txtWaitSound
        '
        Me.txtWaitSound.Location = New System.Drawing.Point(150, 223)
        Me.txtWaitSound.Name = "txtWaitSound"
        Me.txtWaitSound.Size = New System.Drawing.Size(200, 19)
        Me.txtWaitSound.TabIndex = 14
        '
        'btnWaitSound
        '
        Me.btnWaitSound.Location = New System.Drawing.Point(356, 221)
        Me.btnWaitSound.Name = "btnWaitSound"
        Me.btnWaitSound.Size = New System.Drawing.Size(30, 23)
        Me.btnWaitSound.TabIndex = 15
        Me.btnWaitSound.Text = "..."
        '
        'tabGift
        '
        Me.tabGift.Controls.Add(Me.dgvGift)
        Me.tabGift.Controls.Add(Me.btnGiftAdd)
        Me.tabGift.Controls.Add(Me.btnGiftDelete)
        Me.tabGift.Controls.Add(Me.btnGiftImage)
        Me.tabGift.Location = New System.Drawing.Point(4, 22)
        Me.tabGift.Name = "tabGift"
        Me.tabGift.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGift.Size = New System.Drawing.Size(448, 319)
        Me.tabGift.TabIndex = 2
        Me.tabGift.Text = "景品"
        '
        'dgvGift
        '
        Me.dgvGift.AllowUserToAddRows = False
        Me.dgvGift.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGift.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colImageFile, Me.colPanelNumber, Me.colDelay, Me.colSound, Me.colDefaultString})
        Me.dgvGift.Location = New System.Drawing.Point(6, 6)
        Me.dgvGift.Name = "dgvGift"
        Me.dgvGift.Size = New System.Drawing.Size(436, 272)
        Me.dgvGift.TabIndex = 0
        '
        'colName
        '
        Me.colName.HeaderText = "景品名"
        Me.colName.Name = "colName"
        '
        'colImageFile
        '
        Me.colImageFile.HeaderText = "画像ファイル"
        Me.colImageFile.Name = "colImageFile"
        '
        'colPanelNumber
        '
        Me.colPanelNumber.HeaderText = "パネル番号"
        Me.colPanelNumber.Name = "colPanelNumber"
        '
        'colDelay
        '
        Me.colDelay.HeaderText = "遅れ"
        Me.colDelay.Name = "colDelay"
        '
        'colSound
        '
        Me.colSound.HeaderText = "音声ファイル"
        Me.colSound.Name = "colSound"
        '
        'colDefaultString
        '
        Me.colDefaultString.HeaderText = "初期表示"
        Me.colDefaultString.Name = "colDefaultString"
        '
        'btnGiftAdd
        '
        Me.btnGiftAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGiftAdd.Location = New System.Drawing.Point(6, 287)
        Me.btnGiftAdd.Name = "btnGiftAdd"
        Me.btnGiftAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnGiftAdd.TabIndex = 1
        Me.btnGiftAdd.Text = "追加(&A)"
        '
        'btnGiftDelete
        '
        Me.btnGiftDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGiftDelete.Location = New System.Drawing.Point(87, 287)
        Me.btnGiftDelete.Name = "btnGiftDelete"
        Me.btnGiftDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnGiftDelete.TabIndex = 2
        Me.btnGiftDelete.Text = "削除(&D)"
        '
        'btnGiftImage
        '
        Me.btnGiftImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGiftImage.Location = New System.Drawing.Point(168, 287)
        Me.btnGiftImage.Name = "btnGiftImage"
        Me.btnGiftImage.Size = New System.Drawing.Size(75, 23)
        Me.btnGiftImage.TabIndex = 3
        Me.btnGiftImage.Text = "画像(&I)..."
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(312, 365)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(393, 365)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        '
        'frmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(480, 400)
        Me.Controls.Add(Me.tabOption)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.MinimumSize = New System.Drawing.Size(496, 438)
        Me.Name = "frmOption"
        Me.Text = "オプション"
        Me.tabOption.ResumeLayout(False)
        Me.tabDisplay.ResumeLayout(False)
        Me.tabDisplay.PerformLayout()
        CType(Me.numRowCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numColumnCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOneLineLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWait.ResumeLayout(False)
        Me.tabWait.PerformLayout()
        CType(Me.numWaitTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGift.ResumeLayout(False)
        CType(Me.dgvGift, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabOption As System.Windows.Forms.TabControl
    Friend WithEvents tabDisplay As System.Windows.Forms.TabPage
    Friend WithEvents lblRowCount As System.Windows.Forms.Label
    Friend WithEvents numRowCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblColumnCount As System.Windows.Forms.Label
    Friend WithEvents numColumnCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOneLineLength As System.Windows.Forms.Label
    Friend WithEvents numOneLineLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents txtFont As System.Windows.Forms.TextBox
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents lblFontColor As System.Windows.Forms.Label
    Friend WithEvents btnFontColor As System.Windows.Forms.Button
    Friend WithEvents lblBackColor As System.Windows.Forms.Label
    Friend WithEvents btnBackColor As System.Windows.Forms.Button
    Friend WithEvents lblPanelColor As System.Windows.Forms.Label
    Friend WithEvents btnPanelColor As System.Windows.Forms.Button
    Friend WithEvents lblHoverColor As System.Windows.Forms.Label
    Friend WithEvents btnHoverColor As System.Windows.Forms.Button
    Friend WithEvents chkEffect As System.Windows.Forms.CheckBox
    Friend WithEvents tabWait As System.Windows.Forms.TabPage
    Friend WithEvents chkWait As System.Windows.Forms.CheckBox
    Friend WithEvents lblWaitIndex As System.Windows.Forms.Label
    Friend WithEvents cmbWaitIndex As System.Windows.Forms.ComboBox
    Friend WithEvents chkWaitRandomList As System.Windows.Forms.CheckBox
    Friend WithEvents chkWaitRandomFolder As System.Windows.Forms.CheckBox
    Friend WithEvents lblWaitTime As System.Windows.Forms.Label
    Friend WithEvents numWaitTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkSound As System.Windows.Forms.CheckBox
    Friend WithEvents lblSoundStyle As System.Windows.Forms.Label
    Friend WithEvents cmbSoundStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblOpenSound As System.Windows.Forms.Label
    Friend WithEvents txtOpenSound As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenSound As System.Windows.Forms.Button
    Friend WithEvents lblWaitSound As System.Windows.Forms.Label
    Friend WithEvents txtWaitSound As System.Windows.Forms.TextBox
    Friend WithEvents btnWaitSound As System.Windows.Forms.Button
    Friend WithEvents tabGift As System.Windows.Forms.TabPage
    Friend WithEvents dgvGift As System.Windows.Forms.DataGridView
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImageFile As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPanelNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDelay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSound As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDefaultString As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGiftAdd As System.Windows.Forms.Button
    Friend WithEvents btnGiftDelete As System.Windows.Forms.Button
    Friend WithEvents btnGiftImage As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dlgFont As System.Windows.Forms.FontDialog
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

End Class
