Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' Runs the program as it runs for a user: the files next to the exe, the application's Startup
''' and Shutdown events, the default instance of frmMain and the events of its controls.
''' </summary>
Module Board
    Public ReadOnly App As Object = QuameVo.My.MyProject.Application
    Public ReadOnly Dir As String = QuameVo.My.MyProject.Application.Info.DirectoryPath

    ''' <summary>Calls a control's or the application's protected On... method, as Windows would.</summary>
    Public Sub Raise(target As Object, method As String, ParamArray args() As Object)
        Dim m As MethodInfo = target.GetType.GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic) _
            .First(Function(x) x.Name = method AndAlso x.GetParameters.Length = args.Length)
        m.Invoke(target, args)
    End Sub

    Public Sub StartUp()
        Raise(App, "OnStartup", New StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New String() {})))
    End Sub

    ''' <summary>
    ''' Writes the shipped settings with a rows x columns board and the gifts next to the exe, lets
    ''' the application read them and shows the main form.
    ''' </summary>
    Public Function Start(rows As Integer, columns As Integer, ParamArray gifts() As GiftList.GiftItem) As frmMain
        Dim settings As New AppSettings
        settings.ReadXml(Path.Combine(Dir, "shipped", "QuameVoSetting.xml"), settings)
        settings.RowCount = rows
        settings.ColumnCount = columns
        settings.WriteXml(Path.Combine(Dir, "QuameVoSetting.xml"))
        Dim list As New GiftList
        list.Items.AddRange(gifts)
        list.WriteXml(Path.Combine(Dir, "~giftlistTemp.glf"))
        StartUp()

        QuameVo.My.MyProject.Forms.frmMain = Nothing
        Dim f As frmMain = QuameVo.My.MyProject.Forms.frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function Gift(name As String, Optional image As String = "", Optional panel As Integer = 0,
                         Optional delay As Integer = 0, Optional sound As String = "", Optional text As String = "") As GiftList.GiftItem
        Return New GiftList.GiftItem(name, image, panel, delay, sound, text)
    End Function

    Public Function Panel(f As frmMain, number As Integer) As Button
        Return CType(f.pnlMain.Controls("btnPanel" & (number - 1)), Button)
    End Function

    Public Function Panels(f As frmMain) As Button()
        Return f.pnlMain.Controls.OfType(Of Button)().ToArray()
    End Function

    Public Sub Key(btn As Button, k As Keys)
        Raise(btn, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(k))
    End Sub

    ''' <summary>Runs action once, 100 ms from now, from the program's message loop.</summary>
    Public Sub Later(action As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               action()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Closes the next message box the program shows; the function returns its caption.</summary>
    Public Function AnswerMessage() As Func(Of String)
        Dim caption As String = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms
                                   If box.Modal Then
                                       caption = box.Text
                                       t.Stop()
                                       box.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return Function() caption
    End Function

    Public Function Picture(name As String, width As Integer, height As Integer) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), name)
        Using b As New Bitmap(width, height)
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>A silent 8 kHz, 8-bit mono WAV file of the given length.</summary>
    Public Function Wav(file As String, milliseconds As Integer) As String
        Dim size As Integer = 8 * milliseconds
        Using w As New BinaryWriter(IO.File.Create(file))
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + size) : w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(size) : w.Write(Enumerable.Repeat(CByte(128), size).ToArray())
        End Using
        Return file
    End Function
End Module
