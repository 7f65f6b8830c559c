' Loads the settings and the working gift list from the program's folder at startup and writes
' both back at shutdown. The paths are assigned before either read, since the parameterless
' settings methods depend on AppSetFile. Missing files are skipped, so the defaults stay in place.
Namespace My
  Partial Friend Class MyApplication
    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
      Dim AppDir As String = My.Application.Info.DirectoryPath
      AppSetFile = AppDir & "\QuameVoSetting.xml"
      If System.IO.File.Exists(AppSetFile) Then AppSet.ReadXml(AppSet)
      GiftListFile = AppDir & "\~giftlistTemp.glf"
      If System.IO.File.Exists(GiftListFile) Then GiftListMain.ReadXml(GiftListFile, GiftListMain)
    End Sub

    Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
      AppSet.WriteXml()
      GiftListMain.WriteXml(GiftListFile)
    End Sub
  End Class
End Namespace
