''' <summary>
''' Edits the application settings and the gift list in a dialog opened over frmMain. Load copies
''' each value from AppSet into a control and each gift of GiftListMain into a grid row. OK writes
''' the controls back into AppSet, replaces GiftListMain with a list rebuilt from the grid, closes
''' the form and then asks frmMain to apply the change; Cancel only closes. Colours are held in
''' their buttons' BackColor and the font in the font dialog, so the pickers change those holders
''' and OK reads them. Every close saves the dialog size and gives frmMain back its input and
''' taskbar entry.
''' </summary>
Public Class frmOption

    ''' <summary>
    ''' True once Load has filled the controls. frmMain then makes a new form for the next opening.
    ''' </summary>
    Public InitData As Boolean = False

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Restores the size that FormClosed saved at the last closing, so the dialog reopens at
        ' the size the user left it.
        Me.Size = AppSet.OptionSize

        '設定の読込
        With AppSet
            numRowCount.Value = .RowCount
            numColumnCount.Value = .ColumnCount
            numOneLineLength.Value = .OneLineLength
            dlgFont.Font = .GiftNameFont
            btnFontColor.BackColor = .GiftNameFontColor
            btnBackColor.BackColor = .MainBackColor
            btnPanelColor.BackColor = .PanelColor
            btnHoverColor.BackColor = .PanelMouseHoverColor
            chkEffect.Checked = .Effect
            chkWait.Checked = .Wait
            ' SelectedIndex takes the stored number as a raw item index, so WaitIndex and
            ' SoundStyle must lie within their combo's item count, or the assignment throws
            ' ArgumentOutOfRangeException.
            cmbWaitIndex.SelectedIndex = .WaitIndex
            chkWaitRandomList.Checked = .WaitRandomList
            chkWaitRandomFolder.Checked = .WaitRandomFolder
            numWaitTime.Value = .WaitTime
            chkSound.Checked = .Sound
            cmbSoundStyle.SelectedIndex = .SoundStyle
            txtOpenSound.Text = .OpenSound
            txtWaitSound.Text = .WaitSound
        End With
        ' Shows the loaded font as its name followed by the size, e.g. a 12-point font ends in "
        ' 12pt".
        Call FontName_Show()

        '景品一覧の読込
        For i As Integer = 0 To GiftListMain.GiftCount - 1
            With GiftListMain.Item(i)
                ' The cell order here (name, image, panel number, delay, sound, default text) is
                ' the column order that btnOK_Click reads back by index 0 to 5.
                dgvGift.Rows.Add(.Name, .ImageFile, .PanelNumber, .Delay, .Sound, .DefaultString)
            End With
        Next

        InitData = True
    End Sub

    Private Sub frmOption_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs for OK, Cancel and the window's own close button alike, so the size is kept even
        ' when the edits are dropped.
        AppSet.OptionSize = Me.Size

        'メイン画面を操作可能に戻す
        frmMain.Enabled = True
        frmMain.ShowInTaskbar = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        With AppSet
            .RowCount = CInt(numRowCount.Value)
            .ColumnCount = CInt(numColumnCount.Value)
            .OneLineLength = CInt(numOneLineLength.Value)
            .GiftNameFont = dlgFont.Font
            .GiftNameFontColor = btnFontColor.BackColor
            .MainBackColor = btnBackColor.BackColor
            .PanelColor = btnPanelColor.BackColor
            .PanelMouseHoverColor = btnHoverColor.BackColor
            .Effect = chkEffect.Checked
            .Wait = chkWait.Checked
            .WaitIndex = cmbWaitIndex.SelectedIndex
            .WaitRandomList = chkWaitRandomList.Checked
            .WaitRandomFolder = chkWaitRandomFolder.Checked
            .WaitTime = CInt(numWaitTime.Value)
            .Sound = chkSound.Checked
            .SoundStyle = cmbSoundStyle.SelectedIndex
            .OpenSound = txtOpenSound.Text
            .WaitSound = txtWaitSound.Text
        End With

        ' FormattedValue gives "" for an empty cell, and Val gives 0 for an empty number.
        Dim list As New GiftList
        For Each row As DataGridViewRow In dgvGift.Rows
            With row.Cells
                ' Val reads only a leading number, so "3a" gives 3 and "x" gives 0, the same as an
                ' empty cell.
                list.AddItem(.Item(0).FormattedValue, .Item(1).FormattedValue, Val(.Item(2).FormattedValue), _
                             Val(.Item(3).FormattedValue), .Item(4).FormattedValue, .Item(5).FormattedValue)
            End With
        Next
        ' A fresh list replaces the old one, so GiftListMain stays untouched unless OK is pressed,
        ' and only the six grid values of each gift are carried over.
        GiftListMain = list

        ' Close runs FormClosed first, so frmMain is enabled again before OptionChange rebuilds it
        ' from the new AppSet and gift list.
        Me.Close()
        frmMain.OptionChange()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    'フォント
    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        ' The shown name changes only when the dialog is confirmed; dlgFont.Font then holds the
        ' choice until OK copies it into AppSet.
        If dlgFont.ShowDialog(Me) = DialogResult.OK Then Call FontName_Show()
    End Sub

    Private Sub FontName_Show()
        txtFont.Text = dlgFont.Font.Name & " " & dlgFont.Font.Size.ToString & "pt"
    End Sub

    '色はボタンの背景色に保持
    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnFontColor.Click, btnBackColor.Click, btnPanelColor.Click, btnHoverColor.Click
        ' One handler serves all four colour buttons; the sender's BackColor seeds the dialog and
        ' receives the result, so a cancelled dialog leaves the colour as it was.
        With CType(sender, Button)
            dlgColor.Color = .BackColor
            If dlgColor.ShowDialog(Me) = DialogResult.OK Then .BackColor = dlgColor.Color
        End With
    End Sub

    '音声ファイル
    Private Sub btnSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenSound.Click, btnWaitSound.Click
        Dim txt As TextBox = txtOpenSound
        ' The open sound box is the default; only btnWaitSound switches to the wait sound box.
        If sender Is btnWaitSound Then txt = txtWaitSound
        With dlgOpen
            .Filter = "WAVE ファイル|*.wav"
            ' Preselects the current path, so the dialog opens on the file already chosen.
            .FileName = txt.Text
            If .ShowDialog(Me) = DialogResult.OK Then txt.Text = .FileName
        End With
    End Sub

    '景品の追加・削除
    Private Sub btnGiftAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGiftAdd.Click
        ' A new row starts with empty texts and 0 for panel number and delay, the same values OK
        ' produces for empty cells.
        dgvGift.Rows.Add("", "", 0, 0, "", "")
    End Sub

    Private Sub btnGiftDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGiftDelete.Click
        ' With an empty grid there is no current row, and Delete does nothing.
        If dgvGift.CurrentRow IsNot Nothing Then dgvGift.Rows.Remove(dgvGift.CurrentRow)
    End Sub

    '景品画像の選択
    Private Sub btnGiftImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGiftImage.Click
        If dgvGift.CurrentRow Is Nothing Then Exit Sub
        With dlgOpen
            .Filter = "画像ファイル|*.jpg;*.jpeg;*.png;*.gif;*.bmp;*.tif;*.tiff"
            .InitialDirectory = AppSet.ImageFolder
            .FileName = ""
            If .ShowDialog(Me) = DialogResult.OK Then
                dgvGift.CurrentRow.Cells(1).Value = .FileName
                ' The folder goes into AppSet at once, so the next image pick starts there even if
                ' this dialog is cancelled.
                AppSet.ImageFolder = IO.Path.GetDirectoryName(.FileName)
            End If
        End With
    End Sub

End Class
