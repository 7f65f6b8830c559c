' Holds the program's display and behaviour settings and saves them to an XML file with
' XmlSerializer. The serializer cannot store some values directly, so they are mirrored by plain
' properties: the font through its name, size and style, and each Color through an ARGB integer,
' while the object-typed properties are marked to be skipped. ReadXml does not fill the current
' object; it hands back a newly deserialized instance through its ByRef argument. Both the read
' and write methods report problems in a message box instead of throwing.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Text

Public Class AppSettings
  Public RowCount As Integer
  Public ColumnCount As Integer
  Private gnFont As Font
  ''' <summary>
  ''' The serializer skips this property; the font is saved and restored through the three
  ''' GiftNameFont properties below.
  ''' </summary>
  <XmlIgnoreAttribute()> _
  Public Property GiftNameFont() As Font
    Get
      Return gnFont
    End Get
    Set(ByVal Value As Font)
      gnFont = Value
    End Set
  End Property

  Public OneLineLength As Integer

  ''' <summary>
  ''' On load the name is restored first, and a missing font is created at size 9. The Size and
  ''' Style setters that follow then rebuild the font and keep the name. Example: name X, then 12,
  ''' then Bold gives X at 12 points, bold.
  ''' </summary>
  Public Property GiftNameFontName() As String
    Get
      Return gnFont.Name
    End Get
    Set(ByVal Value As String)
      If Not gnFont Is Nothing Then
        gnFont = New Font(Value, gnFont.Size)
      Else
        gnFont = New Font(Value, 9)
      End If
    End Set
  End Property

  Public Property GiftNameFontSize() As Single
    Get
      Return gnFont.Size
    End Get
    Set(ByVal Value As Single)
      If Not gnFont Is Nothing Then
        ' Rebuilding from name and size drops any style, which is why the style must be applied
        ' after the size.
        gnFont = New Font(gnFont.Name, Value)
      Else
        gnFont = New Font("MS UI Gothic", Value)
      End If
    End Set
  End Property

  Public Property GiftNameFontStyle() As FontStyle
    Get
      Return gnFont.Style
    End Get
    Set(ByVal Value As FontStyle)
      If Not gnFont Is Nothing Then
        gnFont = New Font(gnFont.Name, gnFont.Size, Value)
      Else
        gnFont = New Font("MS UI Gothic", 9, Value)
      End If
    End Set
  End Property

  Private gnfColor As Color
  <XmlIgnore()> _
  Public Property GiftNameFontColor() As Color
    Get
      Return gnfColor
    End Get
    Set(ByVal Value As Color)
      gnfColor = Value
    End Set
  End Property
  ''' <summary>
  ''' The colour is stored as its signed ARGB integer under the same element name as the Color
  ''' property; for example, opaque red is -65536. Reading it back gives an equal colour, but it is
  ''' no longer a named colour.
  ''' </summary>
  <XmlElement("GiftNameFontColor")> _
  Public Property GiftNameFontColorARGB() As Integer
    Get
      Return gnfColor.ToArgb()
    End Get
    Set(ByVal Value As Integer)
      gnfColor = Color.FromArgb(Value)
    End Set
  End Property

  Private mbColor As Color
  <XmlIgnore()> _
  Public Property MainBackColor() As Color
    Get
      Return mbColor
    End Get
    Set(ByVal Value As Color)
      mbColor = Value
    End Set
  End Property
  <XmlElement("MainBackColor")> _
  Public Property MainBackColorARGB() As Integer
    Get
      Return mbColor.ToArgb()
    End Get
    Set(ByVal Value As Integer)
      mbColor = Color.FromArgb(Value)
    End Set
  End Property

  Private pbColor As Color
  <XmlIgnore()> _
  Public Property PanelColor() As Color
    Get
      Return pbColor
    End Get
    Set(ByVal Value As Color)
      pbColor = Value
    End Set
  End Property
  <XmlElement("PanelColor")> _
  Public Property PanelColorARGB() As Integer
    Get
      Return pbColor.ToArgb()
    End Get
    Set(ByVal Value As Integer)
      pbColor = Color.FromArgb(Value)
    End Set
  End Property

  Private pbColorMouseHover As Color
  <XmlIgnore()> _
  Public Property PanelMouseHoverColor() As Color
    Get
      Return pbColorMouseHover
    End Get
    Set(ByVal Value As Color)
      pbColorMouseHover = Value
    End Set
  End Property
  <XmlElement("PanelMouseHoverColor")> _
  Public Property PanelMouseHoverColorARGB() As Integer
    Get
      Return pbColorMouseHover.ToArgb()
    End Get
    Set(ByVal Value As Integer)
      pbColorMouseHover = Color.FromArgb(Value)
    End Set
  End Property

  Public Effect As Boolean
  Public Wait As Boolean
  Public WaitIndex As Integer
  Public WaitRandomList As Boolean
  Public WaitRandomFolder As Boolean
  Public Sound As Boolean
  Public SoundStyle As Integer
  Public OpenSound As String
  Public WaitSound As String
  Public WaitTime As Integer
  Public MainSize As Size
  Public MainLocation As Point
  Public OptionSize As Size
  Public ImageFolder As String

  ''' <summary>
  ''' This overload uses AppSetFile, so that path must be assigned before it is called.
  ''' </summary>
  Public Function WriteXml() As DialogResult
    Return WriteXml(AppSetFile)
  End Function
  ''' <summary>
  ''' Returns OK only after a full write. If the file cannot be opened or serialization fails, a
  ''' message is shown and the function ends without a Return, giving DialogResult.None. The file is
  ''' overwritten as UTF-8.
  ''' </summary>
  Public Function WriteXml(ByVal FileName As String) As DialogResult
    Try
      Dim tw As New StreamWriter(FileName, False, Encoding.UTF8)
      Try
        Dim sr As New XmlSerializer(GetType(AppSettings))
        sr.Serialize(tw, Me)
        Return DialogResult.OK
      Catch ex As Exception
        MessageBox.Show(ex.Message, "えらー", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
        ' Closes the writer even when Serialize throws, so the file handle is released.
        tw.Close()
      End Try
    Catch ex As Exception
      MessageBox.Show(ex.Message, "構成設定ファイル 出力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Function

  Public Function ReadXml(ByRef obj As AppSettings) As DialogResult
    Return ReadXml(AppSetFile, obj)
  End Function
  ''' <summary>
  ''' The outer handler catches failures to open the file, and the inner one catches failures to
  ''' parse it. On any failure obj keeps its previous reference and the result is DialogResult.None.
  ''' </summary>
  Public Function ReadXml(ByVal FileName As String, ByRef obj As AppSettings) As DialogResult
    Try
      Dim tr As New StreamReader(FileName)
      Try
        Dim sr As New XmlSerializer(GetType(AppSettings))
        ' Replaces the caller's reference with a new object; the instance this method is called on
        ' is left unchanged.
        obj = CType(sr.Deserialize(tr), AppSettings)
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
End Class
