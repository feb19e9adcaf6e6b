' Holds the program's shared settings and row collection as module-level globals, and persists
' them to settings.xml in the startup folder. SaveConfig writes the view flags, the keywords and
' every row with its bars through SaveRow and SaveBar. LoadView reads the view flags and keywords
' back from that file, and LoadConfig reads the rows, bars and stocks, clamping numbers into fixed
' ranges. A second file, repository.xml, keeps title/URL items under a data root in sections
' picked by index; the Repository routines load the whole file, change one section and save it
' again. Small helpers turn XML elements into values, clamp integers, darken colours, widen
' rectangles and count a tree node's position.
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms

Public Module modGlobals

    'Advertisement
    Public Const g_AdUrl As String = "http://www.headlines.example/rss.xml"

    'Global settings (view)
    Public g_ShowSearch As Boolean
    ''' <summary>
    ''' These view, event and proxy flags are written under the view element by SaveConfig and read
    ''' back by LoadView, so a new setting needs a matching line in both.
    ''' </summary>
    Public g_UseBottom As Boolean
    'Rows holds all our rows
    Public g_Rows As CRows
    'Keywords
    Public g_KeywordColor As Color
    'Global settings (events)
    Public g_Notify As Boolean
    Public g_Warn As Boolean
    Public g_NotifyFile As String
    Public g_WarningFile As String
    'Global settings (proxy)
    Public g_UseProxy As Boolean
    Public g_ProxyServer As String
    Public g_ProxyPort As Integer
    'Global modal/search flags
    Public g_ModalCount As Integer = 0
    Public g_Keywords As New CKeywords

    ''' <summary>
    ''' Section index to element name: 0 is headlines and 1 is feeds; any other Section passed to
    ''' the Repository routines raises an index error.
    ''' </summary>
    Private m_RepSections() As String = New String() {"headlines", "feeds"}

    ''' <summary>
    ''' Only bars of type TYPE_HEADLINES are touched; bars of other types keep their Ad value, and
    ''' if no headlines bar exists nothing is set at all.
    ''' </summary>
    Public Sub FindAdTarget()
        'Locates the first headlines bar and sets
        'it to show the ad, all others are cleared
        Dim blnAdded As Boolean = False
        Dim intRow As Integer
        Dim intBar As Integer
        Dim colBars As CBars
        Dim objBar As CBar

        ' Both loops run from 1 to Count, so rows and bars are visited top row first and in bar
        ' order within a row, which decides which bar counts as first.
        For intRow = 1 To g_Rows.Count
            'Grab bars and scan for headlines
            colBars = g_Rows(intRow).Bars
            For intBar = 1 To colBars.Count
                objBar = colBars(intBar)
                If objBar.Type = CBar.TYPE_HEADLINES Then
                    ' Once one bar has taken the ad, every later headlines bar is explicitly
                    ' cleared, so a bar that held it before loses it.
                    If blnAdded Then
                        objBar.Ad = False
                    Else
                        objBar.Ad = True
                        blnAdded = True
                    End If
                End If
                objBar = Nothing
            Next
            colBars = Nothing
        Next
    End Sub

    Public Sub Launch(ByVal strCmd As String)
        'Launches some command/file
        If IsNothing(strCmd) = False AndAlso strCmd.Length > 0 Then
            Try
                ' A URL or file path opens with the shell's default program; Mono's shell cannot
                ' open a URL, so on Unix the desktop's xdg-open does. On any failure the text goes
                ' to the clipboard, and True keeps it there after the program exits.
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    ' The command is wrapped in double quotes so a path with spaces reaches
                    ' xdg-open as one argument.
                    Diagnostics.Process.Start("xdg-open", """" & strCmd & """")
                Else
                    Diagnostics.Process.Start(strCmd)
                End If
            Catch
                Clipboard.SetDataObject(strCmd, True)
                MsgBox("Unable to open your browser. URL was copied to clipboard. You can paste it in your browser manually.")
            End Try
        End If
    End Sub

    Public Function LoadView() As Boolean
        'Loads the last view state
        Dim xmlDoc As New XmlDocument
        Dim xmlCfg As XmlElement
        Dim xmlView As XmlElement
        Dim xmlKeywords As XmlElement
        Dim strKeyword As String

        'Open settings
        xmlDoc.Load(Path.Combine(Application.StartupPath, "settings.xml"))

        'Obtain config node and view node
        xmlCfg = xmlDoc.Item("settings")
        If IsNothing(xmlCfg) = False Then

            xmlView = xmlCfg.Item("view")
            If IsNothing(xmlView) = False Then

                ' Flags are true only for the exact lowercase text "true", which is what
                ' SaveConfig writes through ToString.ToLower; a missing element reads as false.
                g_ShowSearch = (ItemToStr(xmlView.Item("search")) = "true")
                g_UseBottom = (ItemToStr(xmlView.Item("bottom")) = "true")
                g_UseProxy = (ItemToStr(xmlView.Item("proxy")) = "true")
                g_ProxyServer = ItemToStr(xmlView.Item("proxyserver"))
                ' ItemToVal gives 0 for a missing element and throws on text that is not a whole
                ' number.
                g_ProxyPort = ItemToVal(xmlView.Item("proxyport"))
                ' The colour is stored as a signed ARGB integer; a missing element gives
                ' FromArgb(0), which is fully transparent black.
                g_KeywordColor = Color.FromArgb(ItemToVal(xmlView.Item("keywordcolor")))
                g_Notify = (ItemToStr(xmlView.Item("notify")) = "true")
                g_Warn = (ItemToStr(xmlView.Item("warn")) = "true")
                g_NotifyFile = ItemToStr(xmlView.Item("notifyfile"))
                g_WarningFile = ItemToStr(xmlView.Item("warningfile"))

            End If

            ' Cleared first so reloading replaces the keyword list instead of appending
            ' duplicates.
            g_Keywords.Clear()
            xmlKeywords = xmlCfg.Item("keywords")
            If IsNothing(xmlKeywords) = False Then
                ' The xmlCfg variable is reused as the loop variable here; the settings element is
                ' no longer needed past this point.
                For Each xmlCfg In xmlKeywords.ChildNodes
                    strKeyword = ItemToStr(xmlCfg.Item("string")).Trim
                    ' Keywords that are blank after trimming are skipped; active is true only for
                    ' the text "true".
                    If strKeyword.Length > 0 Then
                        g_Keywords.Add(strKeyword, (ItemToStr(xmlCfg.Item("active")) = "true"))
                    End If
                Next
            End If
        End If
    End Function

    Public Function SaveConfig() As Boolean
        'Saves the current app view mode using xml
        Dim xmlWriter As XmlTextWriter = Nothing
        Dim objRow As CRow
        Dim objKeyword As CKeyword

        Try

            'Save the current view state
            xmlWriter = New XmlTextWriter(Path.Combine(Application.StartupPath, "settings.xml"), System.Text.Encoding.UTF8)
            With xmlWriter

                'Initialize
                .Formatting = Formatting.Indented
                .IndentChar = ControlChars.Tab
                .Indentation = 1

                'Write header
                .WriteRaw("<?xml version=""1.0""?>")
                .WriteStartElement("settings")

                'Write view states
                .WriteStartElement("view")
                .WriteElementString("search", g_ShowSearch.ToString.ToLower)
                .WriteElementString("bottom", g_UseBottom.ToString.ToLower)
                .WriteElementString("proxy", g_UseProxy.ToString.ToLower)
                .WriteElementString("proxyserver", g_ProxyServer)
                .WriteElementString("proxyport", g_ProxyPort.ToString)
                .WriteElementString("keywordcolor", g_KeywordColor.ToArgb.ToString)
                .WriteElementString("notify", g_Notify.ToString.ToLower)
                .WriteElementString("warn", g_Warn.ToString.ToLower)
                .WriteElementString("notifyfile", g_NotifyFile)
                .WriteElementString("warningfile", g_WarningFile)
                .WriteEndElement()

                'Write keywords
                .WriteStartElement("keywords")
                For Each objKeyword In g_Keywords
                    .WriteStartElement("keyword")
                    .WriteElementString("string", objKeyword.Keyword)
                    .WriteElementString("active", objKeyword.Active.ToString.ToLower)
                    .WriteEndElement()
                Next
                .WriteEndElement()

                'Write all the rows
                .WriteStartElement("rows")
                For Each objRow In g_Rows
                    .WriteStartElement("row")
                    ' SaveRow fills the row element's contents; the row element itself is opened
                    ' and closed here.
                    SaveRow(xmlWriter, objRow)
                    .WriteEndElement()
                Next
                .WriteEndElement()

                'Write footer
                .WriteEndElement()

            End With

            Return True

        Catch
            ' Any exception while writing gives False; the Finally block still closes the writer
            ' so the file handle is released.
            Return False
        Finally
            If xmlWriter IsNot Nothing Then xmlWriter.Close()
        End Try

    End Function

    Public Function LoadConfig(ByVal Owner As Control) As Boolean
        'Loads the config, if possible
        'if the config is not possible it will simply abort
        Dim xmlDoc As New XmlDocument
        Dim xmlCfg As XmlElement
        Dim xmlRow As XmlNode
        Dim xmlBar As XmlNode
        Dim xmlStock As XmlNode
        Dim objRow As CRow
        Dim objBar As CBar
        Dim objCurStock As CStock
        Dim objStocks As CStocks
        Dim strFontName As String
        Dim intTop As Integer

        'Set navigation status as initialization
        intTop = 0

        'Open settings
        Try
            ' A missing or unreadable file is ignored, leaving an empty document; settings is then
            ' Nothing and nothing is loaded, not even the automatic blank row below.
            xmlDoc.Load(Path.Combine(Application.StartupPath, "settings.xml"))
        Catch
        End Try

        'Obtain config node
        xmlCfg = xmlDoc.Item("settings")
        If IsNothing(xmlCfg) = False Then

            'Read all the rows
            xmlCfg = xmlCfg.Item("rows")
            If IsNothing(xmlCfg) = False Then
                For Each xmlRow In xmlCfg.ChildNodes
                    ' Rows are stacked top to bottom: intTop starts at 0 and grows by each row's
                    ' height, so heights 30 and 25 place the rows at 0 and 30. Height is clamped
                    ' to 20..40, so a missing height (0) becomes 20.
                    objRow = g_Rows.Add(Owner, intTop, LimitVal(ItemToVal(xmlRow("height")), 20, 40))
                    objRow.Title = ItemToStr(xmlRow.Item("title"))
                    intTop += objRow.Height
                    If IsNothing(xmlRow.Item("bars")) = False Then
                        'Read all the bars in the row
                        For Each xmlBar In xmlRow.Item("bars").ChildNodes
                            ' Scroll speed is clamped to 10..1000 and update speed to
                            ' 60000..86400000. Each bar starts at 0,0 with width 10 and the row's
                            ' height; AlignBars, called after all of the row's bars are added,
                            ' does the arranging.
                            objBar = objRow.Bars.Add(Owner, _
                                LimitVal(ItemToVal(xmlBar("scrollspeed")), 10, 1000), _
                                LimitVal(ItemToVal(xmlBar("updatespeed")), 60000, 86400000), _
                                0, 0, 10, objRow.Height, _
                                ItemToStr(xmlBar("url")))
                            With objBar
                                .Title = ItemToStr(xmlBar("title"))
                                .BackColor = Color.FromArgb(ItemToVal(xmlBar("backcolor")))
                                .ForeColor = Color.FromArgb(ItemToVal(xmlBar("forecolor")))
                                strFontName = ItemToStr(xmlBar("fontname"))
                                If strFontName.Length = 0 Then strFontName = "Arial"
                                .Font = New Font( _
                                    strFontName, _
                                    CSng(Math.Min(Math.Max(Val(Replace(ItemToStr(xmlBar("fontsize")), ",", ".")), 6), 24)), _
                                    CType(ItemToVal(xmlBar("fontstyle")), FontStyle))
                                .Type = ItemToVal(xmlBar("type"))
                                ' Any stored type outside TYPE_HEADLINES..TYPE_QUOTES falls back
                                ' to a headlines bar.
                                If .Type < CBar.TYPE_HEADLINES Or .Type > CBar.TYPE_QUOTES Then .Type = CBar.TYPE_HEADLINES
                                If .Type = CBar.TYPE_AUTHENTICATED Then
                                    .UserName = ItemToStr(xmlBar("username"))
                                    .Password = ItemToStr(xmlBar("password"))
                                ElseIf .Type = CBar.TYPE_QUOTES Then
                                    If IsNothing(xmlBar("stocks")) = False Then
                                        objStocks = .Stocks
                                        For Each xmlStock In xmlBar("stocks").ChildNodes
                                            objCurStock = objStocks.Add( _
                                                ItemToStr(xmlStock("symbol")), _
                                                ItemToStr(xmlStock("name")))
                                            ' Prices and limits get the same comma-to-dot
                                            ' conversion as the font size, since SaveBar writes
                                            ' them with ToString.
                                            objCurStock.Price = Val(Replace(ItemToStr(xmlStock("price")), ",", "."))
                                            objCurStock.Change = ItemToStr(xmlStock("change"))
                                            objCurStock.Min = Val(Replace(ItemToStr(xmlStock("min")), ",", "."))
                                            objCurStock.Max = Val(Replace(ItemToStr(xmlStock("max")), ",", "."))
                                            objCurStock = Nothing
                                        Next
                                        objStocks = Nothing
                                    End If
                                End If
                            End With
                            objBar = Nothing
                        Next
                    End If
                    ' Called once per row after all its bars exist, including rows that have no
                    ' bars element.
                    objRow.AlignBars()
                    objRow = Nothing
                Next
                ' Guarantees at least one row exists when the rows element is present but empty.
                If g_Rows.Count = 0 Then
                    'Add a blank bar at top
                    g_Rows.Add(Owner, 0, 20).Title = "New Row (auto)"
                End If
                g_Rows.AdjustOwner()
            End If

        End If

    End Function

    ''' <summary>
    ''' Inclusive clamp, for example LimitVal(5, 20, 40) gives 20 and LimitVal(50, 20, 40) gives 40.
    ''' </summary>
    Public Function LimitVal(ByVal Input As Integer, ByVal Min As Integer, ByVal Max As Integer) As Integer
        If Input < Min Then
            Return Min
        ElseIf Input > Max Then
            Return Max
        Else
            Return Input
        End If
    End Function

    ''' <summary>
    ''' Each of red, green and blue is reduced by Val and floored at 0, so (100, 50, 10) darkened by
    ''' 30 gives (70, 20, 0); the three-argument FromArgb makes the result fully opaque whatever the
    ''' input's alpha.
    ''' </summary>
    Public Function Darker(ByVal Color As Drawing.Color, ByVal Val As Integer) As Drawing.Color
        Return Drawing.Color.FromArgb( _
            Math.Max(0, Color.R - Val), _
            Math.Max(0, Color.G - Val), _
            Math.Max(0, Color.B - Val))
    End Function

    Public Function BoundsToRect(ByVal rc As Rectangle) As Rectangle
        'Converts a rectangle to the perfect size for drawing
        'this is important since you "lose" a pixel by subtracting
        'location and size...
        rc.Offset(-1, -1)
        rc.Width += 1
        rc.Height += 1
        Return rc
    End Function

    ''' <summary>
    ''' Node must not be Nothing, because its PrevNode is read straight away.
    ''' </summary>
    Public Function GetSiblingPosition(ByVal Node As TreeNode) As Integer
        'Finds the position number in the sibling chain (1 based)
        Dim intCount As Integer = 1
        Node = Node.PrevNode
        ' Counts the previous siblings, so the first child returns 1 and the third returns 3.
        Do While IsNothing(Node) = False
            Node = Node.PrevNode
            intCount += 1
        Loop
        Return intCount
    End Function

    Public Sub RepositoryAppend(ByVal Section As Integer, ByVal strTitle As String, ByVal strURL As String)
        Dim xmlDoc As New XmlDocument
        Dim xmlData, xmlNode As XmlElement
        Dim strFile As String

        strFile = Path.Combine(Application.StartupPath, "repository.xml")
        ' A missing file, root or section is created on the spot, so the first append works on a
        ' fresh install; Save writes the file.
        If File.Exists(strFile) Then xmlDoc.Load(strFile)
        xmlData = xmlDoc.Item("data")
        If IsNothing(xmlData) Then xmlData = CType(xmlDoc.AppendChild(xmlDoc.CreateElement("data")), XmlElement)
        xmlNode = xmlData.Item(m_RepSections(Section))
        If IsNothing(xmlNode) Then xmlNode = CType(xmlData.AppendChild(xmlDoc.CreateElement(m_RepSections(Section))), XmlElement)
        xmlNode = CType(xmlNode.AppendChild(xmlDoc.CreateElement("item")), XmlElement)
        xmlNode.AppendChild(xmlDoc.CreateElement("title")).InnerText = strTitle
        xmlNode.AppendChild(xmlDoc.CreateElement("url")).InnerText = strURL
        ' Only headlines items get a date, in a fixed month/day/year 12-hour format that does not
        ' depend on the user's culture.
        If Section = 0 Then 'headlines
            xmlNode.AppendChild(xmlDoc.CreateElement("date")).InnerText = Format(Now, "MM/dd/yyyy hh:mm:ss tt")
        End If
        xmlDoc.Save(strFile)

    End Sub

    Public Function RepositoryClear(ByVal Section As Integer) As Boolean
        Dim xmlDoc As New XmlDocument
        Dim xmlNode As XmlElement
        Dim strFile As String

        strFile = Path.Combine(Application.StartupPath, "repository.xml")
        ' The load is not inside a Try, so a malformed file raises to the caller. If the file,
        ' root or section is missing, the function ends without a Return and yields False.
        If File.Exists(strFile) Then
            'Open existing file
            xmlDoc.Load(strFile)
            'Remove child elements from data > section
            xmlNode = xmlDoc.Item("data")
            If IsNothing(xmlNode) = False Then
                xmlNode = xmlNode.Item(m_RepSections(Section))
                If IsNothing(xmlNode) = False Then
                    ' RemoveAll drops every item and any attributes but keeps the empty section
                    ' element in place.
                    xmlNode.RemoveAll()
                    xmlDoc.Save(strFile)
                    Return True
                End If
            End If
        End If

    End Function

    Public Function RepositoryTruncate(ByVal Section As Integer, ByVal Index As Integer) As Boolean
        Dim xmlDoc As New XmlDocument
        Dim xmlData, xmlNode As XmlElement
        Dim xmlChildren As XmlNodeList
        Dim strFile As String

        Try
            'Remove child number
            strFile = Path.Combine(Application.StartupPath, "repository.xml")
            If File.Exists(strFile) Then
                'Open existing file
                xmlDoc.Load(strFile)
                xmlData = xmlDoc.Item("data")
                If IsNothing(xmlData) = False Then
                    xmlNode = xmlData.Item(m_RepSections(Section))
                    If IsNothing(xmlNode) = False Then
                        xmlChildren = xmlNode.ChildNodes
                        ' Index is 1-based and removes only that single item; an index out of
                        ' range returns False without saving the file.
                        If Index > 0 And Index <= xmlChildren.Count Then
                            xmlNode.RemoveChild(xmlChildren.Item(Index - 1))
                            xmlDoc.Save(strFile)
                            Return True
                        End If
                        xmlChildren = Nothing
                    End If
                End If
            End If
        Catch
            ' Any load or save failure is turned into False.
            Return False
        End Try

    End Function

    Public Function RepositoryEdit(ByVal Section As Integer, ByVal Index As Integer, ByVal Title As String, ByVal URL As String) As Boolean
        Dim xmlDoc As New XmlDocument
        Dim xmlData, xmlNode As XmlElement
        Dim strFile As String

        Try
            'Edit child number
            strFile = Path.Combine(Application.StartupPath, "repository.xml")
            If File.Exists(strFile) Then
                'Open existing file
                xmlDoc.Load(strFile)
                xmlData = xmlDoc.Item("data")
                If IsNothing(xmlData) = False Then
                    xmlNode = xmlData.Item(m_RepSections(Section))
                    If IsNothing(xmlNode) = False Then
                        ' The 1-based Index is shifted to 0-based; XmlNodeList.Item returns
                        ' Nothing when out of range, so Index 0 or past the end returns False.
                        xmlNode = CType(xmlNode.ChildNodes.Item(Index - 1), XmlElement)
                        If IsNothing(xmlNode) = False Then
                            With xmlNode
                                .Item("title").InnerText = Title
                                .Item("url").InnerText = URL
                                If Section = 0 Then 'headlines
                                    ' A headlines item without a date child makes this line throw,
                                    ' which the Catch turns into False; feeds items are never
                                    ' given a date.
                                    .Item("date").InnerText = Format(Now, "MM/dd/yyyy hh:mm:ss tt")
                                End If
                            End With
                            xmlDoc.Save(strFile)
                            Return True
                        End If
                    End If
                End If

            End If
        Catch
            Return False
        End Try

    End Function

    Private Sub SaveRow(ByVal Writer As XmlTextWriter, ByVal Row As CRow)
        'Save XML data
        With Writer
            ' Writes the height, title and bars children that LoadConfig reads back, with each bar
            ' placed in its own bar element.
            .WriteElementString("height", Row.Height.ToString)
            .WriteElementString("title", Row.Title)
            .WriteStartElement("bars")
            Dim objCurBar As CBar
            For Each objCurBar In Row.Bars
                .WriteStartElement("bar")
                'Write bar specific info
                SaveBar(Writer, objCurBar)
                .WriteEndElement()
            Next
            .WriteEndElement()
        End With
    End Sub

    Private Sub SaveBar(ByVal Writer As XmlTextWriter, ByVal Bar As CBar)
        Dim objCurStock As CStock
        With Bar
            'Write out bar details
            Writer.WriteElementString("title", .Title)
            Writer.WriteElementString("backcolor", .BackColor.ToArgb.ToString)
            Writer.WriteElementString("forecolor", .ForeColor.ToArgb.ToString)
            Writer.WriteElementString("fontname", .Font.Name)
            ' Written with the current culture, which is why LoadConfig swaps commas for dots when
            ' reading.
            Writer.WriteElementString("fontsize", .Font.SizeInPoints.ToString)
            Writer.WriteElementString("fontstyle", CInt(.Font.Style).ToString)
            Writer.WriteElementString("scrollspeed", .ScrollSpeed.ToString)
            Writer.WriteElementString("updatespeed", .UpdateSpeed.ToString)
            Writer.WriteElementString("type", CStr(.Type))
            ' Only the three listed types write type-specific children. Authenticated bars also
            ' store the user name and password, and quote bars store their stocks instead of a
            ' url.
            Select Case .Type
                Case CBar.TYPE_HEADLINES
                    Writer.WriteElementString("url", .URL)
                Case CBar.TYPE_AUTHENTICATED
                    Writer.WriteElementString("url", .URL)
                    Writer.WriteElementString("username", .UserName)
                    Writer.WriteElementString("password", .Password)
                Case CBar.TYPE_QUOTES
                    Writer.WriteStartElement("stocks")
                    For Each objCurStock In .Stocks
                        Writer.WriteStartElement("stock")
                        Writer.WriteElementString("symbol", objCurStock.Symbol)
                        Writer.WriteElementString("name", objCurStock.Name)
                        Writer.WriteElementString("price", objCurStock.Price.ToString)
                        Writer.WriteElementString("change", objCurStock.Change)
                        Writer.WriteElementString("min", objCurStock.Min.ToString)
                        Writer.WriteElementString("max", objCurStock.Max.ToString)
                        Writer.WriteEndElement()
                    Next
                    Writer.WriteEndElement()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' A missing element yields 0; text that is not a whole number, such as "12.5" or an empty
    ''' element, makes Integer.Parse throw.
    ''' </summary>
    Public Function ItemToVal(ByVal Item As XmlElement) As Integer
        If IsNothing(Item) Then Return 0
        Return Integer.Parse(Item.InnerText)
    End Function

    Public Function ItemToStr(ByVal Item As XmlElement) As String
        ' A missing element yields Nothing, while an element that exists but is empty yields an
        ' empty string.
        If IsNothing(Item) Then Return Nothing
        Return Item.InnerText
    End Function

End Module
