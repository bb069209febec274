''' <summary>
''' Keeps a TreeView of categories in step with the kategorie table, and each node's Tag holds its
''' row id as a string. PopulateTree builds the tree from rows ordered by Sort and links each child
''' to its parent through idk. DeleteNode records removed nodes in a shared collection, and
''' IsDropAllowed rejects drops into a node's own subtree. SaveNodeCollection first deletes the
''' recorded rows, then walks the tree depth-first, inserting untagged nodes and updating tagged
''' ones with a rising sort number.
''' </summary>
Public Class cTreeView

    ''' <summary>
    ''' Nodes removed since the last load or save. It is emptied by PopulateTree, and by
    ''' SaveNodeCollection when it is given a root.
    ''' </summary>
    Private m_collDeletedNodes As Collection
    Private mBaza As cBaza
    Private rs As cRekord

    Public Sub New(ByVal baza As cBaza)
        mBaza = baza
        rs = New cRekord(baza)
        m_collDeletedNodes = New Collection
    End Sub

    'Dodaje node's do deleted collection

    Public Sub DeleteNode(ByVal tnStart As TreeNode)
        Dim tnParent As TreeNode
        tnParent = tnStart.Parent
        ' Descendants are collected before the start node, so the save step deletes a row for each
        ' of them too.
        DeleteNodeRecursive(tnStart)
        m_collDeletedNodes.Add(tnStart)
        tnStart.Remove()
        ' When the removed node was the last child of a non-top-level parent, that parent's icons
        ' switch to image index 3.
        If tnParent IsNot Nothing AndAlso tnParent.GetNodeCount(False) = 0 Then
            If tnParent.Parent IsNot Nothing Then
                tnParent.ImageIndex = 3
                tnParent.SelectedImageIndex = 3
            End If
        End If

    End Sub

    Private Sub DeleteNodeRecursive(ByVal tnParent As TreeNode)

        Dim tnChildNode As TreeNode = Nothing

        Try
            ' Starts at the first child and walks siblings through NextNode. It recurses into any
            ' child that has children, so the whole subtree is added depth-first.
            If tnParent.GetNodeCount(False) > 0 Then
                ' Pobierz tree's first child node.
                tnChildNode = tnParent.Nodes.Item(0)
                Do Until tnChildNode Is Nothing
                    If tnChildNode.GetNodeCount(False) > 0 Then
                        ' Call recursively.
                        DeleteNodeRecursive(tnChildNode)
                    End If
                    m_collDeletedNodes.Add(tnChildNode)
                    tnChildNode = tnChildNode.NextNode
                Loop
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
        End Try
    End Sub

    'sprawdza czy można upuścić node

    Public Function IsDropAllowed(ByVal tnStart As TreeNode, ByVal tnDrop As TreeNode) As Boolean

        Dim tnCurrentNode As TreeNode

        tnCurrentNode = tnDrop
        ' Climbs from the drop target to the top. Meeting the dragged node means the target is
        ' that node or one of its descendants, so dropping A onto A's grandchild returns False.
        Do While Not (tnCurrentNode Is Nothing)
            If tnCurrentNode Is tnStart Then
                Return False
            End If
            tnCurrentNode = tnCurrentNode.Parent
        Loop
        Return True
    End Function

    'wypełnij tree danymi

    Public Sub PopulateTree(ByRef oTv As TreeView)
        ' A fresh load discards any pending deletions.
        m_collDeletedNodes = Nothing
        m_collDeletedNodes = New Collection
        rs.otworzRs("SELECT * FROM kategorie ORDER By Sort;")
        Dim nodeParent As TreeNode
        ' Maps each row id (string key) to its node, so later rows can find their parent. A child
        ' row that comes before its parent in Sort order fails the lookup and is skipped after the
        ' message box.
        Dim colTempCollection As New Collection
        Dim temp_Node As TreeNode
        rs.Poczatek()
        Do Until rs.czyKoniec()
            If rs.WartoscB("bRoot") Then
                temp_Node = oTv.Nodes.Add(rs.Wartosc("nazwa"))
                temp_Node.Tag = CStr(rs.WartoscI("id"))
                Try
                    ' A duplicate id makes Collection.Add throw. The node stays in the tree but is
                    ' not mapped.
                    colTempCollection.Add(temp_Node, CStr(rs.WartoscI("id")))
                Catch exc As System.Exception
                    MsgBox(exc.Message, MsgBoxStyle.Critical)
                End Try
            Else
                Try
                    nodeParent = CType(colTempCollection(CStr(rs.WartoscI("idk"))), TreeNode)
                    temp_Node = nodeParent.Nodes.Add(rs.Wartosc("nazwa"))
                    temp_Node.Tag = CStr(rs.WartoscI("id"))
                    colTempCollection.Add(temp_Node, CStr(rs.WartoscI("id")))
                Catch exc As System.Exception
                    MsgBox(exc.Message, MsgBoxStyle.Critical)
                End Try
            End If
            rs.Nastepny()
        Loop
    End Sub

    'zapisz zmiany do bazy danych

    Public Sub SaveNodeCollection(ByVal tnRootNode As TreeNode)

        Dim i As Integer
        Dim tn As TreeNode
        Dim sTag As Integer
        Dim lInitialSortOrder As Integer = 1

        ' Usunięcia

        For i = 1 To m_collDeletedNodes.Count
            tn = CType(m_collDeletedNodes.Item(i), TreeNode)
            ' A node with an empty Tag was never saved, so it has no row to delete.
            If Trim(tn.Tag) <> "" Then
                sTag = CInt(tn.Tag)
                ' Removes this node's row when its usun is 0; its descendants are in the collection too.
                mBaza.wykonajSQL("DELETE FROM kategorie WHERE id=" & sTag & " and usun=0")
            End If
        Next

        ' Without a root, the deletes still run but the recorded nodes are kept.
        If Not tnRootNode Is Nothing Then
            ' Wyczyść kolekcję node'ów usuniętych
            m_collDeletedNodes = Nothing
            m_collDeletedNodes = New Collection
            ' Save root
            SaveNodeToDb(tnRootNode, 1)
            ' Rekurencyjne wywołanie procedury
            SaveNodeCollectionRecursive(tnRootNode, lInitialSortOrder)
        End If

    End Sub

    ''' <summary>
    ''' iSort is ByRef, so one counter rises across all levels in pre-order: root 1, child A 2, A's
    ''' child 3, A's sibling B 4.
    ''' </summary>
    Private Sub SaveNodeCollectionRecursive(ByVal tnParent As TreeNode, ByRef iSort As Integer)

        Dim tnChildNode As TreeNode
        If tnParent.GetNodeCount(False) > 0 Then
            tnChildNode = tnParent.Nodes.Item(0)
            ' Wykonaj dopóki są node childs
        Else
            tnChildNode = Nothing
        End If
        Do Until tnChildNode Is Nothing
            iSort += 1
            ' The parent is saved before its children, so its Tag already holds the id that each
            ' child reads as idk.
            SaveNodeToDb(tnChildNode, iSort)
            ' Wywołaj rekurencyjnie wszystkie ELEMENTY ZAGNIEŻDŻONE W AKTUALNYM
            If tnChildNode.GetNodeCount(False) > 0 Then
                ' Call recursively.
                SaveNodeCollectionRecursive(tnChildNode, iSort)
            End If
            tnChildNode = tnChildNode.NextNode
        Loop
    End Sub

    'zapis pojedynczego node do bazy

    Private Sub SaveNodeToDb(ByRef tn As TreeNode, ByVal iSort As Integer)

        Dim bRoot As Boolean
        Dim idk As Integer
        Dim sSQL As String
        Dim lPK As Integer

        Dim sClass As New CSQLFunctions

        ' Top-level nodes store idk -1 and bRoot True. The others take the parent's Tag as idk.
        If Not tn.Parent Is Nothing Then
            idk = CInt(tn.Parent.Tag)
            bRoot = False
        Else
            idk = -1
            bRoot = True
        End If

        Dim sText As String = sClass.EscapeSpecialChars(tn.Text)
        ' FullPath joins the ancestor texts with the TreeView's PathSeparator. Both values are
        ' escaped for single-quoted literals.
        Dim sFullPath As String = sClass.EscapeSpecialChars(tn.FullPath)

        ' Jeżeli brak pk, to insert, w przeciwnym wypadku update
        If Trim(tn.Tag) = "" Then
            ' Concatenating the Boolean inserts the text True or False into the SQL.
            sSQL = "INSERT INTO kategorie " & _
                          "(bRoot, " & _
                          " idk, " & _
                          " sort, nazwa, nazwafull) " & _
                          "VALUES (" & bRoot & "," & idk & ", " & iSort & ",'" & _
                          sText & "', '" & _
                          sFullPath & _
                          "')"
            lPK = mBaza.wykonajSQLinsert(sSQL)
            ' Storing the new key in the Tag makes later saves of this node take the UPDATE
            ' branch, and gives children their idk.
            tn.Tag = CStr(lPK)
        Else
            sSQL = "UPDATE kategorie SET nazwa='" & sText & "'" & _
                         ", bRoot=" & bRoot & _
                         ", idk=" & idk & _
                         ", sort=" & iSort & _
                         ", nazwafull='" & sFullPath & "'" & _
                         " WHERE id=" & CInt(tn.Tag)
            mBaza.wykonajSQL(sSQL)
        End If
    End Sub


End Class
