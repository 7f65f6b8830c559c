Imports System.IO

''' <summary>The rules and error paths that the jobs rest on.</summary>
Public Class Rules

    <Fact>
    Public Sub Draw_FollowsDelayFixedPanelsAndDefaultTexts()
        ' A 6 x 6 board gives 36 panels, and five gifts enable five of them.
        Dim f = Start(6, 6, Gift("Late", delay:=1), Gift("Fixed", panel:=3), Gift("Now"), Gift("Special", text:="Top"), Gift("Lost", panel:=99))
        ' A panel number outside the board falls back to the random draw.
        Assert.Equal(0, GiftListMain.Item(4).PanelNumber)
        Assert.Equal("3", Panel(f, 3).Text)
        ' The default text stands on one of the enabled panels, never on the blank ones.
        Dim special = Panels(f).Single(Function(b) b.Text = "Top")
        Assert.True(special.Enabled)

        Dim drawn As New List(Of String)
        ' Opens every enabled panel except panel 3 and the "Top" panel, which leaves three random
        ' draws.
        For Each btn In Panels(f).Where(Function(b) b.Enabled AndAlso b IsNot special AndAlso b IsNot Panel(f, 3)).ToArray()
            btn.PerformClick()
            drawn.Add(btn.Text)
        Next
        ' Only the three free gifts come out of random draws; the fixed and default-text gifts
        ' never do.
        Assert.Equal({"Late", "Lost", "Now"}, drawn.OrderBy(Function(s) s))
        ' A delay of 1 keeps Late out of the first draw.
        Assert.NotEqual("Late", drawn(0))
        Panel(f, 3).PerformClick()
        Assert.Equal("Fixed", Panel(f, 3).Text)
        special.PerformClick()
        Assert.Equal("Special", special.Text)
    End Sub

    <Fact>
    Public Sub Draw_WithNoQualifyingGiftShowsAMessageAndLeavesThePanelClosed()
        Dim f = Start(2, 3, Gift("Fixed", panel:=2), Gift("Late", delay:=5))
        ' Starts the watcher before the click, because the modal message box blocks PerformClick
        ' until it is closed.
        Dim caption = AnswerMessage()
        ' Fixed is bound to panel 2, and Late needs five gifts shown first, so no gift qualifies
        ' for panel 1.
        Panel(f, 1).PerformClick()
        Assert.Equal("選出エラー", caption())
        Assert.Equal("1", Panel(f, 1).Text)
        Assert.Equal(0, GiftListMain.ShowedCount)
        Panel(f, 2).PerformClick()
        ' The failed draw does not block panel 2's fixed gift.
        Assert.Equal("Fixed", Panel(f, 2).Text)
    End Sub

    <Fact>
    Public Sub Wait_TakesWaitTimeWithoutSoundAndShowsAMessageWhenTheLengthCannotBeRead()
        Dim f = Start(2, 3, Gift("A"), Gift("B"))
        AppSet.Wait = True
        AppSet.WaitIndex = 2
        AppSet.WaitTime = 300
        AppSet.Sound = False
        Dim watch = Stopwatch.StartNew()
        Panel(f, 1).PerformClick()
        ' With sound off, the wait lasts at least WaitTime, 300 ms.
        Assert.InRange(watch.ElapsedMilliseconds, 300, 2000)

        AppSet.Sound = True
        AppSet.WaitSound = Path.Combine(Dir, "missing.wav")
        Dim caption = AnswerMessage()
        Panel(f, 2).PerformClick()
        ' A wait sound whose length cannot be read raises the message, and the gift is still shown
        ' afterwards.
        Assert.Equal("再生音設定エラー", caption())
        Assert.True(f.pnlGift.Visible)
    End Sub

    <Fact>
    Public Sub Settings_KeepFontAndColoursThroughTheFile()
        ' Alpha 128 on MainBackColor checks that transparency survives the file, since ToArgb
        ' compares alpha too.
        Dim s As New AppSettings With {
            .GiftNameFont = New Font(FontFamily.GenericSerif, 20.5F, FontStyle.Bold Or FontStyle.Italic),
            .GiftNameFontColor = Color.FromArgb(1, 2, 3), .MainBackColor = Color.FromArgb(128, 4, 5, 6),
            .PanelColor = Color.FromArgb(7, 8, 9), .PanelMouseHoverColor = Color.FromArgb(10, 11, 12)}
        Dim file = Path.Combine(Path.GetTempPath(), "settings.xml")
        s.WriteXml(file)
        Dim r As New AppSettings
        r.ReadXml(file, r)
        Assert.Equal(s.GiftNameFont.Name, r.GiftNameFont.Name)
        ' A fractional size and combined styles must come back exactly.
        Assert.Equal(20.5F, r.GiftNameFont.Size)
        Assert.Equal(FontStyle.Bold Or FontStyle.Italic, r.GiftNameFont.Style)
        Assert.Equal(s.GiftNameFontColor.ToArgb, r.GiftNameFontColor.ToArgb)
        Assert.Equal(s.MainBackColor.ToArgb, r.MainBackColor.ToArgb)
        Assert.Equal(s.PanelColor.ToArgb, r.PanelColor.ToArgb)
        Assert.Equal(s.PanelMouseHoverColor.ToArgb, r.PanelMouseHoverColor.ToArgb)
    End Sub

    <Fact>
    Public Sub MyRandom_GivesEveryValueOnceARound()
        Dim r As New MyRandom(5)
        For round As Integer = 1 To 3
            ' Each round of five draws is an order of 0 to 4 with each value once, and this holds
            ' for three rounds in a row.
            Assert.Equal({0, 1, 2, 3, 4}, Enumerable.Range(1, 5).Select(Function(i) r.NextRand).OrderBy(Function(v) v))
        Next
    End Sub

    <Fact>
    Public Sub ColorCheck_InvertsTheForegroundWhenBrightnessOrContrastIsTooLow()
        ' Yellow on white is too pale, so the foreground is inverted: 255-255, 255-255, 255-0
        ' gives (0, 0, 255).
        Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb, Color_check(Color.White, Color.Yellow).ToArgb)
        ' White on red is inverted to black.
        Assert.Equal(Color.Black.ToArgb, Color_check(Color.Red, Color.White).ToArgb)
        ' Black on white passes and is compared as a Color, so it must come back unchanged,
        ' known-colour name included.
        Assert.Equal(Color.Black, Color_check(Color.White, Color.Black))
    End Sub

End Class
