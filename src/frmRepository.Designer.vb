Partial Public Class frmRepository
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
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents lvwNews As System.Windows.Forms.ListView
    Friend WithEvents chTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteAll As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList As System.Windows.Forms.ImageList


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRepository))
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label = New System.Windows.Forms.Label
        Me.lvwNews = New System.Windows.Forms.ListView
        Me.chTitle = New System.Windows.Forms.ColumnHeader
        Me.chDate = New System.Windows.Forms.ColumnHeader
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdDeleteAll = New System.Windows.Forms.Button
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'cmdOpen
        '
        Me.cmdOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOpen.Enabled = False
        Me.cmdOpen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOpen.Image = CType(resources.GetObject("cmdOpen.Image"), System.Drawing.Image)
        Me.cmdOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOpen.Location = New System.Drawing.Point(8, 336)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(152, 21)
        Me.cmdOpen.TabIndex = 1
        Me.cmdOpen.Text = "     Open in browser"
        Me.ToolTip.SetToolTip(Me.cmdOpen, "Open headline's URL in your browser.")
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(384, 376)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.ToolTip.SetToolTip(Me.cmdOK, "Close repository window")
        '
        'Label
        '
        Me.Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label.Location = New System.Drawing.Point(8, 368)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(472, 2)
        Me.Label.TabIndex = 21
        '
        'lvwNews
        '
        Me.lvwNews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwNews.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwNews.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chTitle, Me.chDate})
        Me.lvwNews.FullRowSelect = True
        Me.lvwNews.GridLines = True
        Me.lvwNews.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwNews.HideSelection = False
        Me.lvwNews.LabelWrap = False
        Me.lvwNews.Location = New System.Drawing.Point(8, 8)
        Me.lvwNews.MultiSelect = False
        Me.lvwNews.Name = "lvwNews"
        Me.lvwNews.Size = New System.Drawing.Size(472, 320)
        Me.lvwNews.SmallImageList = Me.ImageList
        Me.lvwNews.TabIndex = 0
        Me.lvwNews.View = System.Windows.Forms.View.Details
        '
        'chTitle
        '
        Me.chTitle.Text = "Headline"
        Me.chTitle.Width = 317
        '
        'chDate
        '
        Me.chDate.Text = "Creation date"
        Me.chDate.Width = 131
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(168, 336)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(184, 21)
        Me.cmdDelete.TabIndex = 2
        Me.cmdDelete.Text = "     Delete from Repository"
        Me.ToolTip.SetToolTip(Me.cmdDelete, "Delete selected headline from repository")
        '
        'cmdDeleteAll
        '
        Me.cmdDeleteAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDeleteAll.Image = CType(resources.GetObject("cmdDeleteAll.Image"), System.Drawing.Image)
        Me.cmdDeleteAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDeleteAll.Location = New System.Drawing.Point(360, 336)
        Me.cmdDeleteAll.Name = "cmdDeleteAll"
        Me.cmdDeleteAll.Size = New System.Drawing.Size(120, 21)
        Me.cmdDeleteAll.TabIndex = 3
        Me.cmdDeleteAll.Text = "   Delete All"
        Me.ToolTip.SetToolTip(Me.cmdDeleteAll, "Delete all headlines from repository")
        '
        'ToolTip
        '
        Me.ToolTip.AutomaticDelay = 5
        Me.ToolTip.AutoPopDelay = 50000
        Me.ToolTip.InitialDelay = 5
        Me.ToolTip.ReshowDelay = 1
        Me.ToolTip.ShowAlways = True
        '
        'ImageList
        '
        Me.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmRepository
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(490, 407)
        Me.Controls.Add(Me.cmdDeleteAll)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.lvwNews)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdOpen)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRepository"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvneLor :: Repository"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
