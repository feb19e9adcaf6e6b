<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeywords
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents clbKeywords As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents txtSound As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents chkNotify As System.Windows.Forms.CheckBox
    Friend WithEvents cmdColor As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmKeywords))
        Me.Label = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.clbKeywords = New System.Windows.Forms.CheckedListBox
        Me.chkNotify = New System.Windows.Forms.CheckBox
        Me.txtSound = New System.Windows.Forms.TextBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.cmdColor = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label
        '
        Me.Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label.Location = New System.Drawing.Point(8, 304)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(352, 2)
        Me.Label.TabIndex = 23
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(272, 312)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 22
        Me.cmdOK.Text = "OK"
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(240, 8)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(120, 21)
        Me.cmdAdd.TabIndex = 24
        Me.cmdAdd.Text = "      Add keyword"
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(240, 40)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(120, 21)
        Me.cmdDelete.TabIndex = 25
        Me.cmdDelete.Text = "Remove keyword"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'clbKeywords
        '
        Me.clbKeywords.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.clbKeywords.Location = New System.Drawing.Point(8, 8)
        Me.clbKeywords.Name = "clbKeywords"
        Me.clbKeywords.Size = New System.Drawing.Size(224, 240)
        Me.clbKeywords.TabIndex = 0
        '
        'chkNotify
        '
        Me.chkNotify.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkNotify.Location = New System.Drawing.Point(8, 256)
        Me.chkNotify.Name = "chkNotify"
        Me.chkNotify.Size = New System.Drawing.Size(248, 16)
        Me.chkNotify.TabIndex = 26
        Me.chkNotify.Text = "Play sound when keyword found in headline"
        '
        'txtSound
        '
        Me.txtSound.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSound.Enabled = False
        Me.txtSound.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtSound.Location = New System.Drawing.Point(24, 276)
        Me.txtSound.Name = "txtSound"
        Me.txtSound.Size = New System.Drawing.Size(308, 14)
        Me.txtSound.TabIndex = 27
        Me.txtSound.Text = ""
        '
        'cmdBrowse
        '
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBrowse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdBrowse.Location = New System.Drawing.Point(336, 275)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(24, 16)
        Me.cmdBrowse.TabIndex = 28
        Me.cmdBrowse.Text = "..."
        Me.cmdBrowse.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cmdColor
        '
        Me.cmdColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdColor.Location = New System.Drawing.Point(240, 80)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(120, 24)
        Me.cmdColor.TabIndex = 29
        Me.cmdColor.Text = "Select highlight color"
        '
        'frmKeywords
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(370, 344)
        Me.Controls.Add(Me.cmdColor)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.txtSound)
        Me.Controls.Add(Me.chkNotify)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.clbKeywords)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKeywords"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvneLor :: Keywords"
        Me.ResumeLayout(False)

    End Sub
End Class
