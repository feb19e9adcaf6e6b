' Edits the data source of one bar, picked by row and bar index, as one of three kinds: a headline
' feed chosen from a tree, an authenticated server with credentials, or a list of stock symbols
' with optional limits. On load, the tree is filled from a tab-indented text file of predefined
' feeds and from an XML file of custom feeds kept under a red root node. SetValues must run before
' the form is shown so that m_Row and m_Bar point at the bar. On closing with OK, Apply writes the
' controls back into that bar unless the bar is busy. CheckFields keeps the OK button in step with
' the input on the current tab.
Imports System.IO
Imports System.Xml

Public Class frmSources

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Index pair into g_Rows(...).Bars(...), set by SetValues and read again by Apply and
    ''' frmSources_Closing, so SetValues must be called before the dialog closes.
    ''' </summary>
    Private m_Row As Integer
    Private m_Bar As Integer

    Private Function LoadSources() As Integer
        Dim count As Integer = 0
        Dim linelen As Integer
        Dim snode As TreeNode
        Dim scoll As TreeNodeCollection
        Dim level As Integer
        Dim indent As Integer
        Dim FileSRC As StreamReader
        Dim line As String
        Dim title, url As String

        ' The custom root is added first so it is always Nodes(0), which LoadCustom, cmdAdd,
        ' cmdDelete, cmdEdit and tvwSources_AfterSelect rely on.
        With tvwSources.Nodes
            .Clear()
            With .Add("Custom feeds")
                .ForeColor = Color.Red
                .ImageIndex = 2
                .SelectedImageIndex = 2
            End With
        End With

        title = Path.Combine(Application.StartupPath, "src.dat")
        If Not File.Exists(title) Then Exit Function

        FileSRC = New StreamReader(title)

        line = FileSRC.ReadLine()
        scoll = tvwSources.Nodes
        level = 0

        Do While Not line Is Nothing
            If line.Trim.Length > 0 Then
                indent = InStr(1, line, "http://", CompareMethod.Text)
                If indent > 2 Then
                    title = line.Substring(0, indent - 1).Trim(New Char() {" "c})
                    url = line.Substring(indent - 1).Trim(New Char() {" "c})
                Else
                    title = line.Trim(New Char() {" "c})
                    url = Nothing
                End If
                ' Spaces are trimmed first, then tabs, so the length difference is the count of
                ' tabs stripped from either end. Example: "<tab><tab>News" has length 6, trims to
                ' 4, so indent is 2.
                linelen = title.Length
                title = title.Trim(New Char() {ControlChars.Tab})
                indent = linelen - title.Length
                ' Only the direction of the depth change matters. A deeper line always nests
                ' exactly one level under the previous node, which is turned into a folder (image
                ' 0), even if the depth jumps by two.
                If indent > level Then
                    If Not IsNothing(snode) Then
                        scoll = snode.Nodes
                        With snode
                            .ImageIndex = 0
                            .SelectedImageIndex = 0
                        End With
                    End If
                ElseIf indent < level Then
                    ' For a shallower line, climb from the previous node back to the collection
                    ' that holds the new depth.
                    scoll = GetUpperNode(snode, level - indent)
                End If
                level = indent
                snode = scoll.Add(title)
                snode.Tag = url
                ' Lines without a URL are category labels drawn in dark gray. Lines with a URL are
                ' bold and counted.
                If IsNothing(url) Then
                    snode.ForeColor = Color.FromArgb(&HFF404040)
                Else
                    snode.NodeFont = New Font(tvwSources.Font, FontStyle.Bold)
                    count += 1
                End If
                ' Every node starts with the leaf image, and it becomes a folder only if a deeper
                ' line follows it.
                snode.ImageIndex = 1
                snode.SelectedImageIndex = 1
            End If
            line = FileSRC.ReadLine()
        Loop

        FileSRC.Close()
        Return count
    End Function

    ''' <summary>
    ''' Reads repository.xml, expecting a &lt;data&gt; root with a &lt;feeds&gt; child whose
    ''' children each hold title and url elements. Each child becomes a node under the custom root.
    ''' Returns 0 when the file or either element is absent. The null XmlResolver keeps the loader
    ''' from fetching external resources such as DTDs.
    ''' </summary>
    Private Function LoadCustom() As Integer
        Dim XmlW As New XmlDocument
        Dim XmlD, XmlS As XmlElement
        Dim count As Integer = 0
        Dim fname As String = Path.Combine(Application.StartupPath, "repository.xml")
        Dim snode As TreeNode

        If File.Exists(fname) Then
            XmlW.XmlResolver = Nothing
            XmlW.Load(fname)

            XmlS = XmlW.Item("data")
            If IsNothing(XmlS) Then Exit Function
            XmlS = XmlS("feeds")
            If IsNothing(XmlS) Then Exit Function

            For Each XmlD In XmlS.ChildNodes
                snode = tvwSources.Nodes.Item(0).Nodes.Add(ItemToStr(XmlD("title")))
                snode.Tag = ItemToStr(XmlD("url"))
                ' The count includes only entries whose converted url is not Nothing, so the
                ' result depends on what ItemToStr returns for a missing element.
                If Not IsNothing(snode.Tag) Then count += 1
                snode.ImageIndex = 1
                snode.SelectedImageIndex = 1
                snode = Nothing
            Next
        End If
        Return count
    End Function

    ''' <summary>
    ''' Walks Parent links up to the top-level node. Apply uses that node's text as the prefix of
    ''' the bar title.
    ''' </summary>
    Private Function GetTopParent(ByVal Node As TreeNode) As TreeNode
        Do Until IsNothing(Node.Parent)
            Node = Node.Parent
        Loop
        Return Node
    End Function

    ''' <summary>
    ''' Climbs steps + 1 parents and returns that node's children. The extra step reaches the
    ''' previous node's own level. Example: previous node at depth 3 and new line at depth 1 gives
    ''' steps = 2, so three climbs reach the depth-0 node, whose Nodes collection is depth 1.
    ''' Climbing past the top returns the root collection.
    ''' </summary>
    Private Function GetUpperNode(ByVal node As TreeNode, ByVal steps As Integer) As TreeNodeCollection
        Dim i As Integer
        For i = 1 To steps + 1
            node = node.Parent
            If IsNothing(node) Then Return tvwSources.Nodes
        Next
        Return node.Nodes
    End Function

    ''' <summary>
    ''' The tab is selected by using the bar type as an index, so the tab order must match the
    ''' CBar.TYPE_ values. Only the controls of that type's tab are filled.
    ''' </summary>
    Public Sub SetValues(ByVal row As Integer, ByVal bar As Integer)
        Dim abar As CBar
        Dim item As CStock
        Dim subs As ListViewItem.ListViewSubItemCollection

        m_Row = row
        m_Bar = bar
        abar = g_Rows(m_Row).Bars(m_Bar)

        tcSourceType.SelectedTab = tcSourceType.TabPages(abar.Type)
        Select Case abar.Type
            Case CBar.TYPE_HEADLINES
                ' The URL is lowercased here, and FindURL lowercases each tag before comparing.
                FindURL(abar.URL.ToLower)
            Case CBar.TYPE_AUTHENTICATED
                txtMailTitle.Text = abar.Title
                txtServer.Text = abar.URL
                txtUsername.Text = abar.UserName
                txtPassword.Text = abar.Password
            Case CBar.TYPE_QUOTES
                lvwSymbols.Items.Clear()
                For Each item In abar.Stocks
                    ' Each row holds symbol (image 6), name, min and max. Limits of zero or below
                    ' are shown as blank cells, which Apply later leaves unset.
                    subs = lvwSymbols.Items.Add(item.Symbol, 6).SubItems
                    subs.Add(item.Name)
                    If item.Min > 0 Then
                        subs.Add(item.Min.ToString)
                    Else
                        subs.Add(vbNullString)
                    End If
                    If item.Max > 0 Then
                        subs.Add(item.Max.ToString)
                    Else
                        subs.Add(vbNullString)
                    End If
                    subs = Nothing
                Next
        End Select

        ' Sets the OK button for the values just loaded.
        CheckFields(abar.Type)
        abar = Nothing
    End Sub

    ''' <summary>
    ''' Looks through the nodes of tvwSources.Nodes and selects the first one whose tag equals URL,
    ''' ignoring case, and scrolls it into view. Returns True on a match. Returns False, the
    ''' default, for a blank URL or no match.
    ''' </summary>
    Private Function FindURL(ByVal URL As String) As Boolean
        Dim item As TreeNode

        If URL.Trim.Length = 0 Then Exit Function

        For Each item In tvwSources.Nodes
            If Not IsNothing(item.Tag) AndAlso item.Tag.ToString.ToLower.Equals(URL) Then
                tvwSources.SelectedNode = item
                item.EnsureVisible()
                Return True
            End If
        Next
    End Function

    Private Sub Apply()
        Dim abar As CBar
        Dim snode As TreeNode
        Dim litem As ListViewItem
        Dim stock As CStock

        abar = g_Rows(m_Row).Bars(m_Bar)

        ' The bar type is simply the selected tab index, the reverse of the mapping used in
        ' SetValues.
        abar.Type = tcSourceType.SelectedIndex
        Select Case abar.Type
            Case CBar.TYPE_HEADLINES
                If Not IsNothing(tvwSources.SelectedNode) Then
                    snode = tvwSources.SelectedNode
                    ' Only a node carrying a URL changes the bar. Example: node "World" under top
                    ' node "BBC" gives the title "BBC: World", while a top-level node uses its own
                    ' text. Credentials are cleared because headline feeds do not use them.
                    If Not IsNothing(snode.Tag) Then
                        abar.URL = snode.Tag.ToString
                        abar.UserName = Nothing
                        abar.Password = Nothing
                        If IsNothing(snode.Parent) Then
                            abar.Title = snode.Text
                        Else
                            abar.Title = GetTopParent(snode).Text & ": " & snode.Text
                        End If
                    End If
                End If
            Case CBar.TYPE_AUTHENTICATED
                abar.URL = txtServer.Text
                abar.UserName = txtUsername.Text
                abar.Password = txtPassword.Text
                abar.Title = txtMailTitle.Text
            ' The stock list is rebuilt from scratch in row order. Column 1 must exist, as every
            ' row added by this form has it.
            Case CBar.TYPE_QUOTES
                abar.Title = "Stocks"
                abar.Stocks.Clear()
                For Each litem In lvwSymbols.Items
                    stock = abar.Stocks.Add(litem.Text, litem.SubItems(1).Text)
                    ' Val reads the leading number and gives 0 for non-numeric text. A blank cell
                    ' leaves whatever Stocks.Add set, and if reading the cell throws, the limit is
                    ' set to 0.
                    Try
                        If litem.SubItems(2).Text.Length > 0 Then stock.Min = Val(litem.SubItems(2).Text)
                    Catch
                        stock.Min = 0
                    End Try
                    Try
                        If litem.SubItems(3).Text.Length > 0 Then stock.Max = Val(litem.SubItems(3).Text)
                    Catch
                        stock.Max = 0
                    End Try
                    stock = Nothing
                Next
        End Select

        FindAdTarget()

        abar.PauseScroll = False
        abar.SuspendUpdate = False
        abar.UpdateSource()
        abar = Nothing
    End Sub

    ''' <summary>
    ''' The labels show the counts returned by each loader. Warning settings are copied from globals
    ''' here, and their change handlers write straight back, so edits to them persist even if the
    ''' dialog is cancelled.
    ''' </summary>
    Private Sub frmSources_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblStat1.Text = LoadSources.ToString & " predefined feed(s)"
        lblStat2.Text = LoadCustom.ToString & " custom feed(s)"
        txtWarning.Text = g_WarningFile
        chkWarn.Checked = g_Warn
    End Sub

    ''' <summary>
    ''' The gray top/left and light bottom/right lines give the tree a sunken border. The other tab
    ''' pages draw plain gray boxes around their inputs.
    ''' </summary>
    Private Sub tcpNews_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tcpNews.Paint
        Dim rect As Rectangle = BoundsToRect(tvwSources.Bounds)

        e.Graphics.DrawLines(Pens.WhiteSmoke, New Point() {New Point(rect.Left, rect.Bottom), New Point(rect.Right, rect.Bottom), New Point(rect.Right, rect.Top)})
        e.Graphics.DrawLines(Pens.Gray, New Point() {New Point(rect.Left, rect.Bottom), New Point(rect.Left, rect.Top), New Point(rect.Right, rect.Top)})
    End Sub

    Private Sub tcpMail_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tcpMail.Paint
        e.Graphics.DrawRectangles(Pens.Gray, New Rectangle() {BoundsToRect(txtMailTitle.Bounds), BoundsToRect(txtServer.Bounds), BoundsToRect(txtUsername.Bounds), BoundsToRect(txtPassword.Bounds)})
    End Sub

    Private Sub tcpStocks_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tcpStocks.Paint
        e.Graphics.DrawRectangles(Pens.Gray, New Rectangle() {BoundsToRect(lvwSymbols.Bounds), BoundsToRect(txtWarning.Bounds)})
    End Sub

    ''' <summary>
    ''' Strips CR/LF from both ends, for example from pasted text. Reassigning Text raises this
    ''' handler once more, and that second pass finds nothing left to strip.
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMailTitle.TextChanged, txtUsername.TextChanged, txtServer.TextChanged
        With CType(sender, TextBox)
            If Not IsNothing(.Text) Then .Text = .Text.Trim(New Char() {ControlChars.Cr, ControlChars.Lf})
        End With
        CheckFields(tcSourceType.SelectedIndex)
    End Sub

    ''' <summary>
    ''' The password is not trimmed, only rechecked.
    ''' </summary>
    Private Sub txtPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        CheckFields(tcSourceType.SelectedIndex)
    End Sub

    Private Sub tvwSources_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwSources.AfterSelect
        ' Edit and Delete apply only to direct children of the custom root, the only nodes backed
        ' by the repository file.
        cmdDelete.Enabled = (e.Node.Parent Is tvwSources.Nodes(0))
        cmdEdit.Enabled = cmdDelete.Enabled
        CheckFields(tcSourceType.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Decides by the selected tab. Headlines need a selected node with a non-blank URL tag.
    ''' Authenticated needs server, username and password to be non-blank, while the title may be
    ''' empty. Quotes need at least one row.
    ''' </summary>
    Private Sub CheckFields(ByVal Type As Integer)
        Select Case tcSourceType.SelectedIndex
            Case CBar.TYPE_HEADLINES
                If IsNothing(tvwSources.SelectedNode) Then
                    cmdOK.Enabled = False
                ElseIf IsNothing(tvwSources.SelectedNode.Tag) Then
                    cmdOK.Enabled = False
                Else
                    cmdOK.Enabled = (tvwSources.SelectedNode.Tag.ToString.Trim.Length > 0)
                End If
            Case CBar.TYPE_AUTHENTICATED
                cmdOK.Enabled = Not (txtServer.Text.Trim.Length = 0 Or txtUsername.Text.Trim.Length = 0 Or txtPassword.Text.Trim.Length = 0)
            Case CBar.TYPE_QUOTES
                cmdOK.Enabled = (lvwSymbols.Items.Count > 0)
        End Select
    End Sub

    Private Sub tcSourceType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcSourceType.SelectedIndexChanged
        CheckFields(tcSourceType.SelectedIndex)
    End Sub

    Private Sub frmSources_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Apply runs only on OK and only when the bar is idle. If it is busy, Yes cancels the
        ' close so the user can press OK again later, and No lets the form close without applying.
        If DialogResult = DialogResult.OK Then
            If g_Rows(m_Row).Bars(m_Bar).Idle Then
                Apply()
            Else
                If MsgBox("This bar is being updated now." & vbCrLf & _
                    "Press ""Yes"" to wait, ""No"" to discard data source changes.", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then e.Cancel = True
            End If
        End If
    End Sub

    Private Sub cmdExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExpand.Click
        tvwSources.ExpandAll()
    End Sub

    Private Sub cmdCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCollapse.Click
        tvwSources.CollapseAll()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim frm As New frmFeed
        With frm
            .txtRssTitle.Text = "Enter your title here"
            .txtRssUrl.Text = "Enter URL to RSS feed here"
            If .ShowDialog(Me) = DialogResult.OK Then
                ' The repository file is updated before the tree. The label is then recomputed
                ' from the number of nodes under the custom root.
                RepositoryAppend(1, .txtRssTitle.Text, .txtRssUrl.Text)
                With tvwSources.Nodes.Item(0).Nodes.Add(.txtRssTitle.Text)
                    ' The tag holds the URL text as typed, and nothing checks it here.
                    .Tag = frm.txtRssUrl.Text
                    .ImageIndex = 1
                    .SelectedImageIndex = 1
                End With
                lblStat2.Text = tvwSources.Nodes.Item(0).Nodes.Count.ToString & " custom feed(s)"
            End If
        End With
        frm.Dispose()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If Not IsNothing(tvwSources.SelectedNode) Then
            If tvwSources.SelectedNode.Parent Is tvwSources.Nodes(0) Then
                ' The entry is identified by the node's position among its siblings, so tree order
                ' must match file order, as LoadCustom builds it. The node is removed only if
                ' RepositoryTruncate reports success.
                If RepositoryTruncate(1, GetSiblingPosition(tvwSources.SelectedNode)) Then
                    tvwSources.SelectedNode.Remove()
                    lblStat2.Text = tvwSources.Nodes.Item(0).Nodes.Count.ToString & " custom feed(s)"
                End If
            End If
        End If
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        If Not IsNothing(tvwSources.SelectedNode) Then
            If tvwSources.SelectedNode.Parent Is tvwSources.Nodes(0) Then
                Dim frm As New frmFeed
                With frm
                    .txtRssTitle.Text = tvwSources.SelectedNode.Text
                    .txtRssUrl.Text = tvwSources.SelectedNode.Tag.ToString
                    If .ShowDialog(Me) = DialogResult.OK Then
                        ' Uses the same position-based lookup as delete. The tree changes only if
                        ' RepositoryEdit succeeds.
                        If RepositoryEdit(1, GetSiblingPosition(tvwSources.SelectedNode), .txtRssTitle.Text, .txtRssUrl.Text) Then
                            tvwSources.SelectedNode.Text = .txtRssTitle.Text
                            tvwSources.SelectedNode.Tag = .txtRssUrl.Text
                        End If
                    End If
                End With
                frm.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank symbol adds nothing. Min is clamped to at least 0, and max to at least min + 0.01.
    ''' Example: min "5" and max "3" give 5 and 5.01. With min blank, min stays 0, so max is at
    ''' least 0.01. Val("abc") gives 0.
    ''' </summary>
    Private Sub cmdAddSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSymbol.Click
        With New frmSymbol
            Dim subs As ListViewItem.ListViewSubItemCollection
            Dim min As Double = 0
            Dim max As Double

            If .ShowDialog(Me) = DialogResult.OK Then
                If .cmbSymbol.Text.Trim.Length > 0 Then
                    subs = lvwSymbols.Items.Add(.cmbSymbol.Text.Trim, 6).SubItems
                    subs.Add(.txtSymbolName.Text.Trim)
                    If .txtMin.Text.Trim.Length > 0 Then
                        min = Math.Max(Val(.txtMin.Text), 0)
                        subs.Add(min.ToString)
                    Else
                        subs.Add(vbNullString)
                    End If
                    If .txtMax.Text.Trim.Length > 0 Then
                        max = Math.Max(Val(.txtMax.Text), min + 0.01)
                        subs.Add(max.ToString)
                    Else
                        subs.Add(vbNullString)
                    End If
                    subs = Nothing
                End If
            End If

            .Dispose()
        End With

        ' Rechecks the OK button even when the dialog was cancelled.
        CheckFields(tcSourceType.SelectedIndex)
    End Sub

    Private Sub cmdDeleteSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteSymbol.Click
        If lvwSymbols.SelectedItems.Count > 0 Then
            ' Only the first selected row is removed.
            lvwSymbols.SelectedItems.Item(0).Remove()
            CheckFields(tcSourceType.SelectedIndex)
        End If
    End Sub

    Private Sub txtWarning_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWarning.TextChanged
        ' The global is updated on every change, including the one made by cmdBrowse.
        g_WarningFile = txtWarning.Text
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        ' Limits the picker to one existing .wav file. Assigning the chosen name to txtWarning
        ' stores it through txtWarning_TextChanged.
        With New OpenFileDialog
            .AddExtension = True
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "wav"
            .Filter = "PCM Wave Audio files (*.wav)|*.wav"
            .FilterIndex = 0
            .Multiselect = False
            If .ShowDialog(Me) = DialogResult.OK Then
                txtWarning.Text = .FileName
            End If
            .Dispose()
        End With
    End Sub

    Private Sub chkWarn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWarn.CheckedChanged
        ' Unchecking also disables the sound path box, while the stored path is kept.
        g_Warn = chkWarn.Checked
        txtWarning.Enabled = chkWarn.Checked
    End Sub

    ''' <summary>
    ''' Pre-fills the symbol dialog from the selected row, which must have the four columns built by
    ''' SetValues or cmdAddSymbol. It applies the same clamping as adding: a blank min resets the
    ''' local min to 0 before max is checked.
    ''' </summary>
    Private Sub cmdEditSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditSymbol.Click
        Dim frm As frmSymbol
        Dim subs As ListViewItem.ListViewSubItemCollection
        Dim min As Double = 0
        Dim max As Double

        If lvwSymbols.SelectedItems.Count > 0 Then
            frm = New frmSymbol
            With lvwSymbols.SelectedItems.Item(0)
                frm.cmbSymbol.Text = .Text
                subs = .SubItems
                frm.txtSymbolName.Text = subs(1).Text
                frm.txtMin.Text = subs(2).Text
                frm.txtMax.Text = subs(3).Text
                subs = Nothing
            End With
            If frm.ShowDialog(Me) = DialogResult.OK Then
                If frm.cmbSymbol.Text.Trim.Length > 0 Then
                    With lvwSymbols.SelectedItems.Item(0)
                        .Text = frm.cmbSymbol.Text
                        subs = .SubItems
                        subs.Item(1).Text = frm.txtSymbolName.Text.Trim
                        If frm.txtMin.Text.Trim.Length > 0 Then
                            min = Math.Max(Val(frm.txtMin.Text), 0)
                            subs.Item(2).Text = min.ToString
                        Else
                            subs.Item(2).Text = Nothing
                        End If
                        If frm.txtMax.Text.Trim.Length > 0 Then
                            max = Math.Max(Val(frm.txtMax.Text), min + 0.01)
                            subs.Item(3).Text = max.ToString
                        Else
                            subs.Item(3).Text = Nothing
                        End If
                        subs = Nothing
                    End With
                End If
            End If
            frm.Dispose()
            frm = Nothing
        End If
    End Sub
End Class
