Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents pnlRows As System.Windows.Forms.Panel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents mnuMinMax As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTray As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPanel As System.Windows.Forms.ContextMenu
    Friend WithEvents tlbSearch As System.Windows.Forms.ToolBar
    Friend WithEvents imlIcons As System.Windows.Forms.ImageList
    Friend WithEvents tbbSearch As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents mnuSearch As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuRepository As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSearchBar As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlignTop As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlignBottom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpPage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopup1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKeywords As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopup2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopup3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuConnection As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuTray = New System.Windows.Forms.ContextMenu()
        Me.mnuPopup1 = New System.Windows.Forms.MenuItem()
        Me.mnuProperties = New System.Windows.Forms.MenuItem()
        Me.mnuRepository = New System.Windows.Forms.MenuItem()
        Me.mnuKeywords = New System.Windows.Forms.MenuItem()
        Me.mnuPopup2 = New System.Windows.Forms.MenuItem()
        Me.mnuAlignTop = New System.Windows.Forms.MenuItem()
        Me.mnuAlignBottom = New System.Windows.Forms.MenuItem()
        Me.mnuSep3 = New System.Windows.Forms.MenuItem()
        Me.mnuSearchBar = New System.Windows.Forms.MenuItem()
        Me.mnuPopup3 = New System.Windows.Forms.MenuItem()
        Me.mnuHelpPage = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.mnuSep1 = New System.Windows.Forms.MenuItem()
        Me.mnuMinMax = New System.Windows.Forms.MenuItem()
        Me.mnuSep2 = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.pnlRows = New System.Windows.Forms.Panel()
        Me.mnuPanel = New System.Windows.Forms.ContextMenu()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbSearch = New System.Windows.Forms.ComboBox()
        Me.tlbSearch = New System.Windows.Forms.ToolBar()
        Me.tbbSearch = New System.Windows.Forms.ToolBarButton()
        Me.mnuSearch = New System.Windows.Forms.ContextMenu()
        Me.imlIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuSep5 = New System.Windows.Forms.MenuItem()
        Me.mnuConnection = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'TrayIcon
        '
        Me.TrayIcon.ContextMenu = Me.mnuTray
        Me.TrayIcon.Icon = CType(resources.GetObject("TrayIcon.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Visible = True
        '
        'mnuTray
        '
        Me.mnuTray.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPopup1, Me.mnuPopup2, Me.mnuPopup3, Me.mnuSep1, Me.mnuMinMax, Me.mnuSep2, Me.mnuExit})
        '
        'mnuPopup1
        '
        Me.mnuPopup1.Index = 0
        Me.mnuPopup1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProperties, Me.mnuRepository, Me.mnuKeywords, Me.mnuSep5, Me.mnuConnection})
        Me.mnuPopup1.Text = "Configure"
        '
        'mnuProperties
        '
        Me.mnuProperties.Index = 0
        Me.mnuProperties.Text = "Rows and bars..."
        '
        'mnuRepository
        '
        Me.mnuRepository.Index = 1
        Me.mnuRepository.Text = "Repository..."
        '
        'mnuKeywords
        '
        Me.mnuKeywords.Index = 2
        Me.mnuKeywords.Text = "Keywords..."
        '
        'mnuPopup2
        '
        Me.mnuPopup2.Index = 1
        Me.mnuPopup2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAlignTop, Me.mnuAlignBottom, Me.mnuSep3, Me.mnuSearchBar})
        Me.mnuPopup2.Text = "View"
        '
        'mnuAlignTop
        '
        Me.mnuAlignTop.Index = 0
        Me.mnuAlignTop.Text = "Align Top"
        '
        'mnuAlignBottom
        '
        Me.mnuAlignBottom.Index = 1
        Me.mnuAlignBottom.Text = "Align Bottom"
        '
        'mnuSep3
        '
        Me.mnuSep3.Index = 2
        Me.mnuSep3.Text = "-"
        '
        'mnuSearchBar
        '
        Me.mnuSearchBar.Index = 3
        Me.mnuSearchBar.Text = "Show search bar"
        '
        'mnuPopup3
        '
        Me.mnuPopup3.Index = 2
        Me.mnuPopup3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpPage, Me.mnuAbout})
        Me.mnuPopup3.Text = "Help"
        '
        'mnuHelpPage
        '
        Me.mnuHelpPage.Index = 0
        Me.mnuHelpPage.Text = "Help page"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 1
        Me.mnuAbout.Text = "About..."
        '
        'mnuSep1
        '
        Me.mnuSep1.Index = 3
        Me.mnuSep1.Text = "-"
        '
        'mnuMinMax
        '
        Me.mnuMinMax.Index = 4
        Me.mnuMinMax.Text = "Hide"
        '
        'mnuSep2
        '
        Me.mnuSep2.Index = 5
        Me.mnuSep2.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Text = "Exit"
        '
        'pnlRows
        '
        Me.pnlRows.BackColor = System.Drawing.SystemColors.Window
        Me.pnlRows.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRows.Location = New System.Drawing.Point(0, 24)
        Me.pnlRows.Name = "pnlRows"
        Me.pnlRows.Size = New System.Drawing.Size(384, 56)
        Me.pnlRows.TabIndex = 2
        '
        'ToolTip
        '
        Me.ToolTip.AutomaticDelay = 5
        Me.ToolTip.AutoPopDelay = 50000
        Me.ToolTip.InitialDelay = 5
        Me.ToolTip.ReshowDelay = 1
        Me.ToolTip.ShowAlways = True
        '
        'cmbSearch
        '
        Me.cmbSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSearch.Location = New System.Drawing.Point(0, 1)
        Me.cmbSearch.Name = "cmbSearch"
        Me.cmbSearch.Size = New System.Drawing.Size(264, 21)
        Me.cmbSearch.TabIndex = 4
        Me.cmbSearch.Visible = False
        '
        'tlbSearch
        '
        Me.tlbSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlbSearch.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tlbSearch.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbSearch})
        Me.tlbSearch.ButtonSize = New System.Drawing.Size(10, 10)
        Me.tlbSearch.Divider = False
        Me.tlbSearch.Dock = System.Windows.Forms.DockStyle.None
        Me.tlbSearch.DropDownArrows = True
        Me.tlbSearch.ImageList = Me.imlIcons
        Me.tlbSearch.Location = New System.Drawing.Point(268, 0)
        Me.tlbSearch.Name = "tlbSearch"
        Me.tlbSearch.ShowToolTips = True
        Me.tlbSearch.Size = New System.Drawing.Size(117, 26)
        Me.tlbSearch.TabIndex = 5
        Me.tlbSearch.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        Me.tlbSearch.Visible = False
        '
        'tbbSearch
        '
        Me.tbbSearch.DropDownMenu = Me.mnuSearch
        Me.tbbSearch.ImageIndex = 0
        Me.tbbSearch.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbSearch.Text = "Search the web"
        '
        'imlIcons
        '
        Me.imlIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlIcons.ImageStream = CType(resources.GetObject("imlIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'mnuSep5
        '
        Me.mnuSep5.Index = 3
        Me.mnuSep5.Text = "-"
        '
        'mnuConnection
        '
        Me.mnuConnection.Index = 4
        Me.mnuConnection.Text = "Connection..."
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(384, 88)
        Me.Controls.Add(Me.pnlRows)
        Me.Controls.Add(Me.tlbSearch)
        Me.Controls.Add(Me.cmbSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "EvneLor"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
