' Keeps an ordered list of gift entries and saves or loads the whole list as XML. Each entry has a
' name, image file, panel number, delay, sound and default string. Entries are added through
' AddItem and read back by index. The shown flags and the shown count are left out of the file, so
' after a reload every entry starts as not shown and the count starts at zero. Saving and loading
' follow the same pattern as the settings class, with errors reported in message boxes.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Text

Public Class GiftList
  Private GiftAry As ArrayList
  ''' <summary>
  ''' ArrayList is untyped, so the attribute tells the serializer its elements are GiftItem objects.
  ''' </summary>
  <XmlArrayItem(GetType(GiftItem))> _
  Public Property Items() As ArrayList
    Get
      Return GiftAry
    End Get
    Set(ByVal Value As ArrayList)
      GiftAry = Value
    End Set
  End Property
  <XmlIgnoreAttribute()> _
  Public ReadOnly Property Item(ByVal index As Integer) As GiftItem
    Get
      ' Casts the stored element; an index outside 0 to GiftCount - 1 throws
      ' ArgumentOutOfRangeException.
      Return CType(GiftAry.Item(index), GiftItem)
    End Get
  End Property
  <XmlIgnore()> _
  Public ReadOnly Property GiftCount() As Integer
    Get
      Return GiftAry.Count
    End Get
  End Property
  <XmlIgnore()> _
  Public ShowedCount As Integer    '表示済みギフトの数。GridBoxに表示した数。

  Public Sub New()
    GiftAry = New ArrayList()
    GiftAry.Clear()
    ShowedCount = 0
  End Sub

  Public Sub AddItem(ByVal Name As String, ByVal ImageFile As String, ByVal PanelNumber As Integer, ByVal Delay As Integer, ByVal Sound As String, ByVal DefaultString As String)
    GiftAry.Add(New GiftItem(Name, ImageFile, PanelNumber, Delay, Sound, DefaultString))
  End Sub

#Region "シリアライズ関連"
  Public Class GiftItem
    Public Name As String
    Public ImageFile As String
    Public PanelNumber As Integer
    Public Delay As Integer
    <XmlIgnoreAttribute()> _
    Public Showed As Boolean
    Public Sound As String
    Public DefaultString As String

    ''' <summary>
    ''' The serializer needs this parameterless constructor to create entries; -1 marks an entry
    ''' with no panel number set.
    ''' </summary>
    Public Sub New()
      Name = ""
      ImageFile = ""
      PanelNumber = -1
      Delay = 0
      Showed = False
      Sound = ""
      DefaultString = ""
    End Sub

    Public Sub New(ByVal Name As String, ByVal ImageFile As String, ByVal PanelNumber As Integer, ByVal Delay As Integer, ByVal Sound As String, ByVal DefaultString As String)
      Me.Name = Name
      Me.ImageFile = ImageFile
      Me.PanelNumber = PanelNumber
      Me.Delay = Delay
      Showed = False
      Me.Sound = Sound
      Me.DefaultString = DefaultString
    End Sub
  End Class

  Public Function WriteXml(ByVal FileName As String) As DialogResult
    Try
      Dim tw As New StreamWriter(FileName, False, Encoding.UTF8)
      Try
        Dim sr As New XmlSerializer(GetType(GiftList))
        sr.Serialize(tw, Me)
        Return DialogResult.OK
      Catch ex As Exception
        MessageBox.Show(ex.Message, "えらー", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
        tw.Close()
      End Try
    Catch ex As Exception
      MessageBox.Show(ex.Message, "構成設定ファイル 出力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Function

  ''' <summary>
  ''' As with the settings reader, obj receives a new list on success, and on failure it is left
  ''' unchanged and DialogResult.None is returned.
  ''' </summary>
  Public Function ReadXml(ByVal FileName As String, ByRef obj As GiftList) As DialogResult
    Try
      Dim tr As New StreamReader(FileName)
      Try
        Dim sr As New XmlSerializer(GetType(GiftList))
        obj = CType(sr.Deserialize(tr), GiftList)
        Return DialogResult.OK
      Catch ex As Exception
        MessageBox.Show(ex.Message, "えらー", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
        tr.Close()
      End Try
    Catch ex As Exception
      MessageBox.Show(ex.Message & vbCrLf & vbCrLf & FileName & vbCrLf & "を他のプロセスが使用している可能性があります。", "構成設定ファイル 読込エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Function

#End Region

End Class
