Imports System.IO

''' <summary>One test for each job the program offers, run through its own start.</summary>
Public Class Jobs

    <Fact>
    Public Sub Start_ShowsTheBoardFromTheSettingsAndGiftList()
        ' A 2 x 3 board gives six panels for three gifts; only the first three are enabled, and
        ' "Top" is the default text of the third gift.
        Dim f = Start(2, 3, Gift("A"), Gift("B"), Gift("C", text:="Top"))
        Assert.Equal(6, Panels(f).Length)
        Dim texts = Enumerable.Range(1, 3).Select(Function(n) Panel(f, n).Text).ToArray()
        Assert.Equal(1, texts.Count(Function(t) t = "Top"))
        ' Each enabled panel not showing "Top" shows its own number; if panel 2 shows "Top",
        ' panels 1 and 3 show "1" and "3".
        Assert.All(Enumerable.Range(1, 3).Where(Function(n) texts(n - 1) <> "Top"), Sub(n) Assert.Equal(n.ToString, texts(n - 1)))
        Assert.All(Enumerable.Range(1, 3), Sub(n) Assert.True(Panel(f, n).Enabled AndAlso Panel(f, n).BackColor = AppSet.PanelColor))
        ' Panels beyond the gift count are disabled and blank.
        Assert.All(Enumerable.Range(4, 3), Sub(n) Assert.False(Panel(f, n).Enabled OrElse Panel(f, n).Text <> ""))
        Assert.Equal(AppSet.MainBackColor, f.BackColor)
        Assert.Equal(AppSet.MainLocation, f.Location)
    End Sub

    <Fact>
    Public Sub OpenPanel_ShowsTheGiftAndKeepsAThumbnailOrItsName()
        ' Car is fixed to panel 1 and has an 80 x 60 picture; Ball has none.
        Dim f = Start(2, 3, Gift("Car", Picture("car.png", 80, 60), panel:=1), Gift("Ball"))
        Panel(f, 1).PerformClick()
        Assert.True(f.pnlGift.Visible)
        Assert.Equal(f.pnlMain.Size, f.pnlGift.Size)
        Assert.NotNull(Panel(f, 1).Image)
        ' Reads the private GiftImage field to hold the picture the cover is showing, so the test
        ' can check later that it was released.
        Dim shown = CType(GetType(frmMain).GetField("GiftImage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Image)

        ' Hides the cover directly, so the next click starts from the board.
        f.pnlGift.Visible = False
        Panel(f, 2).PerformClick()
        ' With no picture, the opened panel keeps the gift's name as its text.
        Assert.Equal("Ball", Panel(f, 2).Text)
        ' The previous gift's picture is released when the next gift is shown.
        Assert.Throws(Of ArgumentException)(Function() shown.Width)
        f.pnlGift.Visible = False
        ' Clicking an opened panel shows its gift again without a new draw, so the showed count
        ' stays at 2.
        Panel(f, 2).PerformClick()
        Assert.True(f.pnlGift.Visible)
        Assert.Equal("Ball", Panel(f, 2).Text)
        Assert.Equal(2, GiftListMain.ShowedCount)
    End Sub

    <Fact>
    Public Sub Cover_ClosesOnClickEscapeAndEnter()
        Dim f = Start(2, 3, Gift("A"))
        Panel(f, 1).PerformClick()
        ' The cover closes three ways: a click on the picture, Escape and Enter.
        Raise(f.pictGift, "OnClick", EventArgs.Empty)
        Assert.False(f.pnlGift.Visible)
        Panel(f, 1).PerformClick()
        Key(Panel(f, 1), Keys.Escape)
        Assert.False(f.pnlGift.Visible)
        Panel(f, 1).PerformClick()
        Key(Panel(f, 1), Keys.Enter)
        Assert.False(f.pnlGift.Visible)
    End Sub

    <Fact>
    Public Sub Keyboard_DigitsOpenTheirPanelAndArrowsWrap()
        Dim f = Start(2, 3, Gift("A"), Gift("B"), Gift("C"), Gift("D"))
        ' A six-panel board has no panel 9, so the key opens nothing.
        Key(Panel(f, 1), Keys.D9)
        Assert.False(f.pnlGift.Visible)

        Dim watch = Stopwatch.StartNew()
        Key(Panel(f, 1), Keys.D2)
        ' The bounds require an open by digit key to take between one and three seconds here.
        Assert.InRange(watch.ElapsedMilliseconds, 1000, 3000)
        Assert.True(f.pnlGift.Visible)
        Assert.NotEqual("2", Panel(f, 2).Text)
        Key(Panel(f, 1), Keys.Escape)

        watch.Restart()
        ' Enter is queued to arrive from the message loop 100 ms in, while the D3 open is waiting;
        ' the call must return within 900 ms, so that Enter cuts the wait short.
        Later(Sub() Key(Panel(f, 1), Keys.Enter))
        Key(Panel(f, 1), Keys.D3)
        Assert.InRange(watch.ElapsedMilliseconds, 0, 900)
        Assert.NotEqual("3", Panel(f, 3).Text)
        Key(Panel(f, 1), Keys.Escape)

        ' Up from panel 1 in the top row wraps to panel 4 in the same column of the bottom row,
        ' and Down brings it back.
        Key(Panel(f, 1), Keys.Up)
        Assert.Same(Panel(f, 4), f.ActiveControl)
        Key(Panel(f, 4), Keys.Down)
        Assert.Same(Panel(f, 1), f.ActiveControl)
    End Sub

    <Fact>
    Public Sub Hover_ColoursThePanel()
        Dim f = Start(2, 3, Gift("A"))
        ' Hovering sets the hover colour, and leaving restores the panel colour.
        Raise(Panel(f, 1), "OnMouseHover", EventArgs.Empty)
        Assert.Equal(AppSet.PanelMouseHoverColor, Panel(f, 1).BackColor)
        Raise(Panel(f, 1), "OnMouseLeave", EventArgs.Empty)
        Assert.Equal(AppSet.PanelColor, Panel(f, 1).BackColor)
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub Wait_RunsForWholeLoopsOfTheWaitSoundThenReveals(waitIndex As Integer)
        ' Runs once for each wait style 0 to 2, with a 400 ms wait sound and two pictures in the
        ' WaitPicture folder next to the exe.
        Dim f = Start(2, 3, Gift("A", Picture("a.png", 40, 40)))
        Directory.CreateDirectory(Path.Combine(Dir, "WaitPicture"))
        Picture(Path.Combine(Dir, "WaitPicture", "w1.png"), 30, 20)
        Picture(Path.Combine(Dir, "WaitPicture", "w2.png"), 20, 30)
        AppSet.Wait = True
        AppSet.WaitIndex = waitIndex
        AppSet.WaitRandomList = True
        AppSet.WaitRandomFolder = True
        AppSet.WaitSound = Wav(Path.Combine(Dir, "wait.wav"), 400)
        ' A 500 ms wait is longer than one 400 ms loop, so it takes two whole loops, 800 ms.
        AppSet.WaitTime = 500

        Dim watch = Stopwatch.StartNew()
        Panel(f, 1).PerformClick()
        ' Two loops of 400 ms, less 100 ms.
        Assert.InRange(watch.ElapsedMilliseconds, 700, 5000)
        Assert.True(f.pnlGift.Visible)
        Assert.NotNull(Panel(f, 1).Image)
    End Sub

    <Fact>
    Public Sub Sound_OpenSoundThenTheGiftsOwnFile()
        ' The gift names only a file name, and the test puts that file in the sound folder next to
        ' the exe.
        Dim f = Start(2, 3, Gift("A", sound:="gift.wav"))
        Directory.CreateDirectory(Path.Combine(Dir, "sound"))
        Wav(Path.Combine(Dir, "sound", "gift.wav"), 200)
        ' Style 1 plays the open sound and then the gift's own file; the test checks that the gift
        ' is still shown afterwards.
        AppSet.SoundStyle = 1
        AppSet.OpenSound = Wav(Path.Combine(Dir, "open.wav"), 200)
        Panel(f, 1).PerformClick()
        Assert.True(f.pnlGift.Visible)
        Assert.Equal("A", Panel(f, 1).Text)
    End Sub

    <Fact>
    Public Sub ContextMenu_ResetFullScreenMuteAndExit()
        Dim f = Start(2, 3, Gift("A"))
        Panel(f, 1).PerformClick()
        ' Reset puts the panel number back and clears both the count and the item's showed flag.
        f.cmnuMainReset.PerformClick()
        Assert.Equal("1", Panel(f, 1).Text)
        Assert.Equal(0, GiftListMain.ShowedCount)
        Assert.False(GiftListMain.Item(0).Showed)

        f.cmnuMainFull.PerformClick()
        Assert.Equal(FormBorderStyle.None, f.FormBorderStyle)
        ' The menu text changes to the stop-full-screen label while full screen is on.
        Assert.Equal("フルスクリーン中止(&F)", f.cmnuMainFull.Text)
        f.cmnuMainFull.PerformClick()
        Assert.Equal(FormBorderStyle.Sizable, f.FormBorderStyle)
        ' The second click gives back the sizable border and the normal window state.
        Assert.Equal(FormWindowState.Normal, f.WindowState)

        f.cmnuMainMute.PerformClick()
        ' Mute flips AppSet.Sound on each click.
        Assert.False(AppSet.Sound)
        f.cmnuMainMute.PerformClick()
        Assert.True(AppSet.Sound)

        f.cmnuMainExit.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub Options_OkRebuildsTheBoardAndCancelKeepsIt()
        Dim f = Start(2, 3, Gift("A"))
        f.cmnuMainOption.PerformClick()
        ' The main form is disabled while the options dialog is open.
        Assert.False(f.Enabled)
        Dim o = f.frmOp
        o.numRowCount.Value = 3
        o.numColumnCount.Value = 3
        o.tabOption.SelectedTab = o.tabGift
        o.btnGiftAdd.PerformClick()
        ' Row 0 holds gift A, so the added row is row 1.
        o.dgvGift.Rows(1).Cells(0).Value = "B"
        o.btnOK.PerformClick()
        Assert.True(f.Enabled)
        Assert.Equal(9, Panels(f).Length)
        ' The new 3 x 3 board has nine panels, and the two gifts enable two of them.
        Assert.Equal(2, Panels(f).Count(Function(b) b.Enabled))
        Assert.Equal(3, AppSet.RowCount)
        Assert.Equal("B", GiftListMain.Item(1).Name)

        Dim list = GiftListMain
        f.cmnuMainOption.PerformClick()
        ' Each opening makes a new options form.
        Assert.NotSame(o, f.frmOp)
        f.frmOp.numRowCount.Value = 1
        f.frmOp.tabOption.SelectedTab = f.frmOp.tabGift
        f.frmOp.btnGiftDelete.PerformClick()
        f.frmOp.btnCancel.PerformClick()
        Assert.True(f.Enabled)
        Assert.Equal(3, AppSet.RowCount)
        ' Cancel drops the row change and the deleted gift; the very same list object stays in
        ' place.
        Assert.Same(list, GiftListMain)
        Assert.Equal(2, GiftListMain.GiftCount)
    End Sub

    <Fact>
    Public Sub Exit_SavesSettingsAndGiftsForTheNextStart()
        Dim f = Start(2, 3, Gift("A", panel:=2))
        f.Size = New Size(700, 500)
        f.cmnuMainExit.PerformClick()
        ' Shutdown writes the settings and gifts, so the reset globals below are filled only from
        ' the files.
        Raise(App, "OnShutdown")

        AppSet = New AppSettings()
        GiftListMain = New GiftList()
        StartUp()
        ' The size set before exit comes back as MainSize, and the gift keeps its fixed panel 2.
        Assert.Equal(New Size(700, 500), AppSet.MainSize)
        Assert.Equal(2, AppSet.RowCount)
        Assert.Equal(2, GiftListMain.Item(0).PanelNumber)
    End Sub

    <Fact>
    Public Sub Resize_LaysThePanelsOutAgainAndRefitsTheCover()
        Dim f = Start(2, 3, Gift("A", Picture("a.png", 40, 40)))
        Dim before = Panel(f, 1).Width
        Panel(f, 1).PerformClick()
        Dim thumbnail = Panel(f, 1).Image
        ' Widening the form must lay out wider panels and refit the cover to pnlMain.
        f.Size = New Size(f.Width + 300, f.Height + 100)
        Application.DoEvents()
        Assert.True(Panel(f, 1).Width > before)
        ' The thumbnail is made again at the new size and the old one is released.
        Assert.NotSame(thumbnail, Panel(f, 1).Image)
        Assert.Throws(Of ArgumentException)(Function() thumbnail.Width)
        Assert.Equal(f.pnlMain.Size, f.pnlGift.Size)
    End Sub

End Class
