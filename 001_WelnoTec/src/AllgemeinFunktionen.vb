''' <summary>
''' Shared helpers for the forms and data access: building a category TreeView from a
''' self-referencing table, cascading and collecting check marks in it, walking nested control
''' collections to clear, read or find input controls, building an in-memory CRM DataSet and taking
''' record locks in the LOG table. Tree building and locking both go through the SqlHelper's
''' GetAllBy, and the tree issues one query per node. The control walkers are late bound and match
''' controls by their exact runtime type name, so a subclass with another name is not matched. The
''' tree helpers share state only through the TreeView itself, where each node's Name holds the
''' record id that the check-list functions later read back.
''' </summary>
Module AllgemeinFunktionen


    Sub GenTree(ByRef SqlHelfer As SqlHelper, ByRef TV As TreeView, ByVal Tabelle As String)
        Dim TableData As ArrayList
        Dim Dataset As Dictionary(Of String, Object)
        ' Root rows are those whose ELTERN_ID is "0"; every deeper level is loaded by GenNode, one
        ' query per node.
        TableData = SqlHelfer.GetAllBy(Tabelle, "ELTERN_ID", "0", True, "*", Nothing, Nothing)
        TV.Nodes.Clear()
        For Each Dataset In TableData
            ' REIHENFOLGE is treated as 1-based, so a row with REIHENFOLGE 1 is inserted at index
            ' 0. HAUPTWGRNR becomes the node's Tag.
            GenNode(SqlHelfer, TV, Tabelle, Dataset("REC_ID"), Dataset("BEZEICHNUNG"), Dataset("REIHENFOLGE") - 1, Dataset("HAUPTWGRNR").ToString)
        Next
    End Sub

    ''' <summary>
    ''' Inserts one node, either at the top level or under Node, and then recurses depth-first over
    ''' the rows whose ELTERN_ID equals this node's Key. The Key becomes the node's Name, and that
    ''' Name is what the Warengruppen list functions return for checked nodes.
    ''' </summary>
    Private Sub GenNode(ByRef SqlHelfer As SqlHelper, ByRef TV As TreeView, ByVal Tabelle As String, ByVal Key As Integer, ByVal Name As String, ByVal Index As Integer, Optional ByVal Tag As String = Nothing, Optional ByRef Node As TreeNode = Nothing)
        Dim newNode As TreeNode
        If IsNothing(Node) Then
            ' The Integer Key is used as the node's string key (its Name), so Nodes("12") finds
            ' the node for REC_ID 12.
            newNode = TV.Nodes.Insert(Index, Key, Name)
            newNode.Tag = Tag
        Else
            newNode = Node.Nodes.Insert(Index, Key, Name)
            newNode.Tag = Tag
        End If
        Dim TableData As ArrayList
        Dim Dataset As Dictionary(Of String, Object)
        ' Loads the direct children of this record. An empty result ends the recursion for this
        ' branch.
        TableData = SqlHelfer.GetAllBy(Tabelle, "ELTERN_ID", Key, True, "*", Nothing, Nothing)

        If TableData.Count > 0 Then
            For Each Dataset In TableData
                GenNode(SqlHelfer, TV, Tabelle, Dataset("REC_ID"), Dataset("BEZEICHNUNG"), Dataset("REIHENFOLGE") - 1, Dataset("HAUPTWGRNR").ToString, newNode)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Meant for a BeforeCheck handler. The event fires before the box changes, so the new state is
    ''' Not e.Node.Checked, and that state is pushed down to every descendant.
    ''' </summary>
    Sub TreeSelectRecursive(ByVal TV As TreeView, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        ' Setting Checked from code raises the event again with Action Unknown. Skipping those
        ' calls stops the cascade from CheckAllChildNodes from being cancelled or cascading again
        ' for each child.
        If (e.Action <> TreeViewAction.Unknown) Then
            ' Prevent the user from checking when the parent has been checked.
            If (Not IsNothing(e.Node.Parent) AndAlso e.Node.Parent.Checked = True) Then
                e.Cancel = True
            Else
                If (e.Node.Nodes.Count > 0) Then
                    CheckAllChildNodes(e.Node, Not e.Node.Checked)
                End If
            End If
        End If
    End Sub

    Private Sub CheckAllChildNodes(ByVal treeNode As TreeNode, ByVal nodeChecked As Boolean)
        Dim node As TreeNode
        ' Each descendant gets the same value at every depth, regardless of its previous state.
        For Each node In treeNode.Nodes
            node.Checked = nodeChecked
            If (node.Nodes.Count > 0) Then
                ' If the current node has child nodes, call the CheckAllChildNodes method recursively.
                CheckAllChildNodes(node, nodeChecked)
            End If
        Next node
    End Sub

    ''' <summary>
    ''' Returns the Names (record ids) of all checked nodes at any depth, comma-joined in pre-order.
    ''' For example, a checked root 5 with a checked child 7 and an unchecked root 9 gives "5,7,"
    ''' and then "5,7". With nothing checked it returns "".
    ''' </summary>
    Public Function WarengruppenIdListeVonBaumansicht(ByVal TV As TreeView) As String
        Dim Liste As String = ""
        Dim Knoten As TreeNode
        For Each Knoten In TV.Nodes
            If Knoten.Checked Then
                Liste &= Knoten.Name & ","
            End If
            ' Descends even when the node itself is checked, so a checked child under a checked
            ' parent appears again after it.
            If Knoten.Nodes.Count > 0 Then
                Liste &= WarengruppenIdListeVonBaumknoten(Knoten)
            End If
        Next
        If Liste.Length > 0 Then
            ' Strips the single trailing comma. The helper's own pieces keep their commas, so only
            ' this final one is removed.
            Liste = Liste.Substring(0, Liste.Length - 1)
        End If
        Return Liste
    End Function

    ''' <summary>
    ''' Returns checked descendant Names, each followed by a comma and without trimming, so that
    ''' results can be concatenated by the caller.
    ''' </summary>
    Public Function WarengruppenIdListeVonBaumknoten(ByVal Knoten As TreeNode) As String
        Dim Liste As String = ""
        Dim UKnoten As TreeNode
        For Each UKnoten In Knoten.Nodes
            If UKnoten.Checked Then
                Liste &= UKnoten.Name & ","
            End If
            If UKnoten.Nodes.Count > 0 Then
                Liste &= WarengruppenIdListeVonBaumknoten(UKnoten)
            End If
        Next
        Return Liste
    End Function

    ''' <summary>
    ''' Resets inputs recursively, descending into a control's children before looking at the
    ''' control's own type. ComboBox and UnboundComboBox are cleared by setting SelectedIndex to -1,
    ''' which leaves no selection.
    ''' </summary>
    Sub clearInput(ByRef obj As Object)
        If IsNothing(obj.Controls) Then Exit Sub

        For Each cntrl In obj.Controls
            If Not IsNothing(cntrl.Controls) Then Call clearInput(cntrl)
            If TypeName(cntrl) = "TextBox" Then cntrl.Text = ""
            If TypeName(cntrl) = "ComboBox" Then cntrl.SelectedIndex = -1
            If TypeName(cntrl) = "UnboundComboBox" Then cntrl.SelectedIndex = -1
            If TypeName(cntrl) = "CheckBox" Then cntrl.Checked = False
        Next
    End Sub

#Region "Formulare"

    ''' <summary>
    ''' Collects form values into tmpDatenArray keyed by each control's Tag, which names the target
    ''' field. Controls with an empty or missing Tag are skipped. When two controls share a Tag, the
    ''' one visited later overwrites the earlier value.
    ''' </summary>
    Sub EingabefelderZuArray(ByRef Element As Object, ByRef tmpDatenArray As Dictionary(Of String, Object))
        If IsNothing(Element.Controls) Then Exit Sub
        Dim Inhalt As String
        For Each cntrl In Element.Controls
            If Not IsNothing(cntrl.Controls) Then Call EingabefelderZuArray(cntrl, tmpDatenArray)
            Select Case (TypeName(cntrl))
                Case "TextBox"
                    If Not IsNothing(cntrl.Tag) AndAlso cntrl.Tag <> "" Then
                        Inhalt = cntrl.Text
                        tmpDatenArray(cntrl.Tag) = Inhalt
                    End If
                Case "UnboundComboBox"
                    If Not IsNothing(cntrl.Tag) AndAlso cntrl.Tag <> "" Then
                        ' An UnboundComboBox contributes its SelectedValue, whereas a plain
                        ' ComboBox below contributes only its SelectedIndex.
                        tmpDatenArray(cntrl.Tag) = cntrl.SelectedValue
                    End If
                Case "ComboBox"
                    If Not IsNothing(cntrl.Tag) AndAlso cntrl.Tag <> "" Then
                        tmpDatenArray(cntrl.Tag) = cntrl.SelectedIndex
                    End If
                Case "CheckBox"
                    If Not IsNothing(cntrl.Tag) AndAlso cntrl.Tag <> "" Then
                        ' A CheckBox is stored as 1 or 0 rather than as a Boolean.
                        If cntrl.Checked = True Then
                            tmpDatenArray(cntrl.Tag) = 1
                        Else
                            tmpDatenArray(cntrl.Tag) = 0
                        End If
                    End If
            End Select
        Next
    End Sub
#End Region


    ''' <summary>
    ''' Returns, in depth-first pre-order, every nested control whose runtime type name equals
    ''' Objektname exactly. The ElternElement itself is never included.
    ''' </summary>
    Public Function AlleObjekteVomTyp(ByVal Objektname As String, ByRef ElternElement As Object) As ArrayList
        Dim tmpArrayList As New ArrayList
        Dim EinzelElement As Object

        If Not IsNothing(ElternElement.Controls) Then
            For Each EinzelElement In ElternElement.Controls
                If TypeName(EinzelElement) = Objektname Then tmpArrayList.Add(EinzelElement)
                If Not IsNothing(EinzelElement.Controls) Then AlleObjekteVomTyp_Helfer(tmpArrayList, EinzelElement, Objektname)
            Next
        End If
        Return tmpArrayList
    End Function

    ''' <summary>
    ''' Appends matches to the caller's list instead of building its own, so every level fills a
    ''' single ArrayList.
    ''' </summary>
    Private Sub AlleObjekteVomTyp_Helfer(ByRef ObjektListe As ArrayList, ByRef ElternElement As Object, ByVal ObjektName As String)
        Dim EinzelElement As Object
        For Each EinzelElement In ElternElement.Controls
            If TypeName(EinzelElement) = ObjektName Then ObjektListe.Add(EinzelElement)
            If Not IsNothing(EinzelElement.Controls) Then AlleObjekteVomTyp_Helfer(ObjektListe, EinzelElement, ObjektName)
        Next
    End Sub

#Region "Datenbanken"

    ''' <summary>
    ''' Erstellt das CRM-Datenmodell (Kunde, KundenInfo, Objekt, ObjektInfo, ObjektHistorie) als DataSet.
    ''' </summary>
    Public Function GeneriereCRMDatenModell() As DataSet
        Dim Datenmodell As New DataSet
        Dim tmpTable As DataTable
        Dim tmpChildTable As DataTable

        tmpTable = New DataTable

        tmpTable.Columns.Add("Kunde_Id", Type.GetType("System.Int32"))
        tmpTable.Columns.Add("Name", Type.GetType("System.String"))
        tmpTable.TableName = "Kunde"
        ' Each table is added to the DataSet before its relation is created, because a
        ' DataRelation needs both of its tables in the same DataSet.
        Datenmodell.Tables.Add(tmpTable)


        tmpChildTable = New DataTable
        tmpChildTable.Columns.Add("KundenInfo_Id", Type.GetType("System.Int64"))
        tmpChildTable.Columns.Add("Kunde_Id", Type.GetType("System.Int32"))
        tmpChildTable.Columns.Add("KundenInfoTitel", Type.GetType("System.String"))
        tmpChildTable.Columns.Add("KundenInfoWert", Type.GetType("System.String"))
        tmpChildTable.TableName = "KundenInfo"
        Datenmodell.Tables.Add(tmpChildTable)
        ' Creates a Kunde to KundenInfo relation with default constraints: Kunde_Id becomes unique
        ' in Kunde, and a KundenInfo row needs an existing Kunde_Id. The key columns on both sides
        ' share the Int32 type.
        tmpChildTable.ParentRelations.Add(tmpTable.Columns("Kunde_Id"), tmpChildTable.Columns("Kunde_Id"))


        ' tmpTable is reused here, so the Kunde table is looked up by name in the next relation.
        tmpTable = New DataTable
        tmpTable.Columns.Add("Objekt_Id", Type.GetType("System.Int64"))
        tmpTable.Columns.Add("ObjektName", Type.GetType("System.String"))
        tmpTable.Columns.Add("Kunde_Id", Type.GetType("System.Int32"))
        tmpTable.TableName = "Objekt"
        Datenmodell.Tables.Add(tmpTable)
        tmpTable.ParentRelations.Add(Datenmodell.Tables("Kunde").Columns("Kunde_Id"), tmpTable.Columns("Kunde_Id"))


        tmpChildTable = New DataTable
        tmpChildTable.Columns.Add("ObjektInfo_Id", Type.GetType("System.Int64"))
        tmpChildTable.Columns.Add("Objekt_Id", Type.GetType("System.Int64"))
        tmpChildTable.Columns.Add("ObjektInfoTitel", Type.GetType("System.String"))
        tmpChildTable.Columns.Add("ObjektInfoWert", Type.GetType("System.String"))
        tmpChildTable.TableName = "ObjektInfo"
        Datenmodell.Tables.Add(tmpChildTable)
        ' ObjektInfo and ObjektHistorie both hang off Objekt through Int64 Objekt_Id columns.
        tmpChildTable.ParentRelations.Add(tmpTable.Columns("Objekt_Id"), tmpChildTable.Columns("Objekt_Id"))


        tmpChildTable = New DataTable
        tmpChildTable.Columns.Add("ObjektHistorie_Id", Type.GetType("System.Int64"))
        tmpChildTable.Columns.Add("Objekt_Id", Type.GetType("System.Int64"))
        tmpChildTable.Columns.Add("ObjektHistorieDatum", Type.GetType("System.String"))
        tmpChildTable.Columns.Add("ObjektHistorieBeschreibung", Type.GetType("System.String"))
        tmpChildTable.Columns.Add("ObjektHistorieTitel", Type.GetType("System.String"))
        tmpChildTable.TableName = "ObjektHistorie"
        Datenmodell.Tables.Add(tmpChildTable)
        tmpChildTable.ParentRelations.Add(tmpTable.Columns("Objekt_Id"), tmpChildTable.Columns("Objekt_Id"))

        Return Datenmodell
    End Function

    ''' <summary>
    ''' Prüft die Datensatzsperre in der Tabelle LOG und setzt sie für den aktuellen Benutzer, wenn noch keine vorhanden ist.
    ''' </summary>
    ''' <returns>True, wenn der Datensatz vom aktuellen Benutzer bearbeitet werden darf.</returns>
    Public Function CheckLock(ByVal Tabelle As String, ByVal DatensatzId As Long) As Boolean
        Dim SperrArray As ArrayList
        Dim SperrenCount As Integer
        SperrArray = frmTdCRM.SqlHelfer.GetAllBy(
            "LOG",
            "TABELLE",
            Tabelle,
            True,
            "*",
            Nothing,
            New Dictionary(Of String, Object) From {{"DATENSATZ", DatensatzId}}
        )


        ' A Nothing result is treated as a failed query. An empty list instead means that nobody
        ' holds a lock on this record.
        If Not IsNothing(SperrArray) Then
            SperrenCount = SperrArray.Count
            If SperrenCount = 0 Then 'Sperrung steht keine da dann rein damit
                ' Only one lock per table is kept for this session. Before locking a new record,
                ' the LOG row stored in LockIds for the previous one is deleted. For example, if
                ' LockIds holds 40 and another record is opened, row 40 is removed and the new row
                ' id replaces it.
                If frmTdCRM.LockIds(Tabelle) > 0 Then
                    frmTdCRM.SqlHelfer.DeleteRow("LOG", "LOG_Id", frmTdCRM.LockIds(Tabelle), Nothing)
                End If
                ' Stores the id returned by InsertRow so that the next lock on this table can
                ' release this row.
                frmTdCRM.LockIds(Tabelle) = frmTdCRM.SqlHelfer.InsertRow("LOG", New Dictionary(Of String, Object) From {
                    {"TABELLE", Tabelle},
                    {"DATENSATZ", DatensatzId},
                    {"USER", My.Settings.userid}
                    })
                Return True
            ElseIf SperrenCount = 1 Then 'Sperrung bereits vorhanden 
                ' The user's own existing lock counts as success and falls through to the final
                ' Return True. In that case LockIds is left unchanged.
                If Not SperrArray(0)("USER") = My.Settings.userid Then
                    MsgBox("Der ausgewählte Datensatz wird bereits von einem anderen Mitarbeiter bearbeitet. Versuchen Sie es später noch ein mal.")
                    Return False
                End If
            ElseIf SperrenCount > 1 Then
                MsgBox("Fehler bei der Datensatzreservierung. Der ausgewählte Datensatz wurde für mehrere Benutzer zur Bearbeitung reserviert.")
                Return False
            End If
        Else
            MsgBox("Fehler beim abrufen der Datensatzreservierung")
            Return False
        End If
        Return True
    End Function

#End Region

End Module
