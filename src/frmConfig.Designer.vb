Partial Class frmConfig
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

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents dlgFont As System.Windows.Forms.FontDialog
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdAddBar As System.Windows.Forms.Button
    Friend WithEvents cmdAddRow As System.Windows.Forms.Button
    Friend WithEvents tvwBars As System.Windows.Forms.TreeView
    Friend WithEvents pnlBar As System.Windows.Forms.Panel
    Friend WithEvents nudSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtBarTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdForeColor As System.Windows.Forms.Button
    Friend WithEvents cmdBackColor As System.Windows.Forms.Button
    Friend WithEvents cmdFont As System.Windows.Forms.Button
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents cmdSource As System.Windows.Forms.Button
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlRow As System.Windows.Forms.Panel
    Friend WithEvents txtRowTitle As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents nudUpdate As System.Windows.Forms.NumericUpDown
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmConfig))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.dlgColor = New System.Windows.Forms.ColorDialog()
        Me.dlgFont = New System.Windows.Forms.FontDialog()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdAddBar = New System.Windows.Forms.Button()
        Me.cmdAddRow = New System.Windows.Forms.Button()
        Me.nudSpeed = New System.Windows.Forms.NumericUpDown()
        Me.txtBarTitle = New System.Windows.Forms.TextBox()
        Me.cmdForeColor = New System.Windows.Forms.Button()
        Me.cmdBackColor = New System.Windows.Forms.Button()
        Me.cmdFont = New System.Windows.Forms.Button()
        Me.cmdSource = New System.Windows.Forms.Button()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.txtRowTitle = New System.Windows.Forms.TextBox()
        Me.tvwBars = New System.Windows.Forms.TreeView()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlBar = New System.Windows.Forms.Panel()
        Me.nudUpdate = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label = New System.Windows.Forms.Label()
        Me.pnlRow = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.nudSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBar.SuspendLayout()
        CType(Me.nudUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRow.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(368, 240)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        Me.ToolTip.SetToolTip(Me.cmdOK, "Close config window")
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDelete.Location = New System.Drawing.Point(392, 8)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(72, 20)
        Me.cmdDelete.TabIndex = 3
        Me.cmdDelete.Text = "Delete"
        Me.ToolTip.SetToolTip(Me.cmdDelete, "Delete selected bar or row")
        '
        'cmdAddBar
        '
        Me.cmdAddBar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddBar.Location = New System.Drawing.Point(312, 8)
        Me.cmdAddBar.Name = "cmdAddBar"
        Me.cmdAddBar.Size = New System.Drawing.Size(72, 20)
        Me.cmdAddBar.TabIndex = 2
        Me.cmdAddBar.Text = "Add bar"
        Me.ToolTip.SetToolTip(Me.cmdAddBar, "Add new bar into selected row")
        '
        'cmdAddRow
        '
        Me.cmdAddRow.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddRow.Location = New System.Drawing.Point(232, 8)
        Me.cmdAddRow.Name = "cmdAddRow"
        Me.cmdAddRow.Size = New System.Drawing.Size(72, 20)
        Me.cmdAddRow.TabIndex = 1
        Me.cmdAddRow.Text = "Add row"
        Me.ToolTip.SetToolTip(Me.cmdAddRow, "Add new row")
        '
        'nudSpeed
        '
        Me.nudSpeed.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nudSpeed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.nudSpeed.Location = New System.Drawing.Point(176, 58)
        Me.nudSpeed.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSpeed.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudSpeed.Name = "nudSpeed"
        Me.nudSpeed.Size = New System.Drawing.Size(48, 15)
        Me.nudSpeed.TabIndex = 2
        Me.nudSpeed.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'txtBarTitle
        '
        Me.txtBarTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBarTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtBarTitle.Location = New System.Drawing.Point(64, 8)
        Me.txtBarTitle.Multiline = True
        Me.txtBarTitle.Name = "txtBarTitle"
        Me.txtBarTitle.Size = New System.Drawing.Size(160, 16)
        Me.txtBarTitle.TabIndex = 0
        Me.txtBarTitle.Text = ""
        Me.txtBarTitle.WordWrap = False
        '
        'cmdForeColor
        '
        Me.cmdForeColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdForeColor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdForeColor.Location = New System.Drawing.Point(8, 80)
        Me.cmdForeColor.Name = "cmdForeColor"
        Me.cmdForeColor.Size = New System.Drawing.Size(216, 20)
        Me.cmdForeColor.TabIndex = 3
        Me.cmdForeColor.Text = "Select Text Color"
        '
        'cmdBackColor
        '
        Me.cmdBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBackColor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdBackColor.Location = New System.Drawing.Point(8, 104)
        Me.cmdBackColor.Name = "cmdBackColor"
        Me.cmdBackColor.Size = New System.Drawing.Size(216, 20)
        Me.cmdBackColor.TabIndex = 4
        Me.cmdBackColor.Text = "Select Back Color"
        '
        'cmdFont
        '
        Me.cmdFont.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdFont.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdFont.Location = New System.Drawing.Point(8, 128)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(216, 20)
        Me.cmdFont.TabIndex = 5
        Me.cmdFont.Text = "Select Font"
        '
        'cmdSource
        '
        Me.cmdSource.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSource.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdSource.Location = New System.Drawing.Point(8, 152)
        Me.cmdSource.Name = "cmdSource"
        Me.cmdSource.Size = New System.Drawing.Size(216, 20)
        Me.cmdSource.TabIndex = 6
        Me.cmdSource.Text = "Select Data Source"
        '
        'nudHeight
        '
        Me.nudHeight.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nudHeight.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.nudHeight.Location = New System.Drawing.Point(96, 40)
        Me.nudHeight.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(48, 15)
        Me.nudHeight.TabIndex = 1
        Me.nudHeight.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'txtRowTitle
        '
        Me.txtRowTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRowTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtRowTitle.Location = New System.Drawing.Point(66, 8)
        Me.txtRowTitle.Multiline = True
        Me.txtRowTitle.Name = "txtRowTitle"
        Me.txtRowTitle.Size = New System.Drawing.Size(158, 16)
        Me.txtRowTitle.TabIndex = 0
        Me.txtRowTitle.Text = ""
        Me.txtRowTitle.WordWrap = False
        '
        'tvwBars
        '
        Me.tvwBars.AllowDrop = True
        Me.tvwBars.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvwBars.ImageList = Me.ImageList
        Me.tvwBars.Location = New System.Drawing.Point(8, 8)
        Me.tvwBars.Name = "tvwBars"
        Me.tvwBars.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Node0", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Node1"), New System.Windows.Forms.TreeNode("Node2")}), New System.Windows.Forms.TreeNode("Node0", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Node1"), New System.Windows.Forms.TreeNode("Node3")})})
        Me.tvwBars.Size = New System.Drawing.Size(216, 212)
        Me.tvwBars.TabIndex = 0
        '
        'ImageList
        '
        Me.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlBar
        '
        Me.pnlBar.Controls.AddRange(New System.Windows.Forms.Control() {Me.nudUpdate, Me.cmdSource, Me.cmdFont, Me.cmdBackColor, Me.cmdForeColor, Me.nudSpeed, Me.txtBarTitle, Me.Label10, Me.Label8, Me.Label7})
        Me.pnlBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.pnlBar.Location = New System.Drawing.Point(232, 40)
        Me.pnlBar.Name = "pnlBar"
        Me.pnlBar.Size = New System.Drawing.Size(232, 180)
        Me.pnlBar.TabIndex = 5
        Me.pnlBar.Visible = False
        '
        'nudUpdate
        '
        Me.nudUpdate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nudUpdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.nudUpdate.Location = New System.Drawing.Point(176, 34)
        Me.nudUpdate.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.nudUpdate.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUpdate.Name = "nudUpdate"
        Me.nudUpdate.Size = New System.Drawing.Size(48, 15)
        Me.nudUpdate.TabIndex = 52
        Me.nudUpdate.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 16)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "Bar title:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 16)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "Scroll interval (ms):"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 16)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "Update interval (min):"
        '
        'Label
        '
        Me.Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label.Location = New System.Drawing.Point(8, 232)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(456, 2)
        Me.Label.TabIndex = 20
        '
        'pnlRow
        '
        Me.pnlRow.Controls.AddRange(New System.Windows.Forms.Control() {Me.nudHeight, Me.txtRowTitle, Me.Label2, Me.Label4})
        Me.pnlRow.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.pnlRow.Location = New System.Drawing.Point(232, 40)
        Me.pnlRow.Name = "pnlRow"
        Me.pnlRow.Size = New System.Drawing.Size(232, 180)
        Me.pnlRow.TabIndex = 4
        Me.pnlRow.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Row title:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Row Height:"
        '
        'ToolTip
        '
        Me.ToolTip.AutomaticDelay = 5
        Me.ToolTip.AutoPopDelay = 50000
        Me.ToolTip.InitialDelay = 5
        Me.ToolTip.ReshowDelay = 1
        Me.ToolTip.ShowAlways = True
        '
        'frmConfig
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(474, 271)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAddBar)
        Me.Controls.Add(Me.cmdAddRow)
        Me.Controls.Add(Me.tvwBars)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.pnlBar)
        Me.Controls.Add(Me.pnlRow)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvneLor :: Config"
        CType(Me.nudSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBar.ResumeLayout(False)
        CType(Me.nudUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRow.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
