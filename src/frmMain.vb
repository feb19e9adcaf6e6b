' Docks this form as a shell application bar across the top or bottom edge of the screen; the bar
' holds a panel of rows and an optional search box. On load it sets the window's extended style,
' applies proxy, search and row settings, registers with the shell through SHAppBarMessage, then
' calls CheckPosition to reserve its screen strip. Shell notifications arrive on the callback
' message and WndProc sends them back into CheckPosition. The form's height follows the bottom of
' pnlRows, so resizing the panel or toggling the search bar docks it again.
Imports System.Resources
Imports System.Runtime.InteropServices
Imports System.Net

Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Structures "

    ''' <summary>
    ''' Explicit layout at fixed 4-byte offsets, with the window handle held as a 32-bit Integer;
    ''' cbSize is filled from Len of the structure before each shell call.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> _
    Private Structure AppBarData
        <FieldOffset(&H0)> Public cbSize As Integer
        <FieldOffset(&H4)> Public hWnd As Integer
        <FieldOffset(&H8)> Public uCallbackMessage As Integer
        <FieldOffset(&HC)> Public uEdge As Integer
        <FieldOffset(&H10)> Public rc As Rect
        <FieldOffset(&H20)> Public lParam As Integer
    End Structure

    ''' <summary>
    ''' Screen-pixel rectangle that goes to the shell inside AppBarData.rc and comes back in it.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> _
    Private Structure Rect
        <FieldOffset(&H0)> Public left As Integer
        <FieldOffset(&H4)> Public top As Integer
        <FieldOffset(&H8)> Public right As Integer
        <FieldOffset(&HC)> Public bottom As Integer
    End Structure

#End Region

#Region " Declarations "

    ''' <summary>
    ''' ABM_ values are requests sent with SHAppBarMessage, ABN_ values arrive in WParam of the
    ''' callback message, and ABE_ values name the docking edge.
    ''' </summary>
    Private Const ABM_ACTIVATE As Integer = &H6
    Private Const ABM_GETSTATE As Integer = &H4
    Private Const ABM_GETTASKBARPOS As Integer = &H5
    Private Const ABM_NEW As Integer = &H0
    Private Const ABM_QUERYPOS As Integer = &H2
    Private Const ABM_REMOVE As Integer = &H1
    Private Const ABM_SETAUTOHIDEBAR As Integer = &H8
    Private Const ABM_SETPOS As Integer = &H3
    Private Const ABM_WINDOWPOSCHANGED As Integer = &H9
    Private Const ABN_FULLSCREENAPP As Integer = &H2
    Private Const ABN_POSCHANGED As Integer = &H1
    Private Const ABN_STATECHANGE As Integer = &H0
    Private Const ABE_BOTTOM As Integer = 3
    Private Const ABE_TOP As Integer = 1
    Private Const WM_ACTIVATE As Integer = &H6S
    Private Const WM_USER As Integer = &H400S
    Private Const WM_WINDOWPOSCHANGED As Integer = &H47
    Private Const GWL_EXSTYLE As Integer = (-20)
    Private Const WS_EX_TOOLWINDOW As Integer = &H80&

    Private Declare Auto Function SHAppBarMessage Lib "shell32.dll" (ByVal dwMessage As Integer, ByRef pData As AppBarData) As Integer

    Private Declare Auto Function GetWindowLong Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer

    Private Declare Auto Function SetWindowLong Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer

    ''' <summary>
    ''' m_Sizing stops frmMain_SizeChanged from reacting while pnlRows_SizeChanged sets Height;
    ''' m_Registered records whether ABM_NEW succeeded and gates CheckPosition and the WndProc shell
    ''' calls; m_Height caches the last seen pnlRows.Bottom.
    ''' </summary>
    Private m_Sizing As Boolean = False
    Private m_Registered As Boolean = False
    Private m_Height As Integer
    Private m_SearchURL() As String
    ''' <summary>
    ''' Indexes both mnuSearch.MenuItems and m_SearchURL; the value 3 makes the fourth loaded entry
    ''' the checked one at startup.
    ''' </summary>
    Private m_SearchIndex As Integer = 3
#End Region

#Region " Private Methods "

    ' Process Windows Messages
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Each message gets a fresh structure holding only the size and handle, which is all
        ' ABM_ACTIVATE and ABM_WINDOWPOSCHANGED are given here.
        Dim abd As New AppBarData
        abd.cbSize = Len(abd)
        abd.hWnd = Me.Handle.ToInt32

        Select Case m.Msg
            Case WM_ACTIVATE
                If m_Registered = True Then
                    SHAppBarMessage(ABM_ACTIVATE, abd)
                End If
                Exit Select

            Case WM_WINDOWPOSCHANGED 'OnWindowPosChanged
                If m_Registered = True Then
                    SHAppBarMessage(ABM_WINDOWPOSCHANGED, abd)
                End If

            ' Callback message registered in RegisterAppBar; when the shell reports a changed
            ' position or autohide state, the strip is queried and set again.
            Case WM_USER + 123 'OnABNotify   
                If m.WParam.ToInt32() = ABN_POSCHANGED OrElse m.WParam.ToInt32() = ABN_STATECHANGE Then
                    CheckPosition()
                End If
                Exit Select

        End Select
        ' Every message, including those handled above, still reaches the base form so normal
        ' processing continues.
        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' With True, sends ABM_NEW with the callback message and returns True only when the shell
    ''' returns nonzero. With False, removes the bar and returns False, so m_Registered =
    ''' RegisterAppBar(Visible) clears the flag on hide.
    ''' </summary>
    Private Function RegisterAppBar(ByVal Register As Boolean) As Boolean

        Dim abd As New AppBarData
        abd.cbSize = Len(abd)
        abd.hWnd = Me.Handle.ToInt32
        abd.uCallbackMessage = WM_USER + 123

        If Register = True Then
            Return SHAppBarMessage(ABM_NEW, abd) <> 0
        End If

        SHAppBarMessage(ABM_REMOVE, abd)
        Return False

    End Function

    ''' <summary>
    ''' Copies RC and the edge into a new AppBarData, sends Msg, and returns the rectangle the shell
    ''' left in abd.rc; RC itself is not written.
    ''' </summary>
    Private Function AdjustAppBar(ByVal Msg As Integer, ByVal Pos As Integer, ByRef RC As Rect) As Rect

        Dim abd As New AppBarData
        abd.cbSize = Len(abd)
        abd.hWnd = Me.Handle.ToInt32

        abd.rc = RC
        abd.uEdge = Pos
        SHAppBarMessage(Msg, abd)

        Return abd.rc

    End Function

    ''' <summary>
    ''' The "search" resource holds lines split on LF, each "label|url". The label becomes a menu
    ''' item and the URL goes into m_SearchURL at the same position. For example, "A|u1" LF "B|u2"
    ''' gives two items and {u1, u2}. When the resource is absent, no items are added and
    ''' m_SearchURL stays Nothing.
    ''' </summary>
    Private Sub LoadSearchMenu()
        Dim s As String
        Dim c As Integer
        Dim res As New ResourceManager("EvneLor.src", System.Reflection.Assembly.GetExecutingAssembly())

        s = res.GetString("search")

        If IsNothing(s) = False Then
            Dim sSearches() As String = s.Split(ControlChars.Lf)
            Dim sSearch() As String

            ReDim m_SearchURL(sSearches.Length - 1)

            For c = 0 To sSearches.Length - 1
                sSearch = sSearches(c).Split("|"c)
                mnuSearch.MenuItems.Add(sSearch(0), AddressOf MenuItemSearch_Click).Checked = (c = m_SearchIndex)
                m_SearchURL(c) = sSearch(1)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hiding first goes through mnuMinMax_Click, which unregisters the bar so the shell frees its
    ''' strip. CBar.m_Closing is set before the rows are disposed. The tray icon is disposed before
    ''' the application exits.
    ''' </summary>
    Private Sub ExitProgram()

        If Me.Visible Then
            mnuMinMax_Click(Nothing, Nothing)
        End If

        SaveConfig()

        CBar.m_Closing = True

        g_Rows.Dispose()

        TrayIcon.Dispose()

        Application.Exit()

    End Sub

    ''' <summary>
    ''' Starts from the full monitor bounds. ABM_QUERYPOS lets the shell pull the chosen edge in
    ''' past other bars. The opposite edge is then placed Height away before ABM_SETPOS gives the
    ''' final rectangle. Example: a 1080-pixel-high screen, bottom edge, Height 60, no other bars:
    ''' query keeps bottom 1080, top becomes 1020, and the form is set to y 1020 with height 60.
    ''' </summary>
    Private Sub CheckPosition()
        If m_Registered Then
            Dim screenRC As New Rect
            With System.Windows.Forms.Screen.FromControl(Me).Bounds
                screenRC.left = .X
                screenRC.right = .Right
                screenRC.top = .Top
                screenRC.bottom = .Bottom
            End With

            If g_UseBottom Then
                screenRC = AdjustAppBar(ABM_QUERYPOS, ABE_BOTTOM, screenRC)
                screenRC.top = screenRC.bottom - Height
                screenRC = AdjustAppBar(ABM_SETPOS, ABE_BOTTOM, screenRC)
            Else
                screenRC = AdjustAppBar(ABM_QUERYPOS, ABE_TOP, screenRC)
                screenRC.bottom = screenRC.top + Height
                screenRC = AdjustAppBar(ABM_SETPOS, ABE_TOP, screenRC)
            End If

            SetBounds(screenRC.left, screenRC.top, screenRC.right - screenRC.left, screenRC.bottom - screenRC.top, BoundsSpecified.All)

            mnuAlignBottom.Checked = g_UseBottom
            mnuAlignTop.Checked = Not g_UseBottom


        End If
    End Sub

    ''' <summary>
    ''' Moving pnlRows.Top changes its Bottom without changing its Size, so SizeChanged would not
    ''' fire; the handler is called directly to resize and redock the form.
    ''' </summary>
    Private Sub CheckSearch()
        cmbSearch.Visible = g_ShowSearch
        tlbSearch.Visible = g_ShowSearch
        mnuSearchBar.Checked = g_ShowSearch
        pnlRows.Top = CInt(IIf(g_ShowSearch, cmbSearch.Bottom, 0))
        pnlRows_SizeChanged(Nothing, Nothing)

    End Sub


#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Enter runs the same search as the toolbar button.
    ''' </summary>
    Private Sub cmbSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            tlbSearch_ButtonClick(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Order matters. g_Rows must exist before LoadConfig fills pnlRows. Registration must come
    ''' before CheckPosition, which does nothing while unregistered. Rows are started only after the
    ''' bar is positioned.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' tool bar
        SetWindowLong(Me.Handle, GWL_EXSTYLE, GetWindowLong(Me.Handle, GWL_EXSTYLE) Or WS_EX_TOOLWINDOW)

        Me.Width = Screen.FromControl(Me).WorkingArea.Width
        TrayIcon.Text = "EvneLor " & Application.ProductVersion

        LoadView()

        If g_UseProxy Then
            ' Sets the process-wide default proxy used by later web requests; otherwise requests
            ' go direct.
            GlobalProxySelection.Select = New WebProxy(g_ProxyServer, g_ProxyPort)
        Else
            GlobalProxySelection.Select = GlobalProxySelection.GetEmptyWebProxy
        End If

        LoadSearchMenu()
        CheckSearch()

        g_Rows = New CRows
        LoadConfig(pnlRows)
        m_Registered = RegisterAppBar(True)
        CheckPosition()
        FindAdTarget()
        g_Rows.StartAll()

    End Sub

    ''' <summary>
    ''' Keeps the row panel as wide as the client area, except while pnlRows_SizeChanged is setting
    ''' the height.
    ''' </summary>
    Private Sub frmMain_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If m_Sizing = False Then
            pnlRows.Width = ClientSize.Width
        End If
    End Sub

    Private Sub frmMain_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Visible Then
            mnuMinMax.Text = "Hide"
        Else
            mnuMinMax.Text = "Show"
        End If
    End Sub

    ''' <summary>
    ''' Unchecks the previous engine, takes the sender's Index (which matches its m_SearchURL slot),
    ''' and immediately searches with the current text.
    ''' </summary>
    Private Sub MenuItemSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mnuSearch.MenuItems(m_SearchIndex).Checked = False
        m_SearchIndex = CType(sender, MenuItem).Index
        CType(sender, MenuItem).Checked = True

        tlbSearch_ButtonClick(Nothing, Nothing)

    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ' Dialogs open only when g_ModalCount is zero; each modal form is disposed explicitly
        ' after ShowDialog returns.
        If g_ModalCount = 0 Then
            Dim c As New frmAbout
            c.ShowDialog(Me)
            c.Dispose()
        End If
    End Sub

    Private Sub mnuAlignBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAlignBottom.Click
        g_UseBottom = True
        CheckPosition()
    End Sub

    Private Sub mnuAlignTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAlignTop.Click
        g_UseBottom = False
        CheckPosition()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        If g_ModalCount = 0 Then
            ExitProgram()
        End If
    End Sub

    Private Sub mnuHelpPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpPage.Click
        Launch("http://www.helpdesk.example")
    End Sub

    ''' <summary>
    ''' Hiding unregisters the bar so the shell releases its strip. Showing registers it again and,
    ''' on success, docks it.
    ''' </summary>
    Private Sub mnuMinMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMinMax.Click
        Visible = Not Visible
        m_Registered = RegisterAppBar(Visible)

        If m_Registered Then
            CheckPosition()
        End If
    End Sub

    Private Sub mnuProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperties.Click
        If g_ModalCount = 0 Then
            Dim c As New frmConfig
            c.m_Owner = pnlRows
            c.ShowDialog(Me)
            c.Dispose()
        End If
    End Sub

    Private Sub mnuRepository_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRepository.Click
        If g_ModalCount = 0 Then
            Dim r As New frmRepository
            r.ShowDialog(Me)
            r.Dispose()
        End If
    End Sub

    Private Sub mnuSearchBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSearchBar.Click
        g_ShowSearch = Not g_ShowSearch
        CheckSearch()
    End Sub

    Private Sub pnlRows_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlRows.MouseUp
        If e.Button = MouseButtons.Right Then
            mnuPanel.Show(Me, New Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' Form height follows the panel's bottom edge. For example, a search box ending at 22 and a
    ''' panel 40 high give Bottom 62 and Height 62. The m_Height check skips repeat work when the
    ''' bottom is unchanged.
    ''' </summary>
    Private Sub pnlRows_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlRows.SizeChanged
        If pnlRows.Bottom <> m_Height Then
            m_Height = pnlRows.Bottom
            m_Sizing = True
            Height = m_Height
            CheckPosition()
            m_Sizing = False
        End If
    End Sub

    Private Sub tlbSearch_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbSearch.ButtonClick
        If cmbSearch.Text.Trim.Length > 0 Then
            ' "$$$" in the URL is replaced by the typed text, escaped for a URL; blank text does
            ' nothing, and each search is added to the top of the history.
            Launch(Replace(m_SearchURL(m_SearchIndex), "$$$", Uri.EscapeDataString(cmbSearch.Text)))

            ' SelectAll leaves the text selected so the next typing replaces it.
            cmbSearch.Items.Insert(0, cmbSearch.Text)
            cmbSearch.SelectAll()
        End If
    End Sub

    Private Sub mnuKeywords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKeywords.Click
        If g_ModalCount = 0 Then
            Dim k As New frmKeywords
            k.ShowDialog(Me)

            ' When the keyword dialog reports changes, every bar in every row rechecks its
            ' keywords, passing True.
            If k.bDirty Then
                For Each r As CRow In g_Rows
                    For Each b As CBar In r.Bars
                        b.CheckKeywords(True)
                    Next
                Next
            End If

            k.Dispose()
        End If
    End Sub

    Private Sub mnuConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConnection.Click
        If g_ModalCount = 0 Then
            Dim c As New frmConnection
            c.ShowDialog(Me)
            c.Dispose()
        End If
    End Sub

#End Region

End Class
