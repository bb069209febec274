''' <summary>
''' Dialog that adds a category to the tree view shared through frmKategorie.g_oTv. The OK handler
''' trims and checks the typed name. It then adds the name under the selected node, or as the first
''' root when the tree is empty, and sets frmKategorie's three state flags.
''' </summary>
Public Class frmAddNode

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim bValidated As Boolean = True
        Dim iResult As Integer
        Dim sNewText As String = Trim(tbNewItem.Text)
        Dim oNewNode As TreeNode
        ' Read before validation; Nothing when no node is selected, and that decides which branch
        ' below runs.
        Dim oCurSel As TreeNode = (frmKategorie.g_oTv.SelectedNode)

        If sNewText = "" Then
            MessageBox.Show("Nazwa nie może być pusta.", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bValidated = False
        End If

        ' Runs even after the empty check, but an empty name has length 0, so bValidated stays
        ' False. Example: for a 60-character name, answering Yes keeps the first 50 characters.
        If Len(sNewText) > 50 Then
            iResult = MsgBox("Nazwa jest za długa." + vbCrLf + _
                "Czy skrócić ją do 50 znaków?", _
                MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
            If iResult = vbYes Then
                sNewText = sNewText.Substring(0, 50)
                bValidated = True
            Else
                bValidated = False
            End If
        End If

        ' Failed validation matches none of the branches, so the dialog stays open for correction.
        If Not oCurSel Is Nothing And bValidated = True Then
            oNewNode = oCurSel.Nodes.Add(sNewText)
            oCurSel.ExpandAll()
            frmKategorie.g_bState_NodesDirty = True
            frmKategorie.g_bState_NodesPresent = True
            frmKategorie.g_bState_NodeSelected = True
            Me.Close()
        ElseIf bValidated = True And (frmKategorie.g_oTv.GetNodeCount(True)) = 0 Then
            oNewNode = (frmKategorie.g_oTv.Nodes.Add(sNewText))
            frmKategorie.g_oTv.SelectedNode = oNewNode
            frmKategorie.g_bState_NodesDirty = True
            frmKategorie.g_bState_NodesPresent = True
            frmKategorie.g_bState_NodeSelected = True
            Me.Close()
        ElseIf bValidated = True Then
            MsgBox("Wcześniej musisz wybrać kategorie do której" + vbCrLf + _
            "dodajesz nową.  ", MsgBoxStyle.Information)
            Me.Close()
        End If

    End Sub

    Private Sub frmAddNode_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        tbNewItem.Focus()
        ' When nothing is selected, the label keeps its previous text.
        If Not Fakturka.frmKategorie.g_oTv.SelectedNode Is Nothing Then _
        lblSelectedNode.Text = Fakturka.frmKategorie.g_oTv.SelectedNode.FullPath

    End Sub

End Class
