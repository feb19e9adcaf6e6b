' Edits the global row and bar collection g_Rows through a tree view in which each top-level node
' is a row and each child node is one of its bars. Selecting a node stores the node's sibling
' positions in m_Row and m_Bar, which are then used directly as collection indices. This means the
' tree order must always match the collection order. The panels, buttons and dialogs read and
' write the selected row or bar as soon as a control changes, and OK only calls SaveConfig. Load
' increments g_ModalCount, and Closing decrements it again.
Partial Public Class frmConfig
    Inherits System.Windows.Forms.Form

#Region " Declarations "
    ''' <summary>
    ''' Position of the selected row, or of the selected bar's parent row. A value of 0 means
    ''' nothing is selected, and the delete and drop handlers set it back to 0 after they change the
    ''' tree.
    ''' </summary>
    Private m_Row As Integer
    ''' <summary>
    ''' Position of the selected bar within row m_Row; it is 0 while a row node is selected.
    ''' </summary>
    Private m_Bar As Integer
    ''' <summary>
    ''' Set True only in AfterSelect when a bar node is chosen; the bar editing handlers check it
    ''' before indexing into Bars.
    ''' </summary>
    Private m_BarValid As Boolean = False
    ''' <summary>
    ''' Owner control handed to g_Rows.Add when a new row is created.
    ''' </summary>
    Friend m_Owner As Control
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region " Interfaces "
    ''' <summary>
    ''' Setting SelectedNode raises AfterSelect, which fills in m_Row, m_Bar and the matching panel.
    ''' Because of GetNode, a Bar of 0 or less selects the row's first bar.
    ''' </summary>
    Public Sub SelectItem(ByVal Row As Integer, ByVal Bar As Integer)
        Dim NRow As TreeNode

        NRow = GetNode(tvwBars.Nodes, Row)
        If Not IsNothing(NRow) Then
            tvwBars.SelectedNode = GetNode(NRow.Nodes, Bar)
        End If
    End Sub

    ''' <summary>
    ''' Walks Index - 1 siblings from the first node, so Index 1 gives the first node and Index 0 or
    ''' less also gives it. An index past the end, or an empty Parent, gives Nothing.
    ''' </summary>
    Private Function GetNode(ByVal Parent As TreeNodeCollection, ByVal Index As Integer) As TreeNode
        Dim Node As TreeNode
        Dim i As Integer

        ' Node stays Nothing for an empty collection, and the loop then exits on its first pass.
        If Parent.Count > 0 Then Node = Parent.Item(0)
        For i = 1 To Index - 1
            If IsNothing(Node) Then
                Exit For
            End If
            Node = Node.NextNode
        Next i

        Return Node
    End Function
#End Region

#Region " Implementation "
    ''' <summary>
    ''' Rebuilds the whole tree from g_Rows in collection order, so each node's sibling position
    ''' equals its collection index.
    ''' </summary>
    Private Sub LoadList()
        Dim NRow As TreeNode
        Dim NBar As TreeNode
        Dim NewRow As CRow
        Dim NewBar As CBar
        Dim i As Integer
        Dim k As Integer

        tvwBars.Nodes.Clear()
        For i = 1 To g_Rows.Count
            NewRow = g_Rows.Item(i)
            With NewRow
                NRow = tvwBars.Nodes.Add(.Title)
                'for each bar-
                For k = 1 To .Bars.Count
                    NewBar = .Bars.Item(k)
                    With NewBar
                        NBar = NRow.Nodes.Add(.Title)
                        NBar.ForeColor = .ForeColor
                        NBar.BackColor = .BackColor
                        ' The image is the bar's Type plus one, the same mapping cmdSource_Click
                        ' applies after the source dialog.
                        NBar.ImageIndex = .Type + 1
                        NBar.SelectedImageIndex = NBar.ImageIndex
                    End With
                Next k
                NRow.ExpandAll()
            End With
        Next i
    End Sub

    Private Sub LoadRowInfo()
        Dim Rw As CRow

        ' Guards against a stale or zero m_Row before indexing into the collection.
        If (m_Row > 0) And (m_Row <= g_Rows.Count) Then
            Rw = g_Rows.Item(m_Row)
            With Rw
                txtRowTitle.Text = .Title
                ' Assigning Value raises nudHeight_ValueChanged, so the value passed through
                ' LimitVal with 20 and 40 is written back to the row and the rows below are
                ' realigned.
                nudHeight.Value = LimitVal(.Height, 20, 40)
            End With
        Else
            pnlRow.Visible = False
        End If
    End Sub

    Private Sub LoadBarInfo()
        Dim Bars As CBars
        Dim Br As CBar

        If (m_Row > 0) And (m_Row <= g_Rows.Count) Then
            Bars = g_Rows.Item(m_Row).Bars
            If (m_Bar > 0) And (m_Bar <= Bars.Count) Then
                Br = Bars.Item(m_Bar)
                With Br
                    txtBarTitle.Text = .Title
                    ' m_BarValid is already True when AfterSelect calls this, so these assignments
                    ' raise the ValueChanged handlers and store the LimitVal results back into the
                    ' bar.
                    nudSpeed.Value = LimitVal(.ScrollSpeed, 20, 1000)
                    ' The stored value is shown divided by 60000, and nudUpdate_ValueChanged
                    ' multiplies it back. For example, a stored 900000 shows as 15, and the bounds
                    ' 60000 and 86400000 show as 1 and 1440.
                    nudUpdate.Value = LimitVal(.UpdateSpeed, 60000, 86400000) / 60000
                End With
            Else
                pnlBar.Visible = False
            End If
        Else
            pnlRow.Visible = False
        End If
    End Sub

    Private Sub Apply()
        SaveConfig()
    End Sub

#End Region

#Region " Event Handlers "
    Private Sub cmdAddBar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddBar.Click
        Dim NBar As TreeNode
        Dim NewBar As CBar

        ' The button is enabled only while a row node is selected, so SelectedNode here is that
        ' row's node.
        If (m_Row > 0) Then
            With g_Rows.Item(m_Row)
                .Bars.Add(g_Rows.Item(m_Row).Owner, 50, 900000, 33, 33, 20, 200, "")
                .AlignBars()
                NBar = tvwBars.SelectedNode.Nodes.Add("New Bar")
                ' The new bar is taken as the last item, matching the child node just appended to
                ' the end of the row node.
                NewBar = .Bars.Item(.Bars.Count)
                NewBar.Title = "New Bar"
                NBar.ForeColor = NewBar.ForeColor
                NBar.BackColor = NewBar.BackColor
                NBar.ImageIndex = 1
                NBar.SelectedImageIndex = 1
                NewBar = Nothing
                ' Selecting the new node runs AfterSelect, which sets m_Bar and m_BarValid, so the
                ' source dialog below opens for this bar.
                tvwBars.SelectedNode = NBar
                cmdSource_Click(Nothing, Nothing)
            End With
        End If
    End Sub

    Private Sub cmdAddRow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddRow.Click
        Dim NewRow As CRow

        ' The new row starts at the Bottom of the current last row. This relies on at least one
        ' row existing, which cmdDelete_Click enforces.
        NewRow = g_Rows.Add(m_Owner, g_Rows.Item(g_Rows.Count).Bottom, 20)
        NewRow.Title = "New Row"
        tvwBars.SelectedNode = tvwBars.Nodes.Add("New Row")
    End Sub

    Private Sub cmdBackColor_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdBackColor.Click
        Dim Br As CBar

        ' The dialog opens on the bar's current colour. On OK, both the bar and its node are
        ' updated so the tree shows the bar's colours.
        If (m_BarValid) Then
            Br = g_Rows.Item(m_Row).Bars.Item(m_Bar)
            dlgColor.Color = Br.BackColor
            If (dlgColor.ShowDialog(Me) = DialogResult.OK) Then
                Br.BackColor = dlgColor.Color
                tvwBars.SelectedNode.BackColor = dlgColor.Color
            End If
            Br = Nothing
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        Dim Rw As CRow
        Dim Result As Boolean

        Result = False
        If (m_Row > 0) And (m_Row <= g_Rows.Count) Then
            Rw = g_Rows.Item(m_Row)
            ' When a row node is selected, m_Bar is 0, so this falls through to deleting the row.
            If (m_Bar > 0) And (m_Bar <= Rw.Bars.Count) Then
                'delete bar
                Rw.Bars.Item(m_Bar).Dispose()
                Rw.Bars.Remove(m_Bar)
                Rw.AlignBars()
                Result = True
            Else
                'delete row
                If (g_Rows.Count > 1) Then
                    g_Rows.Remove(m_Row)
                    Result = True
                Else
                    MsgBox("Can't delete. At least one row must exist.", MsgBoxStyle.Information)
                End If
            End If
            ' Deleting shifts the positions of everything after the removed item. The tree is
            ' therefore rebuilt and the selection state and panels reset, instead of patching
            ' single nodes.
            If Result Then
                'reload treeview
                m_Row = 0
                LoadList()
                cmdDelete.Enabled = False
                cmdAddBar.Enabled = False
                pnlRow.Visible = False
                pnlBar.Visible = False
                FindAdTarget()
            End If
            Rw = Nothing
        End If
    End Sub

    Private Sub cmdFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFont.Click
        Dim Br As CBar

        If (m_BarValid) Then
            'setup dialog-
            With dlgFont
                .ShowApply = False
                .ShowColor = False
                .ShowEffects = False
                .FontMustExist = True
                .AllowVerticalFonts = False
            End With

            ' The font dialog starts from the bar's font and replaces it only on OK.
            Br = g_Rows.Item(m_Row).Bars.Item(m_Bar)
            dlgFont.Font = Br.Font
            If (dlgFont.ShowDialog(Me) = DialogResult.OK) Then
                Br.Font = dlgFont.Font
            End If
            Br = Nothing
        End If
    End Sub

    Private Sub cmdForeColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdForeColor.Click
        Dim Br As CBar

        If (m_BarValid) Then
            Br = g_Rows.Item(m_Row).Bars.Item(m_Bar)
            dlgColor.Color = Br.ForeColor
            If (dlgColor.ShowDialog(Me) = DialogResult.OK) Then
                Br.ForeColor = dlgColor.Color
                tvwBars.SelectedNode.ForeColor = dlgColor.Color
            End If
            Br = Nothing
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Apply()
    End Sub

    Private Sub cmdSource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSource.Click
        Dim sd As frmSources
        Dim retval As DialogResult
        Dim Br As CBar

        If (m_BarValid) Then
            sd = New frmSources
            ' The dialog receives the indices rather than the bar itself.
            sd.SetValues(m_Row, m_Bar)
            retval = sd.ShowDialog(Me)
            If (retval = DialogResult.OK) Then
                'update node info-
                Br = g_Rows.Item(m_Row).Bars.Item(m_Bar)
                tvwBars.SelectedNode.Text = Br.Title
                tvwBars.SelectedNode.ImageIndex = Br.Type + 1
                tvwBars.SelectedNode.SelectedImageIndex = Br.Type + 1
                txtBarTitle.Text = tvwBars.SelectedNode.Text
                Br = Nothing
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            sd.Dispose()
        End If
    End Sub

    Private Sub frmConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Reverses the increment made in frmConfig_Load.
        g_ModalCount -= 1
    End Sub

    Private Sub frmConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'set flag-
        g_ModalCount += 1

        LoadList()
    End Sub

    Private Sub frmConfig_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        With e.Graphics
            ' Draws gray outlines around the tree and the bar panel, using BoundsToRect to turn
            ' control bounds into rectangles.
            .DrawRectangles(Pens.Gray, New Rectangle() {BoundsToRect(tvwBars.Bounds), _
                                                        BoundsToRect(pnlBar.Bounds)})
        End With
    End Sub

    Private Sub nudSpeed_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudSpeed.ValueChanged
        If (m_BarValid) Then
            g_Rows.Item(m_Row).Bars.Item(m_Bar).ScrollSpeed = CInt(nudSpeed.Value)
        End If
    End Sub

    Private Sub nudUpdate_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudUpdate.ValueChanged
        If (m_BarValid) Then
            ' Converts the minutes shown back into the stored unit; for example, 15 becomes
            ' 900000.
            g_Rows.Item(m_Row).Bars.Item(m_Bar).UpdateSpeed = CInt(nudUpdate.Value * 60000)
        End If
    End Sub

    Private Sub nudHeight_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudHeight.ValueChanged
        ' After a height change, only the rows below this one are moved, starting from this row's
        ' new Bottom. For the last row, AdjustOwner is called instead.
        If (m_Row > 0) Then
            g_Rows.Item(m_Row).Height = CInt(nudHeight.Value)
            If (m_Row < g_Rows.Count) Then
                g_Rows.AlignRows(m_Row + 1, g_Rows.Item(m_Row).Bottom)
            Else
                g_Rows.AdjustOwner()
            End If
        End If
    End Sub

    Private Sub pnlBar_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlBar.Paint
        With e.Graphics
            ' Outlines the bar panel's input controls.
            .DrawRectangles(Pens.Gray, New Rectangle() {BoundsToRect(txtBarTitle.Bounds), _
                                                        BoundsToRect(nudSpeed.Bounds), _
                                                        BoundsToRect(nudUpdate.Bounds)})
        End With
    End Sub

    Private Sub pnlRow_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlRow.Paint
        With e.Graphics
            ' Outlines the row panel's input controls.
            .DrawRectangles(Pens.Gray, New Rectangle() {BoundsToRect(txtRowTitle.Bounds), _
                                                        BoundsToRect(nudHeight.Bounds)})
        End With
    End Sub

    Private Sub txtBarTitle_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtBarTitle.TextChanged
        If (Not IsNothing(txtBarTitle.Text)) Then
            ' Strips carriage returns and line feeds only at the two ends of the title; inner
            ' characters are kept.
            txtBarTitle.Text = txtBarTitle.Text.Trim(New Char() {ControlChars.Cr, ControlChars.Lf})
        End If
        If (m_BarValid) Then
            ' The node and the bar title are kept equal while a bar is selected.
            tvwBars.SelectedNode.Text = txtBarTitle.Text
            g_Rows.Item(m_Row).Bars.Item(m_Bar).Title = txtBarTitle.Text
        End If
    End Sub

    Private Sub txtRowTitle_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtRowTitle.TextChanged
        If (Not IsNothing(txtRowTitle.Text)) Then
            txtRowTitle.Text = txtRowTitle.Text.Trim(New Char() {ControlChars.Cr, ControlChars.Lf})
        End If
        If (m_Row > 0) Then
            tvwBars.SelectedNode.Text = txtRowTitle.Text
            g_Rows.Item(m_Row).Title = txtRowTitle.Text
        End If
    End Sub

    Private Sub tvwBars_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwBars.AfterSelect
        Dim RowSelect As Boolean

        If (IsNothing(e.Node)) Then
            m_Row = 0
            m_Bar = 0
        Else
            ' A node without a parent is a row; any child node is a bar.
            RowSelect = IsNothing(e.Node.Parent)
            pnlRow.Visible = RowSelect
            pnlBar.Visible = Not RowSelect
            cmdAddBar.Enabled = RowSelect
            cmdDelete.Enabled = Not IsNothing(e.Node)
            If (RowSelect) Then
                ' The row's position doubles as its index in g_Rows.
                m_Row = GetSiblingPosition(e.Node)
                m_Bar = 0
                m_BarValid = False
                LoadRowInfo()
            Else
                ' For a bar, the parent's position gives the row and the node's own position gives
                ' the bar index.
                m_Row = GetSiblingPosition(e.Node.Parent)
                m_Bar = GetSiblingPosition(e.Node)
                m_BarValid = True
                LoadBarInfo()
            End If
        End If
    End Sub

    Private Sub tvwBars_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwBars.DragDrop
        Dim DestNode As TreeNode
        Dim SourceNode As TreeNode
        Dim SourceBar As Integer
        Dim SourceRow As Integer
        Dim Target As Integer
        Dim NewBar As CBar

        ' The drag coordinates are in screen space and are converted to the tree's client space.
        ' DragOver only allows Move over a top-level node other than the bar's own row, so
        ' DestNode here is the target row.
        DestNode = tvwBars.GetNodeAt(tvwBars.PointToClient(New Point(e.X, e.Y)))
        SourceNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
        SourceBar = GetSiblingPosition(SourceNode)
        SourceRow = GetSiblingPosition(SourceNode.Parent)
        Target = GetSiblingPosition(DestNode)
        ' Both positions are taken from the tree before it changes. The bar is added to the target
        ' row before it is removed at SourceBar from the source row.
        NewBar = g_Rows.Item(Target).Bars.Add(g_Rows.Item(SourceRow).Bars.Item(SourceBar))
        ' The moved bar takes the target row's Top and Height so that it sits inside that row.
        NewBar.Top = g_Rows.Item(Target).Top
        NewBar.Height = g_Rows.Item(Target).Height
        NewBar = Nothing
        g_Rows.Item(SourceRow).Bars.Remove(SourceBar)
        g_Rows.Item(SourceRow).AlignBars()
        g_Rows.Item(Target).AlignBars()
        ' The node is moved to the end of the target's children. This matches the bar being taken
        ' as the last item of the target row, as cmdAddBar_Click also assumes.
        SourceNode.Remove()
        DestNode.Nodes.Add(SourceNode)
        DestNode.ExpandAll()
        ' Positions have shifted, so the selection indices are cleared and the panels hidden until
        ' a new node is chosen.
        m_Row = 0
        m_Bar = 0

        cmdDelete.Enabled = False
        cmdAddBar.Enabled = False
        pnlRow.Visible = False
        pnlBar.Visible = False

        FindAdTarget()
    End Sub

    Private Sub tvwBars_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwBars.DragEnter
        ' Only tree node data gets a drop effect; anything else keeps the default of no effect.
        If TypeOf (e.Data.GetData(GetType(TreeNode))) Is TreeNode Then
            e.Effect = e.AllowedEffect
        End If
    End Sub

    Private Sub tvwBars_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwBars.ItemDrag
        Dim NBar As TreeNode
        If (e.Button = MouseButtons.Left) Then
            'allow only extended nodes to be dragged-
            NBar = CType(e.Item, TreeNode)
            ' Only bar nodes, which have a parent, can be dragged; row nodes never start a drag.
            If Not IsNothing(NBar.Parent) Then
                DoDragDrop(e.Item, DragDropEffects.Move)
            End If
            NBar = Nothing
        End If
    End Sub

    Private Sub tvwBars_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwBars.DragOver
        Dim DestNode As TreeNode
        Dim SourceNode As TreeNode

        DestNode = tvwBars.GetNodeAt(tvwBars.PointToClient(New Point(e.X, e.Y)))
        SourceNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
        If (Not IsNothing(DestNode)) Then
            ' A drop is allowed only onto a row node, and not onto the row that already holds the
            ' bar.
            If IsNothing(DestNode.Parent) Then
                ' Data dragged in from outside the tree holds no node and cannot be dropped.
                If IsNothing(SourceNode) OrElse (SourceNode.Parent Is DestNode) Then
                    e.Effect = DragDropEffects.None
                Else
                    e.Effect = DragDropEffects.Move
                    ' Selecting the hovered row highlights it as the target. It also raises
                    ' AfterSelect, which loads that row's panel.
                    tvwBars.SelectedNode = DestNode
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
#End Region
End Class
