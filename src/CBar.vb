' Runs a horizontal ticker panel that fetches RSS headlines, mail messages or stock quotes on a
' background thread through CDownload, turns each result into a LinkLabel and slides the labels
' left one pixel per scroll-timer tick, wrapping them around as a ring. UpdateSource starts
' m_Thread; CDownload's Complete event arrives on that thread, waits until m_SyncWait is zero and
' hands off to DownloadCompleteHandler on the UI thread. DownloadCompleteHandler erases the old
' labels, parses the new data with ParseFile, builds labels and marks keywords or price alarms
' with CheckKeywords. m_SyncWait is a busy count that the scroll tick, CheckKeywords and a mouse
' drag take only when it is zero, so the rebuild never runs in the middle of one of them.
' m_WritingData shuts out most UI handlers during the rebuild. Labels in m_Labels and items in
' m_Items are 1-based and each label's Tag holds its item index, while m_Stocks is 0-based, hence
' the many "- 1" offsets.
Option Strict Off
Option Explicit On 
Imports EvneLor.modGlobals
Imports System.Xml
Imports System.Threading.Thread

Partial Public Class CBar
    Inherits System.Windows.Forms.Panel
    ''' <summary>
    ''' Shared by every bar; while True, the handlers and m_Download_Complete return without doing
    ''' anything.
    ''' </summary>
    Public Shared m_Closing As Boolean = False
    Private WithEvents m_ScrollTimer As Timer
    ''' <summary>
    ''' Raises Complete on the download thread, which is why m_Download_Complete marshals back with
    ''' BeginInvoke.
    ''' </summary>
    Private WithEvents m_Download As CDownload
    Private WithEvents m_UpdateTimer As Timer
    Private WithEvents m_PopupMenu As ContextMenu
    Private m_MenuItems() As System.Windows.Forms.MenuItem
    Private m_Thread As Threading.Thread
    Private m_Owner As Control
    Private m_Items As CNewsItems
    Private m_Labels As CLabels
    Private m_Stocks As CStocks
    Private m_Type As Integer
    ''' <summary>
    ''' Mouse X, in the sender's coordinates, where the current drag step began.
    ''' </summary>
    Private m_StartPos As Integer
    ''' <summary>
    ''' 1-based item index of the label that was right-clicked, or 0 when the click was on bare
    ''' panel space.
    ''' </summary>
    Private m_PopedItem As Integer
    ''' <summary>
    ''' 1-based index of the label that leads the ring: the one crossing the left edge, or failing
    ''' that the first visible one.
    ''' </summary>
    Private m_ScrollStart As Integer
    Private m_URL As String
    Private m_UserName As String
    Private m_Password As String
    Private m_Title As String
    Private m_PauseScroll As Boolean
    Private m_SuspendUpdate As Boolean
    Private m_InDrag As Boolean
    Private m_Closed As Boolean
    Private m_Idle As Boolean
    ''' <summary>
    ''' True while DownloadCompleteHandler replaces the labels; menu, tooltip and double-click
    ''' handlers and scroll ticks check it and back off.
    ''' </summary>
    Private m_WritingData As Boolean
    Private m_Ad As Boolean
    ''' <summary>
    ''' Busy count, changed only through Interlocked. Each holder increments it when it finds it at
    ''' 0 and decrements it when done; the download thread polls it until it drops to 0.
    ''' </summary>
    Private m_SyncWait As Integer
    ''' <summary>
    ''' True while the download thread waits on m_SyncWait, so CheckKeywords and Label_MouseDown
    ''' start no new work and the count can drain.
    ''' </summary>
    Private m_ThreadWaits As Boolean
    ''' <summary>
    ''' One tooltip shared by all bars, created in the shared constructor.
    ''' </summary>
    Private Shared m_Tip As CSuperTip
    Private Delegate Sub CompleteHandler(ByVal Success As Boolean)
    ''' <summary>
    ''' Values of Type, in the order of the tabs of frmSources.
    ''' </summary>
    Public Const TYPE_HEADLINES As Integer = 0
    Public Const TYPE_AUTHENTICATED As Integer = 1
    Public Const TYPE_QUOTES As Integer = 2
    ''' <summary>
    ''' Win32 PlaySound; callers pass the file-name and asynchronous flags, so a notification sound
    ''' never blocks the UI thread.
    ''' </summary>
    Private Declare Auto Function PlaySound Lib "winmm.dll" ( _
                 ByVal lpszName As String, _
                 ByVal hModule As Int32, _
                 ByVal dwFlags As Int32) As Int32

    ''' <summary>
    ''' ScrollSpd and UpdSpd become the intervals of the scroll and update timers in milliseconds.
    ''' Only the scroll timer starts here. No download begins until UpdateSource is called; the
    ''' update timer is first started at the end of DownloadCompleteHandler.
    ''' </summary>
    Public Sub New(ByVal Owner As Control, ByVal ScrollSpd As Integer, ByVal UpdSpd As Integer, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, Optional ByVal URL As String = Nothing)
        MyBase.New()

        m_ScrollTimer = New Timer()
        m_UpdateTimer = New Timer()
        m_Download = New CDownload()
        m_PopupMenu = New ContextMenu()
        ' MenuItem_Click switches on each entry's position: 0 open, 1 repository, 3 pause, 4
        ' suspend, 6 update now, 8 configure; 2, 5 and 7 are separators. Reordering this array
        ' breaks that mapping and the m_MenuItems(n) references elsewhere.
        m_MenuItems = New MenuItem() {New MenuItem("Open in browser", AddressOf MenuItem_Click), New MenuItem("Add to repository", AddressOf MenuItem_Click), New MenuItem("-"), New MenuItem("Pause scrolling", AddressOf MenuItem_Click), New MenuItem("Suspend update", AddressOf MenuItem_Click), New MenuItem("-"), New MenuItem("Update now", AddressOf MenuItem_Click), New MenuItem("-"), New MenuItem("Configure bars...", AddressOf MenuItem_Click)}
        ' The collections must exist before Font, BackColor and ForeColor are assigned below,
        ' because those overridden setters walk m_Labels.
        m_Items = New CNewsItems()
        m_Labels = New CLabels()
        m_Stocks = New CStocks()
        m_ScrollStart = 1
        m_Closed = False
        ' Starts idle so the first UpdateSource call is allowed to start a download.
        m_Idle = True
        m_WritingData = False
        m_Ad = False
        m_SyncWait = 0
        m_ThreadWaits = False
        m_Owner = Owner
        m_URL = URL
        m_PopupMenu.MenuItems.AddRange(m_MenuItems)
        m_MenuItems(0).DefaultItem = True
        ' The panel shares the label mouse handlers, so a drag or right-click on empty space works
        ' too; Label_MouseUp tells panel from label by the sender's type name.
        AddHandler Me.MouseUp, AddressOf Label_MouseUp
        AddHandler Me.MouseDown, AddressOf Label_MouseDown
        AddHandler Me.MouseMove, AddressOf Label_MouseMove
        m_Owner.SuspendLayout()
        Me.SuspendLayout()
        Me.SetBounds(Left, Top, Width, Height)
        Me.Font = New Font("Arial", 12, FontStyle.Bold)
        Me.BackColor = Color.SteelBlue
        Me.ForeColor = Color.White
        Me.Parent = m_Owner
        Me.Visible = True
        Me.ResumeLayout()
        m_Owner.ResumeLayout()
        m_ScrollTimer.Interval = ScrollSpd
        m_UpdateTimer.Interval = UpdSpd
        m_ScrollTimer.Start()
    End Sub

    ''' <summary>
    ''' Fills Stock.Price and Stock.Change from a quote page's HTML by searching for fixed markup
    ''' markers. Each step runs only when the previous marker was found, so on an unexpected page
    ''' the stock keeps its old values.
    ''' </summary>
    Private Sub ParseStock(ByRef Stock As CStock, ByVal strHTML As String)
        Dim I As Integer, J As Integer
        Dim strData As String

        ' Removes line breaks, tabs and spaces so the markers match whatever spacing the page
        ' uses; all searches below ignore case.
        strData = strHTML.Replace(vbCrLf, Nothing).Replace(vbTab, Nothing).Replace(" ", Nothing)
        I = InStr(strData, "class=""yfnc_datamodoutline1""", CompareMethod.Text)
        If I > 0 Then I = InStr(I + 28, strData, "class=""yfnc_tabledata1""", CompareMethod.Text)
        If I > 0 Then
            J = InStr(I + 24, strData, "</table></td></tr></table>", CompareMethod.Text)
            If J > 0 Then
                ' Narrows the text to the data table, from just past the first data cell marker to
                ' the closing table sequence.
                strData = strData.Substring(I + 24, J - I - 24)
                I = InStr(strData, "class=""yfnc_tabledata1""><b>", CompareMethod.Text)
                If I > 0 Then
                    J = InStr(I + 26, strData, "</b>", CompareMethod.Text)
                    If J > 0 Then
                        ' Takes the text between <b> and </b> after the first bold data cell as
                        ' the price. The start I + 26 is the 0-based index just after the
                        ' 27-character marker, and J - I - 27 is the length up to "</b>". Val and
                        ' "0.00" turn "12.3" into "12.30".
                        Stock.Price = Format(Val(strData.Substring(I + 26, J - I - 27)), "0.00")
                        J = InStr(J, strData, "%)</b>")
                        If J > 0 Then
                            I = InStrRev(strData, ">", J, CompareMethod.Text)
                            If I > 0 Then
                                ' Backs up from the "%)" to the nearest ">" and keeps the text
                                ' from there through ")". With spaces removed, ">0.45(1.23%)</b>"
                                ' gives "0.45(1.23%)".
                                Stock.Change = strData.Substring(I, J - I + 1)
                                J = InStrRev(strData, "alt=""Down""", I, CompareMethod.Text)
                                I = InStrRev(strData, "alt=""Up""", I, CompareMethod.Text)
                                ' Both searches look left of the change text and give 0 when
                                ' absent. A "- " prefix is added when the last down arrow comes
                                ' after the last up arrow; with neither arrow present, 0 < 0 is
                                ' False and no sign is added.
                                If I < J Then Stock.Change = "- " & Stock.Change
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns the raw data held by m_Download into entries in m_Items, according to m_Type, and
    ''' returns False when the data cannot be read. Items added before a failure stay in m_Items,
    ''' ahead of the error entry that DownloadCompleteHandler then appends.
    ''' </summary>
    Private Function ParseFile(ByRef Items As CNewsItems) As Boolean
        Dim I As Integer
        Dim objDoc As XmlDocument
        Dim objNode As XmlNode, objParent As XmlNode
        Dim objChannel As XmlNode, objEntry As XmlNode
        Dim objMsg As CMailMsg
        Dim objItem As CNewsItem
        Dim objStock As CStock

        objDoc = New XmlDocument()
        ' Only the first <rss> root and its first <channel> are read. Each <item> becomes one
        ' entry; a missing title, description, link or pubDate child leaves that field Nothing.
        Select Case m_Type
            Case TYPE_HEADLINES
                Try
                    objDoc.LoadXml(m_Download.strFile)
                    ' The downloaded text is dropped once it is in the XmlDocument.
                    m_Download.strFile = Nothing
                    For Each objParent In objDoc.ChildNodes
                        If objParent.Name.Equals("rss") Then
                            For Each objChannel In objParent.ChildNodes
                                If objChannel.Name.Equals("channel") Then
                                    For Each objEntry In objChannel.ChildNodes
                                        If objEntry.Name.Equals("item") Then
                                            objItem = m_Items.Add(Nothing, Nothing, Nothing, Nothing, -1)
                                            objNode = objEntry("title")
                                            If Not IsNothing(objNode) Then
                                                objItem.Title = objNode.InnerText
                                            End If
                                            objNode = objEntry("description")
                                            If Not IsNothing(objNode) Then
                                                objItem.Description = objNode.InnerText
                                            End If
                                            objNode = objEntry("link")
                                            If Not IsNothing(objNode) Then
                                                objItem.URL = objNode.InnerText
                                            End If
                                            objNode = objEntry("pubDate")
                                            If Not IsNothing(objNode) Then
                                                objItem.Time = objNode.InnerText
                                            End If
                                            objItem = Nothing
                                        End If
                                    Next
                                    Exit For
                                End If
                            Next
                            Exit For
                        End If
                    Next
                Catch
                    Return False
                End Try
                ' The ad feed is appended only when the main feed produced items. Its errors are
                ' swallowed, so a broken ad never turns a good feed into an error.
                If m_Ad And m_Items.Count > 0 Then
                    Try
                        objDoc.LoadXml(m_Download.strAd)
                        m_Download.strAd = Nothing
                        For Each objParent In objDoc.ChildNodes
                            If objParent.Name.Equals("rss") Then
                                For Each objChannel In objParent.ChildNodes
                                    If objChannel.Name.Equals("channel") Then
                                        For Each objEntry In objChannel.ChildNodes
                                            If objEntry.Name.Equals("item") Then
                                                objItem = m_Items.Add(Nothing, Nothing, Nothing, Nothing, -1)
                                                objNode = objEntry("title")
                                                If Not IsNothing(objNode) Then
                                                    objItem.Title = objNode.InnerText
                                                End If
                                                objNode = objEntry("description")
                                                If Not IsNothing(objNode) Then
                                                    objItem.Description = objNode.InnerText
                                                End If
                                                objNode = objEntry("link")
                                                If Not IsNothing(objNode) Then
                                                    objItem.URL = objNode.InnerText
                                                End If
                                                objNode = objEntry("pubDate")
                                                If Not IsNothing(objNode) Then
                                                    objItem.Time = objNode.InnerText
                                                End If
                                                objItem = Nothing
                                            End If
                                        Next
                                        Exit For
                                    End If
                                Next
                                Exit For
                            End If
                        Next
                    Catch
                    End Try
                End If
                Return True
            ' Each downloaded mail message becomes one entry. The Title is MsgSubject without its
            ' first nine characters, or "<No Title>" when the subject is nine characters or
            ' shorter. The URL is MsgFrom without its first six characters and with all spaces
            ' removed; the open and double-click handlers prefix it with "mailto:".
            Case TYPE_AUTHENTICATED
                Try
                    For Each objMsg In m_Download.colMail
                        objItem = m_Items.Add(Nothing, Nothing, Nothing, Nothing, -1)
                        If objMsg.MsgSubject.Length > 9 Then
                            objItem.Title = objMsg.MsgSubject.Substring(9).Trim()
                        Else
                            objItem.Title = "<No Title>"
                        End If
                        If objMsg.MsgFrom.Length > 6 Then
                            objItem.URL = Replace(objMsg.MsgFrom.Substring(6).Trim(), " ", Nothing)
                        Else
                            objItem.URL = Nothing
                        End If
                        objItem.Description = objMsg.MsgFrom & vbCrLf & vbCrLf & objMsg.MsgTo & vbCrLf & vbCrLf & objMsg.MsgSubject
                        objItem.Time = objMsg.MsgDate
                        objItem = Nothing
                    Next
                    m_Download.colMail = Nothing
                    ' Leaves an empty collection behind for the next download to fill.
                    m_Download.colMail = New Collection()
                    Return True
                Catch
                    Return False
                End Try
            ' m_Download.strStocks must hold one page per stock, in the same 0-based order as
            ' m_Stocks. The title reads "Name(SYMBOL): price"; CheckKeywords depends on the ": "
            ' in it to place the alarm link on the price. Commas in the price become dots, so a
            ' decimal comma from the current culture still shows as a dot.
            Case TYPE_QUOTES
                For I = 0 To m_Stocks.Count - 1
                    objStock = m_Stocks(I)
                    ParseStock(objStock, m_Download.strStocks(I))
                    objItem = m_Items.Add(Nothing, Nothing, Nothing, Nothing, -1)
                    objItem.Title = m_Stocks(I).Name & "(" & m_Stocks(I).Symbol & "): " & m_Stocks(I).Price.ToString().Replace(",", ".")
                    objItem.Description = "Symbol: " & m_Stocks(I).Symbol & vbCrLf & "Price: " & m_Stocks(I).Price.ToString().Replace(",", ".") & vbCrLf & "Change: " & m_Stocks(I).Change
                    objItem.Time = Format(Now, "MM/dd/yyyy hh:mm:ss tt")
                    objItem = Nothing
                Next
                m_Download.strStocks = Nothing
                Return True
        End Select
        ' Reached only for an unknown m_Type, which DownloadCompleteHandler reports as incorrect
        ' data.
        Return False
    End Function
    ''' <summary>
    ''' Removes every label from the panel and clears both collections, so new labels and items
    ''' start again at index 1. Handlers are detached before each label is disposed so it no longer
    ''' refers back to this bar.
    ''' </summary>
    Private Sub EraseItems()
        Dim objLabel As LinkLabel

        For Each objLabel In m_Labels
            RemoveHandler objLabel.MouseEnter, AddressOf Label_MouseEnter
            RemoveHandler objLabel.MouseLeave, AddressOf Label_MouseLeave
            RemoveHandler objLabel.DoubleClick, AddressOf Label_DoubleClick
            RemoveHandler objLabel.MouseDown, AddressOf Label_MouseDown
            RemoveHandler objLabel.MouseUp, AddressOf Label_MouseUp
            RemoveHandler objLabel.MouseMove, AddressOf Label_MouseMove
            Me.Controls.Remove(objLabel)
            objLabel.Dispose()
        Next
        m_Labels.Clear()
        m_Items.Clear()
    End Sub
    ''' <summary>
    ''' Colors and links the parts of label text that need attention: keyword matches for headline
    ''' and mail bars, the price for quote bars whose price is outside Min/Max. Outside callers pass
    ''' PauseLayout True, which suspends layout and plays no sound. DownloadCompleteHandler passes
    ''' False, which lets it run while m_WritingData is set and plays a sound when something
    ''' matched.
    ''' </summary>
    Public Sub CheckKeywords(ByVal PauseLayout As Boolean)
        Dim objStock As CStock
        Dim objTemp As LinkLabel
        Dim objKeyword As CKeyword
        Dim blnFound As Boolean
        Dim I As Integer

        blnFound = False
        If m_WritingData And PauseLayout Then Exit Sub
        If m_ThreadWaits = True Then Exit Sub
        If m_Closing Then Exit Sub
        ' Nothing happens if any other work holds the busy count; taking it here keeps the
        ' download thread from rebuilding the labels mid-update.
        If m_SyncWait = 0 And m_Labels.Count > 0 Then
            Threading.Interlocked.Increment(m_SyncWait)
            If PauseLayout Then Me.SuspendLayout()
            Select Case m_Type
                Case TYPE_HEADLINES, TYPE_AUTHENTICATED
                    For Each objTemp In m_Labels
                        ' Reset the keyword links for each item
                        objTemp.Links.Clear()
                        objTemp.LinkColor = g_KeywordColor
                        objTemp.ActiveLinkColor = g_KeywordColor
                        For Each objKeyword In g_Keywords
                            ' Add a new link for each keyword
                            If objKeyword.Active Then
                                ' Only the first, case-insensitive occurrence of each active
                                ' keyword is linked. InStr is 1-based, hence I - 1: in "Market
                                ' rally", "rally" is found at 8, giving a link at 7 of length 5.
                                ' Links.Add throws on a link that overlaps an earlier one; the
                                ' catch skips that keyword, and it does not count as found.
                                I = InStr(objTemp.Text, objKeyword.Keyword, CompareMethod.Text)
                                If I > 0 Then
                                    Try
                                        objTemp.Links.Add(I - 1, objKeyword.Keyword.Length)
                                        blnFound = True
                                    Catch
                                    End Try
                                End If
                            End If
                        Next
                    Next
                    If Not PauseLayout And blnFound And g_Notify Then PlaySound(g_NotifyFile, 0, &H20000 Or 1)
                Case TYPE_QUOTES
                    For Each objTemp In m_Labels
                        objTemp.Links.Clear()
                        objTemp.LinkColor = g_KeywordColor
                        objTemp.ActiveLinkColor = g_KeywordColor
                        Try
                            ' Tag is the 1-based item index and m_Stocks is 0-based. The alarm
                            ' fires when Min is positive and the price is below it, or when Max is
                            ' positive, above Min and below the price. With Min 10, Max 20 and
                            ' price 25 it fires; with Max 5 and Min 10 only the Min test applies.
                            objStock = m_Stocks(Integer.Parse(objTemp.Tag) - 1)
                            If (objStock.Min > 0.0# AndAlso CDbl(objStock.Price) < objStock.Min) OrElse (objStock.Max > 0.0# AndAlso objStock.Max > objStock.Min AndAlso CDbl(objStock.Price) > objStock.Max) Then
                                blnFound = True
                                I = InStr(objTemp.Text, ": ", CompareMethod.Text)
                                If I > 0 Then
                                    ' Links everything after ": ". In "Acme(ACM): 12.50" the colon
                                    ' is at 10, so the link starts at 0-based 11 with length 16 -
                                    ' 10 - 1 = 5, covering "12.50". A price that cannot be
                                    ' converted raises inside the Try, and that label gets no
                                    ' link.
                                    objTemp.Links.Add(I + 1, objTemp.Text.Length - I - 1)
                                End If
                            End If
                            objStock = Nothing
                        Catch
                        End Try
                    Next
                    If Not PauseLayout And blnFound And g_Warn Then PlaySound(g_WarningFile, 0, &H20000 Or 1)
            End Select
            If PauseLayout Then Me.ResumeLayout()
            Threading.Interlocked.Decrement(m_SyncWait)
        End If
    End Sub
    ''' <summary>
    ''' Handles Complete on the thread that raised it. When the bar is closing it does nothing, and
    ''' the thread ends. Otherwise it waits in 100 ms steps until m_SyncWait is 0, then passes the
    ''' rebuild to the UI thread with BeginInvoke.
    ''' </summary>
    Private Sub m_Download_Complete(ByVal Success As Boolean) Handles m_Download.Complete
        If Not (m_Closing Or m_Closed) Then
            ' Tells CheckKeywords and Label_MouseDown to back off so m_SyncWait can only fall
            ' while this thread polls it.
            m_ThreadWaits = True
            While m_SyncWait > 0
                Threading.Thread.Sleep(100)
            End While
            m_ThreadWaits = False
            ' Returning ends m_Thread's routine, so the thread finishes; DownloadCompleteHandler
            ' joins it.
            Me.BeginInvoke(New CompleteHandler(AddressOf DownloadCompleteHandler), New Object() {Success})
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after a download ends and rebuilds the whole bar from the result. It
    ''' then rejoins the finished thread and returns the bar to idle, which re-enables UpdateSource
    ''' and the property setters.
    ''' </summary>
    Private Sub DownloadCompleteHandler(ByVal Success As Boolean)
        Dim I As Long
        Dim objLabel As LinkLabel

        m_ScrollTimer.Stop()
        Me.SuspendLayout()
        m_PopedItem = 0
        ' A drag that began after the download thread stopped waiting gives back its busy count.
        If m_InDrag Then Threading.Interlocked.Decrement(m_SyncWait)
        m_InDrag = False
        ' Set before EraseItems so menu, tooltip, double-click and scroll handlers ignore the
        ' labels while they are removed and rebuilt.
        m_WritingData = True
        EraseItems()
        ' Each branch leaves at least one item: the parsed entries, a "No items" note, or an error
        ' entry. Scroll and drag code index m_Labels(1) on that basis.
        If Success Then
            If ParseFile(m_Items) Then
                If m_Items.Count = 0 Then m_Items.Add("No items to display", "Data was downloaded successfully but no items to display found", Nothing, Format(Now, "MM/dd/yyyy hh:mm:ss tt"), -1)
            Else
                m_Items.Add("Error: incorrect data", "Data was downloaded successfully but has incorrect format", Nothing, Format(Now, "MM/dd/yyyy hh:mm:ss tt"), -1)
            End If
        Else
            m_Items.Add("Error: download failed", m_Download.strError, Nothing, Format(Now, "MM/dd/yyyy hh:mm:ss tt"), -1)
        End If
        ' Creates one label per item, in order, and parks each at the right edge. On the first
        ' scroll tick every Left is greater than 0, so label 1 becomes the lead and labels 2
        ' onward are chained after it. The Tag is the item index that the handlers read back.
        For I = 1 To m_Items.Count
            objLabel = m_Labels.Add(m_Items(CInt(I)).Title, Me.Height, Me.Font, Me.ForeColor, Me.BackColor)
            With objLabel
                .Left = Me.Width
                .Tag = I
                AddHandler .MouseEnter, AddressOf Label_MouseEnter
                AddHandler .MouseLeave, AddressOf Label_MouseLeave
                AddHandler .DoubleClick, AddressOf Label_DoubleClick
                AddHandler .MouseDown, AddressOf Label_MouseDown
                AddHandler .MouseUp, AddressOf Label_MouseUp
                AddHandler .MouseMove, AddressOf Label_MouseMove
            End With
            Me.Controls.Add(objLabel)
        Next
        ' Runs before m_WritingData is cleared; passing False gets it past that guard and plays
        ' the notification sound when anything matched.
        CheckKeywords(False)
        m_ScrollStart = 1
        m_WritingData = False
        Me.ResumeLayout()
        If Not (m_PauseScroll Or m_InDrag) Then m_ScrollTimer.Start()
        ' Waits for the download thread to finish returning from its Complete handler before the
        ' bar is marked idle, so UpdateSource cannot start a second thread while the first still
        ' runs.
        m_Thread.Join()
        m_Idle = True
        ' The update interval is counted from the end of each download.
        If Not (m_SuspendUpdate Or m_Closing) Then m_UpdateTimer.Start()
        m_MenuItems(6).Enabled = True
        m_MenuItems(6).Text = "Update now"
    End Sub
    ''' <summary>
    ''' Runs the popup command at the clicked entry's position in m_MenuItems. Commands that need an
    ''' item use m_PopedItem, which is 0 after a right-click on empty space, so those commands then
    ''' do nothing.
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objFormConfig As frmConfig

        If m_WritingData Then Exit Sub
        If m_Closing Then Exit Sub
        With CType(sender, MenuItem)
            Select Case .Index
                Case 0
                    If m_PopedItem > 0 Then
                        Select Case m_Type
                            ' Feed links go through LaunchLink, which opens only http and https
                            ' addresses; mail items open a reply to the sender; quotes open the
                            ' quote page for the symbol, using the 0-based stock index.
                            Case TYPE_HEADLINES
                                LaunchLink(m_Items(m_PopedItem).URL)
                            Case TYPE_AUTHENTICATED
                                Launch("mailto:" & m_Items(m_PopedItem).URL)
                            Case TYPE_QUOTES
                                Launch("http://finance.yahoo.com/q?s=" & m_Stocks(m_PopedItem - 1).Symbol)
                        End Select
                    End If
                ' Enabled only on headline bars by Label_MouseUp.
                Case 1
                    If m_PopedItem > 0 Then
                        With m_Items(m_PopedItem)
                            RepositoryAppend(0, .Title, .URL)
                        End With
                    End If
                Case 3
                    Me.PauseScroll = Not m_PauseScroll
                Case 4
                    Me.SuspendUpdate = Not m_SuspendUpdate
                Case 6
                    Me.UpdateSource()
                Case 8
                    ' Opens the configuration dialog only when g_ModalCount is zero, so it does
                    ' not stack on another modal window.
                    If g_ModalCount = 0 Then
                        objFormConfig = New frmConfig()
                        objFormConfig.m_Owner = m_Owner
                        objFormConfig.ShowDialog()
                        objFormConfig.Dispose()
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Fills the shared tip from the hovered label's item and places it at the mouse X, just below
    ''' the label or, with g_UseBottom, just above it. Example: a label 20 high, with the mouse 5
    ''' pixels into it at screen Y 500, puts the tip's top at 515, the label's bottom. With
    ''' g_UseBottom and a tip 80 high, the top goes to 415, so the tip's bottom sits at 495, the
    ''' label's top.
    ''' </summary>
    Private Sub Label_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim I As Integer
        Dim J As Integer
        Dim objLabel As LinkLabel
        Dim ptMouse As Point

        If m_WritingData Then Exit Sub
        If m_ThreadWaits = True Then Exit Sub
        If m_Closing Then Exit Sub
        objLabel = sender
        ptMouse = MousePosition()
        J = Integer.Parse(objLabel.Tag)
        With m_Tip
            .SuspendLayout()
            With m_Items(J)
                m_Tip.Title = .Title
                m_Tip.Description = .Description
                m_Tip.Time = .Time
            End With
            If g_UseBottom Then
                I = -objLabel.PointToClient(ptMouse).Y - .Height
            Else
                I = objLabel.Height - objLabel.PointToClient(ptMouse).Y
            End If
            ' Only X and Y are applied; the tip keeps its own size.
            .SetBounds(ptMouse.X, ptMouse.Y + I, 0, 0, _
                BoundsSpecified.X Or BoundsSpecified.Y)
            .ResumeLayout()
            .ShowTip()
        End With
    End Sub
    Private Sub Label_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Tip.Hide()
    End Sub

    ''' <summary>
    ''' Passes the trimmed link on only when it parses as an absolute http or https URI; empty and
    ''' other links are ignored without a message.
    ''' </summary>
    Private Sub LaunchLink(ByVal Link As String)
        Dim objUri As Uri = Nothing

        If String.IsNullOrEmpty(Link) Then Exit Sub
        If Uri.TryCreate(Link.Trim(), UriKind.Absolute, objUri) AndAlso _
            (objUri.Scheme = Uri.UriSchemeHttp OrElse objUri.Scheme = Uri.UriSchemeHttps) Then
            Launch(objUri.AbsoluteUri)
        End If
    End Sub

    ''' <summary>
    ''' Opens the same target as popup entry 0, taking the item index from the label's Tag.
    ''' </summary>
    Private Sub Label_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_WritingData Then Exit Sub
        If m_Closing Then Exit Sub
        Select Case m_Type
            Case TYPE_HEADLINES
                LaunchLink(m_Items(CType(sender, LinkLabel).Tag).URL)
            Case TYPE_AUTHENTICATED
                Launch("mailto:" & m_Items(CType(sender, LinkLabel).Tag).URL)
            Case TYPE_QUOTES
                Launch("http://finance.yahoo.com/q?s=" & m_Stocks(CType(sender, LinkLabel).Tag - 1).Symbol)
        End Select
    End Sub
    ''' <summary>
    ''' A left press starts a drag only when no other work holds the busy count. The drag keeps one
    ''' count and stops scrolling until Label_MouseUp, or DownloadCompleteHandler, gives it back.
    ''' </summary>
    Private Sub Label_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If m_WritingData Then Exit Sub
        If m_ThreadWaits = True Then Exit Sub
        If m_Closing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If m_SyncWait = 0 And m_Labels.Count > 0 Then
                Threading.Interlocked.Increment(m_SyncWait)
                m_InDrag = True
                m_ScrollTimer.Stop()
                m_StartPos = e.X
            End If
        End If
    End Sub
    ''' <summary>
    ''' Releasing the left button ends a drag and resumes scrolling unless it is paused or labels
    ''' are being rebuilt. Releasing the right button outside a drag opens the popup, with its
    ''' entries set for the clicked label or for the bare panel.
    ''' </summary>
    Private Sub Label_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If m_InDrag Then
                m_InDrag = False
                Threading.Interlocked.Decrement(m_SyncWait)
                If Not (m_PauseScroll Or m_WritingData) Then m_ScrollTimer.Start()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            If Not m_InDrag Then
                If sender.GetType().Name = "LinkLabel" Then
                    m_PopedItem = Integer.Parse(CType(sender, LinkLabel).Tag)
                    m_MenuItems(0).Enabled = True
                    ' Choose is 1-based, so type 0 gives "Open in browser", type 1 gives "Send
                    ' reply" and type 2 gives "View in browser".
                    m_MenuItems(0).Text = Choose(m_Type + 1, "Open in browser", "Send reply", "View in browser")
                    m_MenuItems(1).Enabled = (m_Type = TYPE_HEADLINES)
                Else
                    m_PopedItem = 0
                    m_MenuItems(0).Enabled = False
                    m_MenuItems(1).Enabled = False
                End If
                m_PopupMenu.Show(CType(sender, Control), New Point(e.X, e.Y))
            End If
        End If
    End Sub
    ''' <summary>
    ''' While dragging, moves every label by the mouse movement, passing LimitVal the bounds. The
    ''' lower bound is minus the right edge of the label before the lead, or of the last label when
    ''' the lead is label 1. The upper bound is the panel width minus the lead label's Left.
    ''' </summary>
    Private Sub Label_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim I As Integer
        Dim objLabel As LinkLabel

        If m_InDrag Then
            If m_ScrollStart > 1 Then
                I = m_Labels(m_ScrollStart - 1).Right
            Else
                I = m_Labels(m_Labels.Count()).Right
            End If
            I = LimitVal(e.X - m_StartPos, 0 - I, Me.Width - m_Labels(m_ScrollStart).Left)
            Me.SuspendLayout()
            For Each objLabel In m_Labels
                objLabel.Left += I
            Next
            Me.ResumeLayout()
            ' Label coordinates move with the label, so on a label the grab point stays the
            ' reference. Only panel coordinates need a new start point after each step.
            If sender Is Me Then m_StartPos = e.X
        End If
    End Sub
    ''' <summary>
    ''' Advances the ring one pixel per tick and re-lays it out. Every label moves left. The lead is
    ''' the label straddling the left edge, else the leftmost label still right of 0, else label 1.
    ''' Labels before the lead are re-chained after the tail, and background shades are reassigned
    ''' so neighbors alternate starting from the lead. All of this runs under the busy count so a
    ''' download cannot rebuild the labels mid-step.
    ''' </summary>
    Private Sub m_ScrollTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ScrollTimer.Tick
        Dim I As Integer
        Dim intLast As Integer
        Dim intFirst As Integer
        Dim objTemp As LinkLabel

        If Not m_WritingData And m_Labels.Count > 0 And m_SyncWait = 0 Then
            Threading.Interlocked.Increment(m_SyncWait)
            Me.SuspendLayout()
            If m_Labels.Count > 1 Then
                For Each objTemp In m_Labels
                    objTemp.Left -= 1
                Next
                intLast = 1
                For I = 2 To m_Labels.Count
                    ' intLast is the label whose right edge is farthest right, used to detect when
                    ' the whole ring has left the panel.
                    If m_Labels(I).Right > m_Labels(intLast).Right Then intLast = I
                Next
                intFirst = 0
                For I = 1 To m_Labels.Count
                    If m_Labels(I).Left > 0 Then
                        If intFirst > 0 Then
                            If m_Labels(I).Left < m_Labels(intFirst).Left Then intFirst = I
                        Else
                            intFirst = I
                        End If
                    End If
                Next
                m_ScrollStart = 0
                For I = 1 To m_Labels.Count
                    With m_Labels(I)
                        If .Left <= 0 And .Right > 0 Then
                            m_ScrollStart = I
                            Exit For
                        End If
                    End With
                Next
                If m_ScrollStart = 0 Then
                    m_ScrollStart = intFirst
                End If
                ' No label is on screen. Label 1 restarts at the right edge when everything is
                ' past it or gone off the left side.
                If m_ScrollStart = 0 Then
                    m_ScrollStart = 1
                    If m_Labels(1).Left >= Me.Width Or m_Labels(intLast).Right <= 0 Then
                        m_Labels(1).Left = Me.Width - 1
                    End If
                End If
                ' Labels ahead of the lead have scrolled off the left, so label 1 jumps to just
                ' after the tail, or to the right edge if the tail is still on screen, and labels
                ' 2 to lead - 1 follow it.
                If m_ScrollStart > 1 Then
                    If (m_Labels(1).Left < 0) Or (m_Labels(1).Left > Me.Width) Then
                        m_Labels(1).Left = Math.Max(Me.Width, m_Labels(m_Labels.Count).Right)
                    End If
                    If m_ScrollStart > 2 Then
                        For I = 2 To m_ScrollStart - 1
                            m_Labels(I).Left = m_Labels(I - 1).Right
                        Next
                    End If
                    ' Shading starts opposite to the lead's color and alternates along the ring,
                    ' first from the lead to the end and then through the wrapped labels, so the
                    ' panel never shows two neighbors in the same shade.
                    Dim blnDarken As Boolean = (m_Labels(m_ScrollStart).BackColor.Equals(Me.BackColor))
                    If (m_ScrollStart < m_Labels.Count) Then
                        For I = m_ScrollStart + 1 To m_Labels.Count
                            With m_Labels(I)
                                If (blnDarken) Then
                                    .BackColor = Darker(Me.BackColor, 30)
                                Else
                                    .BackColor = Me.BackColor
                                End If
                            End With
                            blnDarken = Not blnDarken
                        Next
                    End If
                    If m_ScrollStart > 1 Then
                        For I = 1 To m_ScrollStart - 1
                            With m_Labels(I)
                                If (blnDarken) Then
                                    .BackColor = Darker(Me.BackColor, 30)
                                Else
                                    .BackColor = Me.BackColor
                                End If
                            End With
                            blnDarken = Not blnDarken
                        Next
                    End If
                Else
                    ' Lead is label 1, so every other label is chained directly after its
                    ' predecessor.
                    Dim blnDarken As Boolean = (m_Labels(1).BackColor.Equals(Me.BackColor))
                    For I = 2 To m_Labels.Count
                        With m_Labels(I)
                            .Left = m_Labels(I - 1).Right
                            If (blnDarken) Then
                                .BackColor = Darker(Me.BackColor, 30)
                            Else
                                .BackColor = Me.BackColor
                            End If
                            blnDarken = Not blnDarken
                        End With
                    Next
                End If
            Else
                ' A single label just scrolls and reappears at the right edge once it is fully
                ' past the left one.
                With m_Labels(1)
                    If .Right <= 0 Then
                        .Left = Me.Width - 1
                    Else
                        .Left -= 1
                    End If
                End With
            End If
            Me.ResumeLayout()
            Threading.Interlocked.Decrement(m_SyncWait)
        End If
    End Sub
    ''' <summary>
    ''' Starts a download of the bar's source on m_Thread, unless one is running already.
    ''' m_Download_Complete and DownloadCompleteHandler finish it. A quotes bar hands on its
    ''' symbols joined by "|".
    ''' </summary>
    Public Sub UpdateSource()
        Dim I As Integer
        Dim strSymbols() As String

        ' Only one download runs at a time; extra calls while busy are dropped.
        If Not m_Idle Then Exit Sub
        ' The update timer stays off during the download and is restarted by
        ' DownloadCompleteHandler.
        m_UpdateTimer.Stop()
        m_Idle = False
        m_MenuItems(6).Enabled = False
        m_MenuItems(6).Text = "Updating..."
        If m_Type = TYPE_QUOTES Then
            ' Symbols are joined with "|", so stocks ABC and XYZ give "ABC|XYZ"; with no stocks
            ' the array is empty and the string is empty.
            ReDim strSymbols(m_Stocks.Count - 1)
            For I = 0 To m_Stocks.Count - 1
                strSymbols(I) = m_Stocks(I).Symbol
            Next
            m_Download.SetValues(String.Join("|", strSymbols), m_UserName, m_Password, m_Type)
        Else
            m_Download.SetValues(m_URL, m_UserName, m_Password, m_Type)
        End If
        ' A new thread for each download; DownloadCompleteHandler joins it, and Dispose aborts it
        ' if still running.
        m_Thread = New Threading.Thread(AddressOf m_Download.ThreadRoutine)
        m_Thread.Start()
    End Sub
    Private Sub m_UpdateTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_UpdateTimer.Tick
        UpdateSource()
    End Sub
    ''' <summary>
    ''' Labels follow the panel's height; their widths and positions are left to the scroll tick.
    ''' </summary>
    Private Sub CBar_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Dim objLabel As LinkLabel

        Me.SuspendLayout()
        For Each objLabel In m_Labels
            objLabel.Height = Me.Height
        Next
        Me.ResumeLayout()
    End Sub
    Public ReadOnly Property Items() As CNewsItems
        Get
            Items = m_Items
        End Get
    End Property
    Public ReadOnly Property Stocks() As CStocks
        Get
            Stocks = m_Stocks
        End Get
    End Property
    Public ReadOnly Property Idle() As Boolean
        Get
            Idle = m_Idle
        End Get
    End Property
    ''' <summary>
    ''' Changing the font re-measures each label's text and adds 2 pixels of width. The next scroll
    ''' tick re-chains the positions to match the new widths.
    ''' </summary>
    Public Overrides Property Font() As Font
        Get
            Font = MyBase.Font
        End Get
        Set(ByVal Value As Font)
            Dim objLabel As LinkLabel
            Dim objGfx As Graphics

            Me.SuspendLayout()
            MyBase.Font = Value
            objGfx = Me.CreateGraphics()
            For Each objLabel In m_Labels
                objLabel.Font = Value
                objLabel.Width = objGfx.MeasureString(objLabel.Text, Value).Width + 2
            Next
            objGfx.Dispose()
            Me.ResumeLayout()
        End Set
    End Property
    ''' <summary>
    ''' Odd positions get the plain color and even ones a shade from Darker, so label 1 is plain and
    ''' label 2 darker. The scroll tick later re-alternates them starting from the lead.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            BackColor = MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            Dim I As Integer
            Dim objLabel As LinkLabel

            Me.SuspendLayout()
            MyBase.BackColor = Value
            For I = 1 To m_Labels.Count
                objLabel = m_Labels(I)
                objLabel.BackColor = IIf(I Mod 2 = 1, Value, Darker(Value, 30))
                objLabel = Nothing
            Next
            Me.ResumeLayout()
        End Set
    End Property
    Public Overrides Property ForeColor() As Color
        Get
            ForeColor = MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            Dim objLabel As LinkLabel

            Me.SuspendLayout()
            MyBase.ForeColor = Value
            For Each objLabel In m_Labels
                objLabel.ForeColor = Value
            Next
            Me.ResumeLayout()
        End Set
    End Property
    ''' <summary>
    ''' URL, UserName, Password and Type are refused while a download runs, because UpdateSource
    ''' hands them to m_Download when the download starts.
    ''' </summary>
    Public Property URL() As String
        Get
            URL = m_URL
        End Get
        Set(ByVal Value As String)
            If m_Idle Then
                m_URL = Value
            Else
                MsgBox("Downoading in progress. Can't change URL address while downloading", MsgBoxStyle.Information)
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            UserName = m_UserName
        End Get
        Set(ByVal Value As String)
            If m_Idle Then
                m_UserName = Value
            Else
                MsgBox("Downoading in progress. Can't change username while downloading", MsgBoxStyle.Information)
            End If
        End Set
    End Property
    Public Property Password() As String
        Get
            Password = m_Password
        End Get
        Set(ByVal Value As String)
            If m_Idle Then
                m_Password = Value
            Else
                MsgBox("Downoading in progress. Can't change password while downloading", MsgBoxStyle.Information)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting the same value again is ignored without a message.
    ''' </summary>
    Public Property Type() As Integer
        Get
            Type = m_Type
        End Get
        Set(ByVal Value As Integer)
            If m_Type <> Value Then
                If m_Idle Then
                    m_Type = Value
                Else
                    MsgBox("Downoading in progress. Can't change data source type while downloading", MsgBoxStyle.Information)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Intervals are in milliseconds; a new value takes effect on the running timer.
    ''' </summary>
    Public Property UpdateSpeed() As Integer
        Get
            UpdateSpeed = m_UpdateTimer.Interval
        End Get
        Set(ByVal Value As Integer)
            m_UpdateTimer.Interval = Value
        End Set
    End Property
    Public Property ScrollSpeed() As Integer
        Get
            ScrollSpeed = m_ScrollTimer.Interval
        End Get
        Set(ByVal Value As Integer)
            m_ScrollTimer.Interval = Value
        End Set
    End Property
    ''' <summary>
    ''' Pausing toggles the scroll timer only when idle and not dragging; otherwise
    ''' DownloadCompleteHandler or Label_MouseUp applies the flag when they restart scrolling.
    ''' </summary>
    Public Property PauseScroll() As Boolean
        Get
            PauseScroll = m_PauseScroll
        End Get
        Set(ByVal Value As Boolean)
            If m_PauseScroll <> Value Then
                m_PauseScroll = Value
                m_MenuItems(3).Checked = m_PauseScroll
                If m_Idle And Not m_InDrag Then m_ScrollTimer.Enabled = Not m_PauseScroll
            End If
        End Set
    End Property
    Public Property SuspendUpdate() As Boolean
        Get
            SuspendUpdate = m_SuspendUpdate
        End Get
        Set(ByVal Value As Boolean)
            If m_SuspendUpdate <> Value Then
                m_SuspendUpdate = Value
                m_MenuItems(4).Checked = m_SuspendUpdate
                ' Suspending drops the update already scheduled.
                If m_SuspendUpdate Then m_UpdateTimer.Stop()
                ' Resuming while idle fetches at once, instead of waiting a full interval.
                If m_Idle And Not (m_SuspendUpdate Or m_Closing) Then UpdateSource()
            End If
        End Set
    End Property
    Public Property Title() As String
        Get
            Title = m_Title
        End Get
        Set(ByVal Value As String)
            m_Title = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed to m_Download so the next download also fetches the ad feed that ParseFile appends to
    ''' headline bars.
    ''' </summary>
    Public Property Ad() As Boolean
        Get
            Ad = m_Ad
        End Get
        Set(ByVal Value As Boolean)
            m_Ad = Value
            m_Download.LoadAd = m_Ad
        End Set
    End Property

    ''' <summary>
    ''' Tears down in an order that keeps background work from touching freed objects. m_Closed
    ''' stops m_Download_Complete from queueing a rebuild. Zeroing the busy count lets a thread in
    ''' the wait loop leave it. Disposing the timers first means no tick touches labels as they are
    ''' erased, and a running download thread is aborted and joined before its data is released.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Dim I As Integer

        m_Closed = True
        m_SyncWait = 0
        m_UpdateTimer.Dispose()
        m_ScrollTimer.Dispose()
        If Not m_Idle Then
            m_Thread.Abort()
            m_Thread.Join()
        End If
        m_Owner.Controls.Remove(Me)
        EraseItems()
        RemoveHandler Me.MouseUp, AddressOf Label_MouseUp
        RemoveHandler Me.MouseDown, AddressOf Label_MouseDown
        RemoveHandler Me.MouseMove, AddressOf Label_MouseMove
        For I = m_MenuItems.GetLowerBound(0) To m_MenuItems.GetUpperBound(0)
            m_MenuItems(I).Dispose()
        Next
        m_PopupMenu.Dispose()
        m_Download.colMail = Nothing
        m_Download = Nothing
        m_Stocks = Nothing
        m_Items = Nothing
        m_Labels = Nothing
        m_MenuItems = Nothing
        m_Owner = Nothing
        m_PopupMenu = Nothing
        m_ScrollTimer = Nothing
        m_Thread = Nothing
        m_UpdateTimer = Nothing
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Creates the single tip before any bar uses it.
    ''' </summary>
    Shared Sub New()
        m_Tip = New CSuperTip()
    End Sub
End Class
