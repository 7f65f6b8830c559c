''' <summary>
''' Runs a prize board: a grid of buttons, one per configured row and column cell, where the first
''' GiftCount cells are live and each click reveals a gift in an overlay panel that can grow out of
''' the button. Panel_Init builds the buttons and the PanelInfo array that ties each cell to a gift
''' index, placing pinned and default-text gifts first. Panel_Move lays the buttons out and fits
''' their fonts, and runs again on every resize. btnPanels_Click picks the gift, optionally after
''' WaitPanel's timed teaser, then paints through Scalling, Image_Paint and the pictGift Paint
''' handler, which all share GiftImage, ImageRect and GiftName. Digit and arrow keys reach the same
''' click path through PanelNumberEnter and focus moves, and the context menu resets, rebuilds or
''' reconfigures the board.
''' </summary>
Public Class frmMain

    'オプション画面
    Public frmOp As New frmOption

    'Panel_Init() にて行を定義
    Private btnPanels() As Button
    ''' <summary>
    ''' One entry per button, at the same index as btnPanels. GiftIndex is the position in
    ''' GiftListMain shown by that panel, or -1 while no gift is tied to it yet. Showed turns true
    ''' once the panel has been opened, after which clicking it shows the same gift again.
    ''' </summary>
    Private PanelInfo() As PanelInfoType
    Private Structure PanelInfoType
        Public GiftIndex As Integer
        Public Showed As Boolean
    End Structure

    ''' <summary>
    ''' Stays False until Panel_Init has created and added the buttons, so a Resize raised earlier,
    ''' for example by setting Me.Size in Load, does not call Panel_Move on an empty array.
    ''' </summary>
    Private PanelInit As Boolean = False
    ''' <summary>
    ''' Re-entry guard for btnPanels_Click: the wait and animation loops call DoEvents, so without
    ''' it a second click or key could start another opening part-way through.
    ''' </summary>
    Private PanelOpening As Boolean

    '表示する景品イメージ
    Private GiftImage As Image
    ''' <summary>
    ''' Target rectangle inside pictGift for GiftImage, computed by the Scalling sub and read by
    ''' Image_Paint, Image_Clear and the Paint handler.
    ''' </summary>
    Private ImageRect As Rectangle
    '表示する景品名
    Private GiftName As String

    'テンキーでの選択時に待ち時間を設定
    Private KeyWaitTime As Integer
    ''' <summary>
    ''' Also the divisor that turns remaining milliseconds into whole seconds for the countdown in
    ''' WaitPanel.
    ''' </summary>
    Private Const KeyDelayTime As Integer = 1000    '1秒の入力待ち時間を設定

#Region "フォーム"

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'タイトル
        With My.Application.Info
            ' Major, minor and build are formatted as hexadecimal, so a build number of 10 shows
            ' as A and 255 as FF.
            Me.Text = .Title & "  v" & .Version.Major.ToString("X") & "." & .Version.Minor.ToString("X") & "." & .Version.Build.ToString("X")
        End With

        '設定の反映
        Me.Size = AppSet.MainSize
        Me.Location = AppSet.MainLocation

        '表示の設定初期化
        Call Panel_Init()
    End Sub

    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        'パネルの再配置
        If PanelInit AndAlso Me.WindowState <> FormWindowState.Minimized Then Call Panel_Move()

        ' While a gift is open, the overlay is stretched to the new board size and the image
        ' rectangle is recomputed for the new pictGift size before repainting.
        If pnlGift.Visible = True Then
            '表示中なら再調整
            pnlGift.Size = pnlMain.Size
            Call Scalling(GiftImage)
            pictGift.Refresh()
        End If
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Restoring Normal first makes the saved Size and Location the window's normal bounds
        ' instead of maximized or minimized ones.
        If Me.WindowState <> FormWindowState.Normal Then Me.WindowState = FormWindowState.Normal
        AppSet.MainSize = Me.Size
        AppSet.MainLocation = Me.Location

        'オプション画面を消去
        frmOp.Dispose()
    End Sub

#End Region

#Region "パネル"

    Private Sub Panel_Init()
        ' Foreground for live panels, derived from the panel color through Color_check with black
        ' as the fallback.
        Dim PanelForeColor As Color = Color_check(AppSet.PanelColor, Color.Black)
        '景品数
        Dim GiftCount As Integer = GiftListMain.GiftCount

        ' One button is allocated per grid cell, whatever the gift count: 4 rows and 5 columns
        ' give indexes 0 to 19.
        With AppSet
            Me.BackColor = .MainBackColor

            '景品数の確保
            ReDim btnPanels(.RowCount * .ColumnCount - 1)

        End With
        With txtNumber
            .BackColor = Me.BackColor
            .ForeColor = Color_check(.BackColor, .ForeColor)
        End With

        Me.SuspendLayout()

        '景品数と同じ数のインデックス管理領域を用意
        ReDim PanelInfo(btnPanels.Length - 1)
        For i As Integer = 0 To btnPanels.Length - 1
            'ボタンインスタンスを生成
            btnPanels(i) = New Button
            With btnPanels(i)

                ' The index is encoded in the name after the eight-character prefix btnPanel. The
                ' click and key handlers recover it with Substring(8), so btnPanel12 yields 12.
                .Name = "btnPanel" & i.ToString
                .FlatStyle = FlatStyle.Flat

                ' Only the first GiftCount cells are live. The rest are blank, disabled and
                ' colored like the form so they vanish into the background, and arrow-key
                ' navigation steps over them.
                If i < GiftCount Then
                    .BackColor = AppSet.PanelColor
                    .ForeColor = PanelForeColor
                    .Text = (i + 1).ToString
                    .Enabled = True
                Else
                    .BackColor = Me.BackColor
                    .Text = ""
                    .Enabled = False
                End If

                'イベント
                AddHandler .Click, AddressOf btnPanels_Click
                AddHandler .PreviewKeyDown, AddressOf btnPanels_PreviewKeyDown

                AddHandler .MouseHover, AddressOf btnPanels_MouseHover
                AddHandler .MouseLeave, AddressOf btnPanels_MouseLeave

            End With

            ' -1 marks the panel as not yet tied to a gift; the two loops below and
            ' btnPanels_Click fill it in.
            PanelInfo(i).GiftIndex = -1
            PanelInfo(i).Showed = False
        Next

        '有効なパネル指定を優先して行に反映
        With GiftListMain
            Dim PanelNum As Integer
            For i As Integer = 0 To .GiftCount - 1
                PanelNum = .Item(i).PanelNumber
                ' PanelNumber is 1-based and 0 means unpinned. A number past the last panel makes
                ' the array index throw, and the catch clears the pin so the gift is drawn at
                ' random instead.
                If PanelNum <> 0 Then
                    Try
                        PanelInfo(PanelNum - 1).GiftIndex = i
                    Catch ex As Exception
                        'パネル数と景品数に齟齬がある場合(万が一)
                        .Item(i).PanelNumber = 0
                    End Try
                End If
            Next

            '初期配置をランダムに設定
            Dim rnd As New Random
            Dim max As Integer = PanelInfo.Length - 1
            Dim j As Integer
            Dim k As Integer
            Dim DefaultString As String
            For i As Integer = 0 To .GiftCount - 1

                '初期表示が設定されていれば反映
                DefaultString = .Item(i).DefaultString
                ' In VB string comparison Nothing equals an empty string, so both mean no default
                ' text.
                If DefaultString <> Nothing Then
                    ' PanelNumber is read again here, so a gift whose pin was cleared in the catch
                    ' above takes the random branch.
                    PanelNum = .Item(i).PanelNumber
                    If PanelNum <> 0 Then
                        btnPanels(PanelNum - 1).Text = DefaultString
                    Else
                        ' Up to max+1 random enabled slots are tried. Exit For leaves j <= max when a free
                        ' slot was found. If every try lands on a taken panel, j ends at max+1 and
                        ' this gift gets no panel, so its default text is not shown.
                        For j = 0 To max
                            ' Draws only among the live panels: min(GiftCount, panel count) keeps
                            ' k below the first disabled cell, so 7 gifts on 12 panels give k in 0
                            ' to 6.
                            k = rnd.Next(Math.Min(.GiftCount, PanelInfo.Length))
                            If PanelInfo(k).GiftIndex = -1 Then Exit For
                        Next

                        If j <= max Then
                            PanelInfo(k).GiftIndex = i
                            btnPanels(k).Text = DefaultString
                        End If
                    End If
                End If
            Next

        End With

        'パネルのイニシャライズ完了
        pnlMain.Controls.AddRange(btnPanels)
        ' Set before Panel_Move so later Resize events know the array is ready.
        PanelInit = True

        '配置調整
        Call Panel_Move()

        Me.ResumeLayout(False)
    End Sub

    Private Sub Panel_Move()
        Dim h As Integer
        Dim w As Integer
        Dim top As Integer
        Dim left As Integer

        ' Each cell gets an equal share of the board minus a 20-pixel frame, less a 10-pixel gap.
        ' A board width of 520 and 5 columns give 500 / 5 - 10 = 90, placing buttons at x = 15,
        ' 115, 215 and so on.
        With AppSet
            '列幅
            w = CInt((pnlMain.Width - 20) / .ColumnCount - 10)
            If w < 1 Then w = 1
            '行の高さ
            h = CInt((pnlMain.Height - 20) / .RowCount - 10)
            If h < 1 Then h = 1

            '先頭座標
            top = 15
            ' The starting font size is half the width divided by the digit count of the panel
            ' total, capped at half the height. With w = 90, h = 60 and 25 panels, 90 * 0.5 / 2 =
            ' 22.5, which is below 30 and is used. FontSizeMente then shrinks it further if the
            ' text still does not fit.
            Dim w_base As Single = CSng(w * 0.5 / btnPanels.Length.ToString.Length)
            Dim h_base As Single = h * 0.5F
            If h_base < w_base Then
                w_base = h_base
            End If
            If w_base < 0 Then w_base = 0.1F

            ' idx walks the buttons row by row, so button idx sits at row idx \ ColumnCount and
            ' column idx Mod ColumnCount.
            Dim idx As Integer = 0
            Me.SuspendLayout()
            For i As Integer = 0 To .RowCount - 1

                '左端座標
                left = 15

                For j As Integer = 0 To .ColumnCount - 1
                    With btnPanels(idx)
                        .Size = New System.Drawing.Size(w, h)
                        .Location = New System.Drawing.Point(left, top)

                        'パネルのフォントサイズ調整
                        .Font = New Font("MS Gothic", w_base)

                        '表示済みの場合は景品画像を設定
                        If PanelInfo(idx).Showed Then
                            ' Opened panels rebuild their thumbnail from the image file at the new
                            ' button size, and the previous button image is disposed once it has
                            ' been replaced.
                            Dim FilePath As String = GiftListMain.Item(PanelInfo(idx).GiftIndex).ImageFile
                            If IO.File.Exists(FilePath) Then
                                Using img As Image = Image.FromFile(FilePath)
                                    Dim old As Image = .Image
                                    .Image = New Bitmap(img, Scalling(img, New Size(.Width, .Height)))
                                    If old IsNot Nothing Then old.Dispose()
                                End Using
                            End If
                        End If

                        ' Passing .Font ByRef lets VB copy the shrunken font back into the
                        ' button's Font property when the call returns.
                        FontSizeMente(.Text, .Font, btnPanels(idx))
                    End With

                    idx += 1
                    '次パネルの左端間隔
                    left += w + 10
                Next

                '次パネルの上端間隔
                top += h + 10
            Next
            Me.ResumeLayout(False)
        End With
    End Sub

    'パネルの文字列に合わせてフォントを調整
    Private Sub FontSizeMente(ByVal text As String, ByRef font As Font, ByRef btn As Button)
        ' Sizing is driven by the longest line only, cut to OneLineLength + 1 characters. Text
        ' with a line feed, or with an over-long line, is left-aligned. The font shrinks in
        ' 0.5-point steps until the measured text fits with a 20-pixel margin or the size reaches
        ' 0.5.
        Dim multiLine As Boolean = False
        Dim line() As String = text.Split(vbLf)
        If line.Length > 1 Then multiLine = True

        'いずれかの行をベースに調整
        Dim baseLen As Integer = 0
        Dim baseLine As Integer = 0
        For i As Integer = 0 To line.Length - 1
            If baseLen < line(i).Length Then
                baseLen = line(i).Length
                baseLine = i
            End If
        Next
        text = line(baseLine)

        '上限行文字数を超える場合、カットし、さらに1行とする
        Dim i_len As Integer = AppSet.OneLineLength + 1
        ' For example, with OneLineLength 10, an 18-character line is measured by its first 11
        ' characters only.
        If baseLen > i_len Then
            text = text.Substring(0, i_len)
            multiLine = True
        End If

        Dim s As SizeF
        Using g As Graphics = btn.CreateGraphics
            Do
                s = g.MeasureString(text, font)
                If s.Width < btn.Width - 20 AndAlso s.Height < btn.Height - 20 Then Exit Do

                If font.Size <= 0.5 Then Exit Do

                Dim smaller As New Font(font.Name, font.Size - 0.5F)
                ' Intermediate fonts are disposed, but the font the button currently holds is kept
                ' because the button still uses it.
                If font IsNot btn.Font Then font.Dispose()
                font = smaller
            Loop
        End Using

        If multiLine Then
            btn.TextAlign = ContentAlignment.MiddleLeft
        Else
            btn.TextAlign = ContentAlignment.MiddleCenter
        End If
    End Sub

#End Region

#Region "マウスでの選択"

    Private Sub btnPanels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        ' Panel index from the name: btnPanel3 is index 3 and panel number 4.
        Dim index As Integer = CInt(btn.Name.Substring(8))

        '既に他の処理中なら戻る
        If PanelOpening Then Exit Sub
        PanelOpening = True

        '表示する景品を選択
        Dim gift As GiftList.GiftItem
        Dim Showed As Boolean
        With GiftListMain
            If PanelInfo(index).Showed = False Then
                Showed = False

                ' The teaser runs only for unopened panels, before the gift is chosen.
                If AppSet.Wait Then Call WaitPanel(btn)

                ' A panel already tied to a gift, pinned or given default text in Panel_Init,
                ' opens that gift; otherwise one is drawn.
                If PanelInfo(index).GiftIndex >= 0 Then
                    '指定されている場合
                    gift = .Item(PanelInfo(index).GiftIndex)
                    .Item(PanelInfo(index).GiftIndex).Showed = True
                Else
                    'ランダム
                    Dim rnd As New MyRandom(.GiftCount)
                    ' Draws at most three times the gift count before giving up with an error, so
                    ' conditions that exclude every gift cannot hang the form.
                    Dim max As Integer = .GiftCount * 3
                    Dim i As Integer
                    Dim j As Integer
                    Do
                        j = rnd.NextRand
                        i += 1
                        If i > max Then
                            'データ値の異常などで抽出がループした場合
                            MessageBox.Show(Me, "景品の選出にエラーが発生しました。" & vbCrLf & vbCrLf & _
                                            "景品総数に対するパネル数の設定や、パネル指定、" & vbCrLf & _
                                            "遅れ設定などに不都合がある可能性があります。" & vbCrLf & vbCrLf & _
                                            "再度、設定を確認してください。", _
                                            "選出エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            PanelOpening = False
                            Exit Sub
                        End If

                        ' A gift is skipped while its Delay exceeds the number of panels opened so
                        ' far: with Delay 5 it can first appear on the sixth opening, once
                        ' ShowedCount is 5. Gifts already shown, pinned to another panel, or
                        ' holding default text, which already sit on their own panel, are skipped
                        ' too.
                        If .Item(j).Delay > .ShowedCount Then Continue Do
                        If .Item(j).Showed Then Continue Do
                        If .Item(j).PanelNumber <> 0 AndAlso .Item(j).PanelNumber <> index + 1 Then Continue Do
                        If .Item(j).DefaultString <> Nothing Then Continue Do
                        Exit Do
                    Loop

                    gift = .Item(j)
                    .Item(j).Showed = True
                    PanelInfo(index).GiftIndex = j
                End If
                PanelInfo(index).Showed = True
                ' Counts new openings only; reopening a shown panel does not advance the Delay
                ' threshold.
                .ShowedCount += 1

            Else
                '既に表示済みだった場合、同じものを選択
                Showed = True
                ' Reopened panels repeat their gift, and Showed records this so the gift's own
                ' sound below is not played a second time.
                gift = .Item(PanelInfo(index).GiftIndex)
            End If
        End With

        '再生音の設定があれば音を流す
        If AppSet.Sound Then
            ' SoundStyle 0 plays the gift's own file from the sound folder now. Otherwise the
            ' common opening sound plays here, with a flag saying whether the gift has its own
            ' sound, and the gift's sound follows after the reveal.
            If AppSet.SoundStyle = 0 Then
                'ファイル指定
                Call PlaySound(My.Application.Info.DirectoryPath & "\sound\" & gift.Sound, False)
            Else
                Call PlaySound(AppSet.OpenSound, (gift.Sound <> ""))
            End If
        End If

        'イメージを描く
        Dim g As Graphics = pictGift.CreateGraphics
        ' Clears the last picture so it does not flash as the overlay appears.
        g.Clear(pictGift.BackColor)
        g.Dispose()

        pnlGift.Size = btn.Size
        pnlGift.Location = btn.Location

        '景品イメージの設定
        Call Image_Set(gift.ImageFile)

        '景品名の設定
        GiftName = ""

        ' GiftName stays empty during the animation so no caption is drawn until the end. With
        ' Effect on, eleven frames grow pnlGift linearly from the button's bounds to the whole
        ' board: at i = 5, a button at x = 200 and 100 pixels wide on a 600-pixel board gives x =
        ' 100 and width 350.
        If AppSet.Effect Then
            'フェードイン的な表示設定
            pnlGift.Visible = True

            For i As Integer = 0 To 10
                pnlGift.Top = CInt(btn.Top * (1 - i / 10))
                pnlGift.Left = CInt(btn.Left * (1 - i / 10))
                pnlGift.Width = CInt((pnlMain.Width - btn.Width) / 10 * i + btn.Width)
                pnlGift.Height = CInt((pnlMain.Height - btn.Height) / 10 * i + btn.Height)


                Call Scalling(GiftImage)
                Call Image_Paint()
                ' Fills the area around the new image rectangle so leftovers of the previous frame
                ' are erased.
                Call Image_Clear()
                System.Threading.Thread.Sleep(10)
            Next
        Else
            pnlGift.Top = 0
            pnlGift.Left = 0
            pnlGift.Width = pnlMain.Width
            pnlGift.Height = pnlMain.Height

            Call Scalling(GiftImage)
            Call Image_Paint()
            pnlGift.Visible = True
        End If
        GiftName = gift.Name

        ' The opened button keeps a thumbnail of the gift sized to fit it, or the gift name in a
        ' fitted font when no image loaded.
        If Me.GiftImage IsNot Nothing Then
            btn.BackColor = Me.BackColor
            btn.Text = ""
            btn.Image = New Bitmap(Me.GiftImage, _
                                   Scalling(Me.GiftImage, New System.Drawing.Size(btn.Width, btn.Height)))
        Else
            btn.Text = Me.GiftName
            FontSizeMente(btn.Text, btn.Font, btn)
        End If

        '開封音の再生指定があれば再生
        If AppSet.Sound Then
            If AppSet.SoundStyle = 1 Then
                '再生音を設定
                If gift.Sound <> "" AndAlso Showed = False Then
                    '前音が止まるのを少し待つ
                    System.Windows.Forms.Application.DoEvents()
                    ' Calls WaitSound between the opening sound and the gift's own sound; this
                    ' second sound plays only on a panel's first opening.
                    Call WaitSound()
                    Call PlaySound(My.Application.Info.DirectoryPath & "\sound\" & gift.Sound, False)
                End If
            End If
        End If

        '終了
        PanelOpening = False
        Exit Sub

    End Sub

#End Region

#Region "待ち設定時の動作"

    ''' <summary>
    ''' Runs the suspense phase before a panel opens. It computes a deadline, grows the overlay from
    ''' the button, then loops showing random gift images, random pictures from the WaitPicture
    ''' folder, or a seconds countdown, depending on WaitIndex, and finally hides the overlay.
    ''' </summary>
    Private Sub WaitPanel(ByRef btn As Button)
        Dim EndTime As Integer
        Dim WaitSoundPlaying As Boolean = False

        If AppSet.Sound Then
            Dim sound As String = AppSet.WaitSound
            Dim lpszReturnString As New System.Text.StringBuilder(20)
            ' The file is opened briefly through MCI only to query its length, and the returned
            ' text is parsed as a number.
            mciSendString("open """ & sound & """", Nothing, 0, IntPtr.Zero)
            mciSendString("status """ & sound & """ length", lpszReturnString, lpszReturnString.Capacity, IntPtr.Zero)
            mciSendString("close """ & sound & """", Nothing, 0, IntPtr.Zero)

            If lpszReturnString.Length > 0 Then
                Dim s As Integer = Convert.ToInt32(lpszReturnString.ToString)
                If s <= 0 Then s = 1
                ' EndTime becomes the smallest whole multiple of the sound length that reaches
                ' WaitTime, and always at least one length, so the wait ends on a complete
                ' repetition. A length of 3000 with WaitTime 7000 gives 3000, 6000, then 9000, and
                ' the current tick count minus 100 is added. The floor of 1 keeps a zero length
                ' from looping forever.
                Do
                    EndTime += s
                Loop While EndTime < AppSet.WaitTime
                EndTime += Environment.TickCount - 100
                WaitSoundPlaying = True

                Call PlaySound(AppSet.WaitSound, True)
            Else
                MessageBox.Show(Me, "再生音の設定に失敗しました。" & vbCrLf & vbCrLf & _
                                "音声ファイルに問題がある可能性があります。", _
                                "再生音設定エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Without a usable length, the wait is WaitTime added to the tick count and no
                ' sound loop is kept up.
                EndTime = Environment.TickCount + AppSet.WaitTime
                WaitSoundPlaying = False
            End If
        Else
            EndTime = Environment.TickCount + AppSet.WaitTime
            WaitSoundPlaying = False
        End If

        'イメージを描く
        Dim g As Graphics = pictGift.CreateGraphics
        g.Clear(pictGift.BackColor)
        g.Dispose()

        pnlGift.Size = btn.Size
        pnlGift.Location = btn.Location

        '景品イメージの設定
        Me.GiftName = ""
        ' Cleared so the overlay starts blank and the countdown mode draws only text.
        If Me.GiftImage IsNot Nothing Then Me.GiftImage.Dispose()
        Me.GiftImage = Nothing

        If AppSet.Effect Then
            'フェードイン的な表示設定
            pnlGift.Visible = True

            For i As Integer = 0 To 10
                pnlGift.Top = CInt(btn.Top * (1 - i / 10))
                pnlGift.Left = CInt(btn.Left * (1 - i / 10))
                pnlGift.Width = CInt((pnlMain.Width - btn.Width) / 10 * i + btn.Width)
                pnlGift.Height = CInt((pnlMain.Height - btn.Height) / 10 * i + btn.Height)


                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(10)
            Next
        Else
            pnlGift.Top = 0
            pnlGift.Left = 0
            pnlGift.Width = pnlMain.Width
            pnlGift.Height = pnlMain.Height
            pnlGift.Visible = True
        End If


        'イメージの選択
        If AppSet.WaitIndex = 0 Then
            '景品一覧から選択
            Dim rnd As New MyRandom(GiftListMain.GiftCount)
            Dim i As Integer
            Dim gift As GiftList.GiftItem
            Do
                ' Each pass shows one gift image at 90 percent of its fitted size, placed at
                ' random when WaitRandomList is set. Images that fail to load are passed over
                ' without pausing.
                i = rnd.NextRand
                gift = GiftListMain.Item(i)

                Me.GiftName = ""
                Call Image_Set(gift.ImageFile)

                If Me.GiftImage IsNot Nothing Then
                    Call Scalling(Me.GiftImage, 0.9, AppSet.WaitRandomList)
                    Call Image_Paint()
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                End If
                ' While time remains and playerStatus reads 0, the wait sound is started again.
                ' The loop ends only once the deadline has passed and playerStatus reads 0.
                If playerStatus = 0 AndAlso _
                Environment.TickCount <= EndTime Then
                    If WaitSoundPlaying Then Call PlaySound(AppSet.WaitSound, True)
                End If
            Loop Until playerStatus = 0 AndAlso _
            Environment.TickCount > EndTime

        ElseIf AppSet.WaitIndex = 1 Then
            'フォルダから選択
            Dim files() As String
            Dim i As Integer
            Dim rndFolder As MyRandom
            Dim folder As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "WaitPicture")
            ' The folder is created when absent.
            If IO.Directory.Exists(folder) = False Then IO.Directory.CreateDirectory(folder)

            Dim FilePatern() As String = New String() _
            {"*.jpg", "*.jpeg", "*.png", "*.gif", "*.bmp", "*.tif", "*.tiff"}

            ' files grows by one with each match and i counts them, so after the loop i is the
            ' number of pictures found across all patterns; MyRandom is then built over that
            ' count.
            ReDim files(0)
            i = 0
            For Each f As String In FilePatern
                Dim newFiles() As String = IO.Directory.GetFiles(folder, f)
                For Each str As String In newFiles
                    ReDim Preserve files(i)
                    files(i) = str
                    i += 1
                Next
            Next
            rndFolder = New MyRandom(i)

            Do
                i = rndFolder.NextRand
                Call Image_Set(files(i))

                If Me.GiftImage IsNot Nothing Then
                    Call Scalling(Me.GiftImage, 0.9, AppSet.WaitRandomFolder)
                    Call Image_Paint()
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                End If
                If playerStatus = 0 AndAlso _
                Environment.TickCount <= EndTime Then
                    If WaitSoundPlaying Then Call PlaySound(AppSet.WaitSound, True)
                End If
            Loop Until playerStatus = 0 AndAlso _
            Environment.TickCount > EndTime

        ElseIf AppSet.WaitIndex = 2 Then
            Me.GiftImage = Nothing

            ' Remaining whole seconds are shown rounded up: 2500 ms left shows 3 and 400 ms shows
            ' 1. Invalidate routes drawing to the Paint handler, which enlarges the text because
            ' no image is set.
            Do
                '残り時間を表示
                Me.GiftName = ((EndTime - Environment.TickCount) \ KeyDelayTime + 1).ToString
                pictGift.Invalidate()

                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(100)

                If WaitSoundPlaying AndAlso _
                playerStatus = 0 AndAlso _
                Environment.TickCount <= EndTime Then
                    Call PlaySound(AppSet.WaitSound, True)
                End If
            Loop While Environment.TickCount <= EndTime

        End If

        'イメージを消去
        pnlGift.Visible = False
        ' Hiding the overlay and pumping messages lets the board repaint before btnPanels_Click
        ' draws the chosen gift.
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
    End Sub

    '景品表示
    Private Sub pictGift_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pictGift.Paint
        ' Starts from the shared setting font, which is never disposed here; every font derived
        ' from it is disposed at the end.
        Dim font As Font = AppSet.GiftNameFont

        '画像がある場合は描く
        Dim fmt As New StringFormat
        ' With an image, the caption sits at the bottom over it; without one, it is centered at
        ' double size.
        If Me.GiftImage IsNot Nothing Then
            e.Graphics.DrawImage(Me.GiftImage, ImageRect)
            fmt.LineAlignment = StringAlignment.Far

        Else
            font = New Font(font.Name, font.Size * 2.0F)
            fmt.LineAlignment = StringAlignment.Center
        End If
        ' Text area inset 30 pixels on each side.
        Dim r As New Rectangle(30, 30, pictGift.Width - 60, pictGift.Height - 60)

        Dim multiLine As Boolean = False
        Dim line() As String = Me.GiftName.Split(vbLf)
        If line.Length > 1 Then multiLine = True

        'いずれかの行をベースに調整
        Dim baseLen As Integer = 0
        Dim baseLine As Integer = 0
        For i As Integer = 0 To line.Length - 1
            If baseLen < line(i).Length Then
                baseLen = line(i).Length
                baseLine = i
            End If
        Next
        Dim text As String = line(baseLine)

        '上限行文字数を超える場合、カットし、さらに1行とする
        Dim i_len As Integer = AppSet.OneLineLength + 1
        If text.Length > i_len Then
            text = text.Substring(0, i_len)
            multiLine = True
        End If

        Dim s As SizeF
        ' Shrinks in 0.1-point steps until the longest line fits the inset area, stopping at 0.1
        ' points.
        Do
            s = e.Graphics.MeasureString(text, font)
            If s.Width < r.Width AndAlso s.Height < r.Height Then Exit Do

            If font.Size <= 0.1 Then Exit Do

            Dim smaller As New Font(font.Name, font.Size - 0.1F)
            If font IsNot AppSet.GiftNameFont Then font.Dispose()
            font = smaller
        Loop

        If multiLine Then
            fmt.Alignment = StringAlignment.Near
        Else
            fmt.Alignment = StringAlignment.Center
        End If
        ' Lines that still overflow the area end in an ellipsis.
        fmt.Trimming = StringTrimming.EllipsisCharacter

        'パスの作成
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath()
        'フォントとサイズ、位置を指定してパスに文字列を追加する
        gp.AddString(Me.GiftName, font.FontFamily, CInt(font.Style), font.Size, r, fmt)

        ' Text is drawn as a path so it can be filled in the configured color and outlined in a
        ' contrasting one from Color_check.
        Using b As New SolidBrush(AppSet.GiftNameFontColor), p As New Pen(Color_check(AppSet.GiftNameFontColor, Color.Black))
            e.Graphics.FillPath(b, gp)
            e.Graphics.DrawPath(p, gp)
        End Using
        gp.Dispose()
        If font IsNot AppSet.GiftNameFont Then font.Dispose()
    End Sub

    Private Sub pictGift_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pictGift.Click
        ' Clicks during an opening are ignored, so the overlay cannot be closed mid-animation.
        If PanelOpening Then Exit Sub
        '終わっていれば、タクスクリーンを消去
        pnlGift.Visible = False
    End Sub

    'イメージを更新
    Private Sub Image_Paint()
        '画像を描く
        Using g As Graphics = pictGift.CreateGraphics
            ' Draws directly on the control rather than through Paint, for the animation and
            ' teaser loops; with no image, the whole area is cleared.
            If Me.GiftImage IsNot Nothing Then
                g.DrawImage(Me.GiftImage, ImageRect)
            Else
                Using b As New SolidBrush(pictGift.BackColor)
                    g.FillRectangle(b, 0, 0, pictGift.Width, pictGift.Height)
                End Using
            End If
        End Using
    End Sub

    '画像の再描画
    Private Sub Image_Clear()
        '画像を描く
        Using g As Graphics = pictGift.CreateGraphics
            ' Fills the four bands outside ImageRect, left, top, right and bottom, with the
            ' background, leaving the image itself untouched.
            Using b As New SolidBrush(pictGift.BackColor)
                '左(小さくなったパネルの枠内)
                If Me.ImageRect.Left > 0 Then
                    g.FillRectangle(b, 0, 0, Me.ImageRect.Left, pictGift.Height)
                End If
                '上
                If Me.ImageRect.Top > 0 Then
                    g.FillRectangle(b, 0, 0, pictGift.Width, Me.ImageRect.Top)
                End If
                '右
                If Me.ImageRect.Right < pictGift.Right Then
                    g.FillRectangle(b, Me.ImageRect.Right, 0, pictGift.Right - Me.ImageRect.Right, pictGift.Height)
                End If
                '下
                If Me.ImageRect.Bottom < pictGift.Bottom Then
                    g.FillRectangle(b, 0, Me.ImageRect.Bottom, pictGift.Width, pictGift.Bottom - Me.ImageRect.Bottom)
                End If
            End Using
        End Using
    End Sub

    '景品イメージの設定
    Private Sub Image_Set(ByVal File As String)
        Try
            ' Any previous image is disposed first. A missing or unreadable file leaves GiftImage
            ' as Nothing, which the callers treat as text-only display.
            If Me.GiftImage IsNot Nothing Then Me.GiftImage.Dispose()
            If IO.File.Exists(File) Then
                Me.GiftImage = Image.FromFile(File)
                Call Scalling(GiftImage)
            Else
                Me.GiftImage = Nothing
            End If
        Catch ex As Exception
            Me.GiftImage = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fits img inside pictGift, keeping its aspect ratio by dividing by the larger of the two size
    ''' ratios, then applies scale. An 800 x 600 image in a 400 x 400 box gives ratios 2 and 1.5, so
    ''' it is divided by 2 to 400 x 300 and centered at (0, 50). With rand, the rectangle goes to a
    ''' random spot that stays inside the box.
    ''' </summary>
    Private Sub Scalling(ByVal img As Image, Optional ByVal scale As Single = 1.0, Optional ByVal rand As Boolean = False)
        If img Is Nothing Then Exit Sub

        Dim scaleX As Double = img.Width / pictGift.Width
        Dim scaleY As Double = img.Height / pictGift.Height

        If scaleX < scaleY Then
            '縦に合わせる
            Me.ImageRect.Width = CInt(img.Width / scaleY * scale)
            Me.ImageRect.Height = CInt(img.Height / scaleY * scale)
        Else
            '横に合わせる
            Me.ImageRect.Width = CInt(img.Width / scaleX * scale)
            Me.ImageRect.Height = CInt(img.Height / scaleX * scale)
        End If

        If rand Then
            Dim rnd As New Random
            Me.ImageRect.X = rnd.Next(0, pictGift.Width - Me.ImageRect.Width)
            Me.ImageRect.Y = rnd.Next(0, pictGift.Height - Me.ImageRect.Height)
        Else
            Me.ImageRect.X = CInt((pictGift.Width - Me.ImageRect.Width) / 2)
            Me.ImageRect.Y = CInt((pictGift.Height - Me.ImageRect.Height) / 2)
        End If
    End Sub

    '景品イメージのサイズを算出
    Private Function Scalling(ByVal img As Image, ByVal baseSize As Size) As Size
        ' Same aspect-preserving fit against baseSize, returning only the size, for button
        ' thumbnails. With no image, the base size is returned unchanged.
        If img Is Nothing Then Return baseSize

        Dim scaleX As Double = img.Width / baseSize.Width
        Dim scaleY As Double = img.Height / baseSize.Height

        If scaleX < scaleY Then
            '縦に合わせる
            Return New Size(CInt(img.Width / scaleY), CInt(img.Height / scaleY))
        Else
            '横に合わせる
            Return New Size(CInt(img.Width / scaleX), CInt(img.Height / scaleX))
        End If
    End Function

#End Region

#Region "キーボードでの選択"

    Private Sub btnPanels_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        With AppSet
            ' Index recovered from the button name as in the click handler.
            Dim i As Integer = CInt(CType(sender, Button).Name.Substring(8))
            Dim count As Integer = .ColumnCount * .RowCount
            If e.KeyCode = Keys.Up Then
                '上
                Do
                    i -= .ColumnCount
                    If i < 0 Then i += count
                Loop While btnPanels(i).Enabled = False
                btnPanels(i).Focus()

                ' Marks the arrow as an input key, so the default focus navigation does not also
                ' move focus.
                e.IsInputKey = True

            ElseIf e.KeyCode = Keys.Down Then
                '下
                Do
                    i += .ColumnCount
                    If i >= count Then i -= count
                Loop While btnPanels(i).Enabled = False
                btnPanels(i).Focus()

                e.IsInputKey = True

            ElseIf e.KeyCode = Keys.Escape Then
                '終わっていれば、タクスクリーンを消去
                pnlGift.Visible = False

            ElseIf e.KeyCode = Keys.Enter Then
                If pnlGift.Visible Then
                    pnlGift.Visible = False
                    e.IsInputKey = True
                ElseIf txtNumber.Enabled Then
                    Call PanelNumberEnter()
                    e.IsInputKey = True
                End If

            ElseIf e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 Then
                ' Digits typed while no gift is shown collect in txtNumber. Keys.D0 to D9 equal
                ' the character codes of 0 to 9, so Chr gives the digit.
                If pnlGift.Visible = False Then
                    txtNumber.Text = txtNumber.Text & Chr(CInt(e.KeyCode))
                    ' The first digit opens a one-second window and pumps messages until it
                    ' expires. Each further digit arrives in a nested call that only pushes the
                    ' deadline back, so typing 1 and then 2 within a second selects panel 12.
                    ' Enter calls PanelNumberEnter early, which zeroes KeyWaitTime and so ends
                    ' this wait.
                    If KeyWaitTime = 0 Then

                        KeyWaitTime = Environment.TickCount + KeyDelayTime
                        txtNumber.Visible = True
                        txtNumber.Enabled = True

                        Do
                            System.Windows.Forms.Application.DoEvents()
                            System.Threading.Thread.Sleep(10)
                        Loop While KeyWaitTime >= Environment.TickCount

                        Call PanelNumberEnter()

                    Else
                        KeyWaitTime = Environment.TickCount + KeyDelayTime
                    End If
                End If
                e.IsInputKey = True


            End If
        End With

    End Sub

    'テンキーで押された番号を選択
    Private Sub PanelNumberEnter()
        With txtNumber
            ' Numbers outside 1 to the panel count are ignored; the field is cleared and hidden
            ' either way.
            If IsNumeric(.Text) Then
                Dim i As Integer = Convert.ToInt32(.Text)
                ' PerformClick routes through btnPanels_Click, so keyboard selection follows the
                ' same path as the mouse.
                If i > 0 AndAlso i <= btnPanels.Length Then btnPanels(i - 1).PerformClick()
            End If

            '指定直後にテキスト消去
            .Text = ""
            .Enabled = False
            .Visible = False
            ' Zero means no digit window is open, which the key handler checks before starting
            ' one.
            KeyWaitTime = 0
        End With
    End Sub

#End Region

#Region "マウスオーバーでの色動的変更・コンテキストメニュー"

    Private Sub btnPanels_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        With CType(sender, Button)
            .BackColor = AppSet.PanelMouseHoverColor
            .ForeColor = Color_check(.BackColor, Color.Black)
        End With
    End Sub

    Private Sub btnPanels_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        With CType(sender, Button)
            ' Opened panels that carry a thumbnail return to the form color; others return to the
            ' panel color.
            If .Image Is Nothing Then
                .BackColor = AppSet.PanelColor
            Else
                .BackColor = Me.BackColor
            End If
            .ForeColor = Color_check(.BackColor, Color.Black)
        End With
    End Sub

    Private Sub cmnuMain_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuMain.Opening
        With cmnuMainMute
            ' The menu state is derived from AppSet.Sound each time the menu opens.
            .Checked = Not AppSet.Sound
            If .Checked Then
                .Text = "ミュート解除(&M)"
            Else
                .Text = "ミュート(&M)"
            End If
        End With
    End Sub

    'リセット
    Private Sub cmnuMainReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMainReset.Click
        'フラグリセット
        For Each gift As GiftList.GiftItem In GiftListMain.Items
            ' Clearing every Showed flag and ShowedCount lets all gifts be drawn again and
            ' restarts the Delay thresholds.
            gift.Showed = False
        Next
        GiftListMain.ShowedCount = 0

        'パネルリセット
        For Each btn As Button In btnPanels
            ' The old buttons are taken off the board and disposed before Panel_Init builds and adds a
            ' new set.
            Me.pnlMain.Controls.Remove(btn)
            btn.Dispose()
        Next
        ' Panel_Init rebuilds PanelInfo with every entry unopened and places the default-text
        ' gifts again.
        Call Panel_Init()
        btnPanels(0).Focus()
    End Sub

    'オプション
    Private Sub cmnuMainOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMainOption.Click
        ' The gift list is written to file before the options window opens.
        Call GiftListMain.WriteXml(GiftListFile)

        ' Mono recreates the window for ShowInTaskbar and leaves the old panels' windows over the
        ' board, so the taskbar button is hidden on Windows only.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then Me.ShowInTaskbar = False
        ' The main form stays disabled while options are open.
        Me.Enabled = False

        ' A new options window is created when InitData is set on the current one; otherwise the
        ' existing window is shown again.
        If frmOp.InitData Then
            frmOp = New frmOption()
            frmOp.TopLevel = True
            frmOp.Show()
        Else
            frmOp.TopLevel = True
            frmOp.Visible = True
        End If


    End Sub

    'オプション処理後のパネルリセット
    Public Sub OptionChange()
        ' Rebuilds the board from the current settings; unlike reset, the gifts' Showed flags and
        ' ShowedCount are left as they are.
        For Each btn As Button In btnPanels
            Me.pnlMain.Controls.Remove(btn)
            btn.Dispose()
        Next
        Call Panel_Init()
        btnPanels(0).Focus()
    End Sub

    'フルスクリーン
    Private Sub cmnuMainFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMainFull.Click
        ' Borderless and maximized gives full screen, and the menu text tracks the current mode.
        If Me.FormBorderStyle = FormBorderStyle.None Then
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Me.WindowState = FormWindowState.Normal
            cmnuMainFull.Text = "フルスクリーン(&F)"
        Else
            Me.FormBorderStyle = FormBorderStyle.None
            Me.WindowState = FormWindowState.Maximized
            cmnuMainFull.Text = "フルスクリーン中止(&F)"
        End If
    End Sub

    'ミュート
    Private Sub cmnuMainMute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMainMute.Click
        With cmnuMainMute
            ' The check state before the toggle means muted, so it becomes the new Sound value: a
            ' checked item turns sound back on.
            AppSet.Sound = .Checked
            .Checked = Not .Checked
            If .Checked Then
                .Text = "ミュート解除(&M)"
            Else
                .Text = "ミュート(&M)"
            End If
        End With
    End Sub


    '終了
    Private Sub cmnuMainExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMainExit.Click
        Me.Close()
    End Sub

#End Region

End Class
