Partial Class frmSources
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tcpNews As System.Windows.Forms.TabPage
    Friend WithEvents cmdCollapse As System.Windows.Forms.Button
    Friend WithEvents tvwSources As System.Windows.Forms.TreeView
    Friend WithEvents tcpMail As System.Windows.Forms.TabPage
    Friend WithEvents txtMailTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tcSourceType As System.Windows.Forms.TabControl
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblStat1 As System.Windows.Forms.Label
    Friend WithEvents lblStat2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdAddSymbol As System.Windows.Forms.Button
    Friend WithEvents tcpStocks As System.Windows.Forms.TabPage
    Friend WithEvents cmdDeleteSymbol As System.Windows.Forms.Button
    Friend WithEvents lvwSymbols As System.Windows.Forms.ListView
    Friend WithEvents chSymbol As System.Windows.Forms.ColumnHeader
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chMin As System.Windows.Forms.ColumnHeader
    Friend WithEvents chMax As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdExpand As System.Windows.Forms.Button
    Friend WithEvents cmdEditSymbol As System.Windows.Forms.Button
    Friend WithEvents txtWarning As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents chkWarn As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSources))
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblStat1 = New System.Windows.Forms.Label
        Me.tcpNews = New System.Windows.Forms.TabPage
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.cmdCollapse = New System.Windows.Forms.Button
        Me.cmdExpand = New System.Windows.Forms.Button
        Me.tvwSources = New System.Windows.Forms.TreeView
        Me.tcpMail = New System.Windows.Forms.TabPage
        Me.txtMailTitle = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUsername = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tcSourceType = New System.Windows.Forms.TabControl
        Me.tcpStocks = New System.Windows.Forms.TabPage
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.txtWarning = New System.Windows.Forms.TextBox
        Me.cmdEditSymbol = New System.Windows.Forms.Button
        Me.lvwSymbols = New System.Windows.Forms.ListView
        Me.chSymbol = New System.Windows.Forms.ColumnHeader
        Me.chName = New System.Windows.Forms.ColumnHeader
        Me.chMin = New System.Windows.Forms.ColumnHeader
        Me.chMax = New System.Windows.Forms.ColumnHeader
        Me.cmdAddSymbol = New System.Windows.Forms.Button
        Me.cmdDeleteSymbol = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblStat2 = New System.Windows.Forms.Label
        Me.chkWarn = New System.Windows.Forms.CheckBox
        Me.tcpNews.SuspendLayout()
        Me.tcpMail.SuspendLayout()
        Me.tcSourceType.SuspendLayout()
        Me.tcpStocks.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList
        '
        Me.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(242, 432)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.ToolTip.SetToolTip(Me.cmdOK, "Assign new data source to selected bar")
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancel.Location = New System.Drawing.Point(338, 432)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 24)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip.SetToolTip(Me.cmdCancel, "Close sources window")
        '
        'lblStat1
        '
        Me.lblStat1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStat1.BackColor = System.Drawing.SystemColors.Control
        Me.lblStat1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblStat1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblStat1.Location = New System.Drawing.Point(16, 432)
        Me.lblStat1.Name = "lblStat1"
        Me.lblStat1.Size = New System.Drawing.Size(200, 12)
        Me.lblStat1.TabIndex = 2
        Me.lblStat1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tcpNews
        '
        Me.tcpNews.Controls.Add(Me.cmdAdd)
        Me.tcpNews.Controls.Add(Me.cmdDelete)
        Me.tcpNews.Controls.Add(Me.cmdEdit)
        Me.tcpNews.Controls.Add(Me.cmdCollapse)
        Me.tcpNews.Controls.Add(Me.cmdExpand)
        Me.tcpNews.Controls.Add(Me.tvwSources)
        Me.tcpNews.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tcpNews.ImageIndex = 3
        Me.tcpNews.Location = New System.Drawing.Point(4, 24)
        Me.tcpNews.Name = "tcpNews"
        Me.tcpNews.Size = New System.Drawing.Size(416, 388)
        Me.tcpNews.TabIndex = 0
        Me.tcpNews.Text = "News"
        Me.tcpNews.ToolTipText = "News of various types"
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(8, 360)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(56, 21)
        Me.cmdAdd.TabIndex = 1
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdAdd, "Add custom feed")
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(136, 360)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(64, 21)
        Me.cmdDelete.TabIndex = 3
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdDelete, "Delete custom feed")
        '
        'cmdEdit
        '
        Me.cmdEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEdit.Enabled = False
        Me.cmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEdit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdEdit.Image = CType(resources.GetObject("cmdEdit.Image"), System.Drawing.Image)
        Me.cmdEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEdit.Location = New System.Drawing.Point(72, 360)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(56, 21)
        Me.cmdEdit.TabIndex = 2
        Me.cmdEdit.Text = "Edit"
        Me.cmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdEdit, "Edit custom feed")
        '
        'cmdCollapse
        '
        Me.cmdCollapse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCollapse.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCollapse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdCollapse.Image = CType(resources.GetObject("cmdCollapse.Image"), System.Drawing.Image)
        Me.cmdCollapse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCollapse.Location = New System.Drawing.Point(320, 360)
        Me.cmdCollapse.Name = "cmdCollapse"
        Me.cmdCollapse.Size = New System.Drawing.Size(88, 21)
        Me.cmdCollapse.TabIndex = 5
        Me.cmdCollapse.Text = "Collapse all"
        Me.cmdCollapse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdCollapse, "Collapse all nodes")
        '
        'cmdExpand
        '
        Me.cmdExpand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExpand.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdExpand.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdExpand.Image = CType(resources.GetObject("cmdExpand.Image"), System.Drawing.Image)
        Me.cmdExpand.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExpand.Location = New System.Drawing.Point(224, 360)
        Me.cmdExpand.Name = "cmdExpand"
        Me.cmdExpand.Size = New System.Drawing.Size(88, 21)
        Me.cmdExpand.TabIndex = 4
        Me.cmdExpand.Text = "Expand all"
        Me.cmdExpand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdExpand, "Expand all nodes")
        '
        'tvwSources
        '
        Me.tvwSources.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwSources.BackColor = System.Drawing.Color.White
        Me.tvwSources.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvwSources.ImageList = Me.ImageList
        Me.tvwSources.ItemHeight = 18
        Me.tvwSources.Location = New System.Drawing.Point(9, 8)
        Me.tvwSources.Name = "tvwSources"
        Me.tvwSources.Size = New System.Drawing.Size(398, 344)
        Me.tvwSources.TabIndex = 0
        '
        'tcpMail
        '
        Me.tcpMail.Controls.Add(Me.txtMailTitle)
        Me.tcpMail.Controls.Add(Me.Label8)
        Me.tcpMail.Controls.Add(Me.Label3)
        Me.tcpMail.Controls.Add(Me.txtPassword)
        Me.tcpMail.Controls.Add(Me.txtUsername)
        Me.tcpMail.Controls.Add(Me.Label2)
        Me.tcpMail.Controls.Add(Me.txtServer)
        Me.tcpMail.Controls.Add(Me.Label1)
        Me.tcpMail.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tcpMail.ImageIndex = 4
        Me.tcpMail.Location = New System.Drawing.Point(4, 24)
        Me.tcpMail.Name = "tcpMail"
        Me.tcpMail.Size = New System.Drawing.Size(416, 388)
        Me.tcpMail.TabIndex = 1
        Me.tcpMail.Text = "Mailbox"
        Me.tcpMail.ToolTipText = "Your mailbox"
        '
        'txtMailTitle
        '
        Me.txtMailTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMailTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMailTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtMailTitle.Location = New System.Drawing.Point(16, 40)
        Me.txtMailTitle.Multiline = True
        Me.txtMailTitle.Name = "txtMailTitle"
        Me.txtMailTitle.Size = New System.Drawing.Size(392, 16)
        Me.txtMailTitle.TabIndex = 9
        Me.txtMailTitle.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Title:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(16, 208)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(392, 15)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Text = ""
        '
        'txtUsername
        '
        Me.txtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUsername.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUsername.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtUsername.Location = New System.Drawing.Point(16, 152)
        Me.txtUsername.Multiline = True
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(392, 16)
        Me.txtUsername.TabIndex = 1
        Me.txtUsername.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "User name (login):"
        '
        'txtServer
        '
        Me.txtServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtServer.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtServer.Location = New System.Drawing.Point(16, 96)
        Me.txtServer.Multiline = True
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(392, 16)
        Me.txtServer.TabIndex = 0
        Me.txtServer.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "POP-3 server address:"
        '
        'tcSourceType
        '
        Me.tcSourceType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcSourceType.ItemSize = New System.Drawing.Size(44, 20)
        Me.tcSourceType.Size = New System.Drawing.Size(424, 416)
        Me.tcSourceType.Controls.Add(Me.tcpNews)
        Me.tcSourceType.Controls.Add(Me.tcpMail)
        Me.tcSourceType.Controls.Add(Me.tcpStocks)
        Me.tcSourceType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tcSourceType.ImageList = Me.ImageList
        Me.tcSourceType.Location = New System.Drawing.Point(8, 8)
        Me.tcSourceType.Name = "tcSourceType"
        Me.tcSourceType.SelectedIndex = 0
        Me.tcSourceType.ShowToolTips = True
        Me.tcSourceType.TabIndex = 0
        '
        'tcpStocks
        '
        Me.tcpStocks.Controls.Add(Me.chkWarn)
        Me.tcpStocks.Controls.Add(Me.cmdBrowse)
        Me.tcpStocks.Controls.Add(Me.txtWarning)
        Me.tcpStocks.Controls.Add(Me.cmdEditSymbol)
        Me.tcpStocks.Controls.Add(Me.lvwSymbols)
        Me.tcpStocks.Controls.Add(Me.cmdAddSymbol)
        Me.tcpStocks.Controls.Add(Me.cmdDeleteSymbol)
        Me.tcpStocks.Controls.Add(Me.Label4)
        Me.tcpStocks.ImageIndex = 5
        Me.tcpStocks.Location = New System.Drawing.Point(4, 24)
        Me.tcpStocks.Name = "tcpStocks"
        Me.tcpStocks.Size = New System.Drawing.Size(416, 388)
        Me.tcpStocks.TabIndex = 2
        Me.tcpStocks.Text = "Stocks"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBrowse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdBrowse.Location = New System.Drawing.Point(384, 359)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(24, 16)
        Me.cmdBrowse.TabIndex = 29
        Me.cmdBrowse.Text = "..."
        Me.cmdBrowse.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtWarning
        '
        Me.txtWarning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWarning.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWarning.Enabled = False
        Me.txtWarning.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtWarning.Location = New System.Drawing.Point(24, 360)
        Me.txtWarning.Name = "txtWarning"
        Me.txtWarning.Size = New System.Drawing.Size(352, 14)
        Me.txtWarning.TabIndex = 8
        '
        'cmdEditSymbol
        '
        Me.cmdEditSymbol.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEditSymbol.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEditSymbol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdEditSymbol.Image = CType(resources.GetObject("cmdEditSymbol.Image"), System.Drawing.Image)
        Me.cmdEditSymbol.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEditSymbol.Location = New System.Drawing.Point(136, 304)
        Me.cmdEditSymbol.Name = "cmdEditSymbol"
        Me.cmdEditSymbol.Size = New System.Drawing.Size(128, 21)
        Me.cmdEditSymbol.TabIndex = 6
        Me.cmdEditSymbol.Text = "  Edit"
        '
        'lvwSymbols
        '
        Me.lvwSymbols.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwSymbols.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chSymbol, Me.chName, Me.chMin, Me.chMax})
        Me.lvwSymbols.FullRowSelect = True
        Me.lvwSymbols.GridLines = True
        Me.lvwSymbols.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwSymbols.Location = New System.Drawing.Point(8, 32)
        Me.lvwSymbols.Name = "lvwSymbols"
        Me.lvwSymbols.Size = New System.Drawing.Size(400, 264)
        Me.lvwSymbols.SmallImageList = Me.ImageList
        Me.lvwSymbols.TabIndex = 5
        Me.lvwSymbols.View = System.Windows.Forms.View.Details
        '
        'chSymbol
        '
        Me.chSymbol.Text = "Symbol"
        Me.chSymbol.Width = 80
        '
        'chName
        '
        Me.chName.Text = "Name"
        Me.chName.Width = 137
        '
        'chMin
        '
        Me.chMin.Text = "Min"
        Me.chMin.Width = 80
        '
        'chMax
        '
        Me.chMax.Text = "Max"
        Me.chMax.Width = 80
        '
        'cmdAddSymbol
        '
        Me.cmdAddSymbol.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAddSymbol.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddSymbol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdAddSymbol.Image = CType(resources.GetObject("cmdAddSymbol.Image"), System.Drawing.Image)
        Me.cmdAddSymbol.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddSymbol.Location = New System.Drawing.Point(8, 304)
        Me.cmdAddSymbol.Name = "cmdAddSymbol"
        Me.cmdAddSymbol.Size = New System.Drawing.Size(120, 21)
        Me.cmdAddSymbol.TabIndex = 3
        Me.cmdAddSymbol.Text = "  Add"
        '
        'cmdDeleteSymbol
        '
        Me.cmdDeleteSymbol.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteSymbol.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDeleteSymbol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdDeleteSymbol.Image = CType(resources.GetObject("cmdDeleteSymbol.Image"), System.Drawing.Image)
        Me.cmdDeleteSymbol.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDeleteSymbol.Location = New System.Drawing.Point(272, 304)
        Me.cmdDeleteSymbol.Name = "cmdDeleteSymbol"
        Me.cmdDeleteSymbol.Size = New System.Drawing.Size(136, 21)
        Me.cmdDeleteSymbol.TabIndex = 4
        Me.cmdDeleteSymbol.Text = "  Remove"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Stock symbols:"
        '
        'ToolTip
        '
        Me.ToolTip.AutomaticDelay = 5
        Me.ToolTip.AutoPopDelay = 50000
        Me.ToolTip.InitialDelay = 5
        Me.ToolTip.ReshowDelay = 1
        Me.ToolTip.ShowAlways = True
        '
        'lblStat2
        '
        Me.lblStat2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStat2.BackColor = System.Drawing.SystemColors.Control
        Me.lblStat2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblStat2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblStat2.Location = New System.Drawing.Point(16, 444)
        Me.lblStat2.Name = "lblStat2"
        Me.lblStat2.Size = New System.Drawing.Size(200, 12)
        Me.lblStat2.TabIndex = 3
        Me.lblStat2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkWarn
        '
        Me.chkWarn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkWarn.Location = New System.Drawing.Point(8, 336)
        Me.chkWarn.Name = "chkWarn"
        Me.chkWarn.Size = New System.Drawing.Size(216, 16)
        Me.chkWarn.TabIndex = 30
        Me.chkWarn.Text = "Play sound if price is out of bounds"
        '
        'frmSources
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(442, 463)
        Me.Controls.Add(Me.lblStat1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tcSourceType)
        Me.Controls.Add(Me.lblStat2)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSources"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvneLor :: Config :: Data Sources"
        Me.tcpNews.ResumeLayout(False)
        Me.tcpMail.ResumeLayout(False)
        Me.tcSourceType.ResumeLayout(False)
        Me.tcpStocks.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
