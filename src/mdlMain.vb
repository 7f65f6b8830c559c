' Keeps application-wide state (settings and gift list objects with their file paths), a helper
' that picks a readable text color, single-player WAV playback and a shuffled number generator.
' PlaySound always stops and disposes the previous player before making a new one. In sync mode, a
' background thread plays the sound and clears playerStatus when it finishes. WaitSound polls
' playerStatus while pumping UI messages. MyRandom hands out a permutation of 0 to count-1 and
' reshuffles when it is used up.
Imports System.Runtime.InteropServices
Imports System.IO

Module mdlMain

    Public AppSetFile As String
    Public GiftListFile As String
    Public AppSet As AppSettings = New AppSettings()
    Public GiftListMain As GiftList = New GiftList()

    Public Declare Auto Function mciSendString Lib "winmm.dll" Alias _
        "mciSendString" (ByVal command As String, ByVal ReturnString As _
        System.Text.StringBuilder, ByVal ReturnLength As Integer, _
        ByVal hwndCallback As IntPtr) As Integer

    Dim player As System.Media.SoundPlayer = Nothing
    Public aliasName As String = "QuameVoSound"
    Public playerStatus As Integer

    ''' <summary>
    ''' Returns the foreground with its RGB bits flipped (alpha kept) when either of two checks
    ''' fails, and otherwise returns it unchanged. The first check is a weighted brightness
    ''' difference on a 0–255 scale: black on (64,64,64) differs by 64, which is under 125, so the
    ''' result is (191,191,191).
    ''' </summary>
    Public Function Color_check(ByVal oBack As Color, ByVal oFore As Color) As Color
        Dim fBack As Single = (oBack.R * 299 + oBack.G * 587 + oBack.B * 114) / 1000.0F
        Dim fFore As Single = (oFore.R * 299 + oFore.G * 587 + oFore.B * 114) / 1000.0F
        If Math.Abs(fBack - fFore) < 125 Then
            Return Color.FromArgb(oFore.ToArgb() Xor &HFFFFFF)
        End If

        ' Gamma-2.2 luminance; after the swap, lum1 is the brighter value for the ratio. White on
        ' (128,128,128) passes the brightness test (127) but gives about 1.05/0.27 ≈ 3.9, so
        ' (127,127,127) is returned.
        Dim lum1 As Single = CType(Math.Pow(oBack.R / 255.0, 2.2) * 0.2126 _
                             + Math.Pow(oBack.G / 255.0, 2.2) * 0.7152 _
                             + Math.Pow(oBack.B / 255.0, 2.2) * 0.0722, Single)
        Dim lum2 As Single = CType(Math.Pow(oFore.R / 255.0, 2.2) * 0.2126 _
                             + Math.Pow(oFore.G / 255.0, 2.2) * 0.7152 _
                             + Math.Pow(oFore.B / 255.0, 2.2) * 0.0722, Single)
        If lum1 < lum2 Then
            Dim t As Single = lum1 : lum1 = lum2 : lum2 = t
        End If

        If ((lum1 + 0.05) / (lum2 + 0.05)) < 5.0 Then
            Return Color.FromArgb(oFore.ToArgb() Xor &HFFFFFF)
        End If

        Return oFore
    End Function

    Public Sub PlaySound(ByVal waveFile As String, Optional ByVal Sync As Boolean = False)

        ' A missing file returns quietly and leaves any current sound playing.
        If Not (File.Exists(waveFile)) Then Exit Sub

        Try
            If Not (player Is Nothing) Then
                StopSound()
            End If

            player = New System.Media.SoundPlayer(waveFile)

            If (Sync) Then
                ' Set before the thread starts so that a WaitSound called right away cannot see 0
                ' before playback begins.
                playerStatus = 1
                Dim th As New System.Threading.Thread(AddressOf PlaySoundSync)
                th.IsBackground = True
                th.Start()
            Else
                player.Play()
                ' Async playback never blocks WaitSound.
                playerStatus = 0
            End If

        Catch ex As Exception
            ' The earlier sound is already stopped, and its thread leaves the status alone.
            playerStatus = 0
            MessageBox.Show(ex.Message, "再生エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub PlaySoundSync()
        ' Takes the current player so the reference check below can tell whether PlaySound has
        ' since replaced it.
        Dim p As System.Media.SoundPlayer = player
        Try
            playerStatus = 1
            p.PlaySync()
            ' A player stopped for a newer sound leaves the status to the newer one.
            If p Is player Then playerStatus = 0
        Catch ex As Exception
            If p Is player Then playerStatus = 0
            MessageBox.Show(ex.Message, "再生エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub StopSound()
        If Not (player Is Nothing) Then
            player.Stop()
            player.Dispose()
            player = Nothing
        End If
    End Sub

    Public Sub WaitSound()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Waits only for sync playback. The loop runs on the caller's thread, and DoEvents keeps
        ' the window responsive.
        Do Until (playerStatus = 0)
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Public Class MyRandom    '乱数を作成するクラス

        Private Val() As Integer
        Private valCount As Integer
        Private Index As Integer
        Private Shared r As New Random

        Public Sub New()
            Me.New(1)
        End Sub

        ''' <summary>
        ''' count should be at least 1. With 0, the arrays are empty and the first NextRand indexes
        ''' past them.
        ''' </summary>
        Public Sub New(ByVal count As Integer)
            Me.valCount = count
            ReDim Val(count - 1)
            Init()
        End Sub

        ''' <summary>
        ''' Draws a random slot from the remaining values and closes the gap by shifting left. For
        ''' count 3 with arr {0,1,2}, drawing n=1 gives 1 and leaves {0,2}, so no value repeats.
        ''' </summary>
        Private Sub Init()
            Dim lastVal As Integer = Me.valCount - 1
            Dim arr(lastVal) As Integer
            Dim i, j As Integer
            For i = 0 To lastVal
                arr(i) = i
            Next
            Dim len As Integer = lastVal + 1
            Dim n As Integer
            For i = 0 To lastVal
                n = r.Next(len)
                Val(i) = arr(n)
                For j = n To len - 2
                    arr(j) = arr(j + 1)
                Next
                len -= 1
            Next
            Index = 0
        End Sub

        Public ReadOnly Property NextRand() As Integer
            Get
                ' Each block of count reads returns every value once. With the default count of 1,
                ' the result is always 0.
                Dim result As Integer = Val(Index)
                Index += 1
                '値をすべて取り出したら、再度シャッフルするために初期化する
                If Index = Me.valCount Then Init()
                Return result
            End Get
        End Property

    End Class

End Module
