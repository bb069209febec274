''' <summary>
''' Edits a category tree shown in a TreeView. A cTreeView helper, built over the database object,
''' fills the tree, deletes nodes and saves the node collection starting from the first top-level
''' node. Load and the first Activated event each run LoadTreeView, which repopulates the tree,
''' expands it and resets three shared state flags: nodes present, node selected and changes
''' pending. Each editing handler updates those flags and then passes them to SetUIState, which
''' refreshes which buttons are available. Rename changes only the node text in memory. The flags
''' and the tree reference are Shared, so every instance of the form uses the same values.
''' </summary>
Public Class frmKategorie
    Dim mBaza As cBaza
    Dim Glo As Object
    Dim CTree As cTreeView
    ''' <summary>
    ''' Shared reference to the tree control, set on Load so that code outside this form can reach
    ''' the current tree.
    ''' </summary>
    Public Shared g_oTv As TreeView

    ' Form states
    Public Shared g_bState_NodesDirty As Boolean
    Public Shared g_bState_NodesPresent As Boolean
    Public Shared g_bState_NodeSelected As Boolean
    ''' <summary>
    ''' Set after the first activation, so that returning focus to the form does not reload the tree
    ''' again.
    ''' </summary>
    Private m_bFormIsActivated As Boolean
    Private m_tnSource As TreeNode

    ''' <summary>
    ''' Stores the database object and creates the tree helper over it before InitializeComponent
    ''' builds the controls. Load, delete and save all reuse this helper.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        Me.mBaza = baza
        Me.CTree = New cTreeView(mBaza)
        Me.Glo = gl
        InitializeComponent()
    End Sub
    Private Sub frmKategorie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The reference is published before loading, so it is already set whenever the tree is
        ' populated.
        g_oTv = trDrzewoKategorii
        LoadTreeView()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree through the helper and resets the state. Nodes present follows the
    ''' recursive node count, and nothing is marked selected or pending, so Save is disabled after
    ''' every reload.
    ''' </summary>
    Private Sub LoadTreeView()
        ' Clearing first means the tree holds only what PopulateTree adds.
        trDrzewoKategorii.Nodes.Clear()
        Call CTree.PopulateTree(trDrzewoKategorii)
        trDrzewoKategorii.ExpandAll()

        ' GetNodeCount(True) counts nodes at every depth; for example, one root with three
        ' children gives 4.
        If (trDrzewoKategorii.GetNodeCount(True) > 0) Then
            g_bState_NodesPresent = True
        Else
            g_bState_NodesPresent = False
        End If

        g_bState_NodeSelected = False
        g_bState_NodesDirty = False

        Call SetUIState(g_bState_NodesPresent, g_bState_NodeSelected, g_bState_NodesDirty)
    End Sub

    ''' <summary>
    ''' Maps the three flags to button states. Close, Reload and Add are enabled unconditionally.
    ''' With nodes present, Expand and Collapse are enabled and Save follows the dirty flag. With no
    ''' nodes, Delete, Rename, Expand and Collapse are disabled, while Save still follows the dirty
    ''' flag.
    ''' </summary>
    Public Sub SetUIState(ByVal bNodesPresent As Boolean, _
                   ByVal bNodeSelected As Boolean, _
                   ByVal bNodesDirty As Boolean)

        ' Close, add and reload button should always be enabled.
        btnClose.Enabled = True
        btnReload.Enabled = True
        btnAdd.Enabled = True
        btnDelete.Enabled = True
        btnRename.Enabled = True

        If (bNodesPresent) Then ' Are there nodes?
            btnCollapseAll.Enabled = True
            btnExpandAll.Enabled = True

            If (bNodeSelected) Then ' At least one node is selected.
                btnDelete.Enabled = True
                btnRename.Enabled = True
            End If

            If (bNodesDirty) Then ' Changes made since last load of data?
                btnSave.Enabled = True
            Else
                btnSave.Enabled = False
            End If
        Else ' No nodes in the tree.
            btnDelete.Enabled = False
            btnCollapseAll.Enabled = False
            btnExpandAll.Enabled = False
            btnRename.Enabled = False

            If (bNodesDirty) Then ' Changes made since last load of data?
                btnSave.Enabled = True
            Else
                btnSave.Enabled = False
            End If
        End If

    End Sub

    Private Sub frmKategorie_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activated fires each time the form regains focus, so this flag limits the reload to the
        ' first activation and leaves in-memory edits in place.
        If (m_bFormIsActivated = False) Then
            Call LoadTreeView()
            m_bFormIsActivated = True
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Shows the add dialog modally, then refreshes the buttons from the shared flags, which
        ' can be changed while the dialog is open.
        Dim frrm = New frmAddNode
        Call frrm.ShowDialog()
        Call SetUIState(g_bState_NodesPresent, g_bState_NodeSelected, g_bState_NodesDirty)
    End Sub

    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        Call LoadTreeView()

    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        Try
            If (trDrzewoKategorii.SelectedNode IsNot Nothing) Then
                Dim tnSelected As TreeNode = trDrzewoKategorii.SelectedNode
                ' InputBox returns an empty string on Cancel, and the empty check below treats
                ' that as no change.
                Dim sNewName As String = InputBox("Podaj nowa nazwe:", "", tnSelected.Text)
                Dim iLenght As Integer
                Dim iOk As Integer

                sNewName = Trim(sNewName)
                If sNewName <> "" Then
                    iLenght = Len(sNewName)
                    ' Names are limited to 50 characters. For example, a 60-character entry
                    ' prompts either to keep its first 50 characters or to abandon the rename.
                    If iLenght > 50 Then
                        iOk = MsgBox("Długość wprowadzonej nazwy jest za duża" & vbCrLf & "Skrócić nazwę do 50 znaków?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                        If iOk = MsgBoxResult.Yes Then
                            sNewName = sNewName.Substring(0, 50)
                            tnSelected.Text = sNewName
                            g_bState_NodesDirty = True
                            Call SetUIState(g_bState_NodesPresent, g_bState_NodeSelected, g_bState_NodesDirty)
                        Else
                            MsgBox("Zmiana nie została wykonana.", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                    Else
                        ' Only the node text changes here; nothing is written until Save runs.
                        g_bState_NodesDirty = True
                        Call SetUIState(g_bState_NodesPresent, g_bState_NodeSelected, g_bState_NodesDirty)
                        tnSelected.Text = sNewName
                    End If
                End If

            Else
                MsgBox("Muszusz wybrać najpierw jakąś kategorie do zmian.", MsgBoxStyle.Information)
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCollapseAll.Click
        Call trDrzewoKategorii.CollapseAll()
    End Sub

    Private Sub btnExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandAll.Click
        Call trDrzewoKategorii.ExpandAll()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If (trDrzewoKategorii.SelectedNode IsNot Nothing) Then
            Dim tnSelect As TreeNode = trDrzewoKategorii.SelectedNode()
            ' DefaultButton2 makes No the default button, so pressing Enter alone does not delete.
            Dim iOK As Integer = MsgBox("Na pewno chcesz usunąć kategorię " & tnSelect.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If iOK = MsgBoxResult.Yes Then
                ' Top-level nodes have no Parent and are passed over.
                If tnSelect.Parent IsNot Nothing Then 'The root node is never deleted
                    CTree.DeleteNode(tnSelect)
                End If
                g_bState_NodesDirty = True
                ' The node count is recomputed after the deletion to decide whether Expand,
                ' Collapse, Delete and Rename stay available.
                If trDrzewoKategorii.GetNodeCount(True) > 0 Then
                    g_bState_NodesPresent = True
                Else
                    g_bState_NodesPresent = False
                End If

                g_bState_NodeSelected = False
                Call SetUIState(g_bState_NodesPresent, g_bState_NodeSelected, g_bState_NodesDirty)
                ' Clearing the control's selection matches the NodeSelected flag reset above.
                trDrzewoKategorii.SelectedNode = Nothing
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim tnRoot As TreeNode
        ' The first top-level node is taken as the root handed to SaveNodeCollection.
        If (trDrzewoKategorii.GetNodeCount(False) > 0) Then tnRoot = trDrzewoKategorii.Nodes(0)
        CTree.SaveNodeCollection(tnRoot)
        ' Pending changes are cleared after saving, so SetUIState disables Save again.
        g_bState_NodesDirty = False
        Call SetUIState(g_bState_NodesPresent, g_bState_NodeSelected, g_bState_NodesDirty)
    End Sub
    
End Class
