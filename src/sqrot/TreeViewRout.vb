' Helper routines for a Windows Forms TreeView: adding root and child nodes, finding nodes by key,
' text, tag or name, moving the selection, changing node text, colours, fonts and images, saving
' and restoring which root nodes are expanded, and writing the tree out as indented text. The
' by-key routines find nodes with TreeNodeCollection.Find on the node Name, searching all levels
' and taking the first hit, so they depend on names being unique. The Add routines store the tag
' as a string, and the selected-node getters later turn that string back into a number. Many
' routines catch errors and pass them to ExceptionMessage, while the routines that move the
' selection ignore errors silently. TreeViewScrollFarLeft is the one routine that calls user32,
' through the nested NativeMethods class.
Imports System.Runtime.InteropServices


Namespace sqrot
Module TreeViewRout

#Region "TreeView  routines"

#Region "Para Select  TREEVIEW  utilities  "

    'modified 17-Jan-2011 show tag value if option bit-0 is not 0
    Public Sub TreeViewDump(ByRef TreeView1 As TreeView,
                            ByVal ParentNodeIndicator As String,
                            ByVal CaptionStr As String,
                            Optional ByVal OptionMask As Int16 = 0) '(a.k.a optBit-0 = 1) = show tag value if Tag is not null

        Dim NoParent As Boolean
        Dim ShowTagOption As Boolean
        Dim OutStr As System.Text.StringBuilder
        Dim Node As TreeNode

        Try

            ' An empty ParentNodeIndicator selects every root node. Otherwise only roots whose
            ' Name contains it are selected; for example "GRP" picks "GRP1" and "XGRP" but not
            ' "grp1", because String.Contains compares case-sensitively.
            NoParent = ParentNodeIndicator.Length <= 0
            ' Only bit 0 of OptionMask is tested here. The whole mask is passed down to
            ' MeDumpChildNodes so the children follow the same rule.
            ShowTagOption = (OptionMask And 1) <> 0

            OutStr = New System.Text.StringBuilder
            OutStr.AppendLine(CaptionStr & " -- " & GetTimeStampStr("dd-MMM-yy", 0))
            OutStr.AppendLine()

            ' The name filter applies to root nodes only; every descendant of a chosen root is
            ' printed whatever its name.
            For Each Node In TreeView1.Nodes

                If NoParent OrElse Node.Name.Contains(ParentNodeIndicator) Then

                    OutStr.Append(Node.Text)

                    If ShowTagOption Then
                        ' With the tag option on, each printed node needs a Tag that is not
                        ' Nothing. The Add routines in this module always set one.
                        If Node.Tag.ToString.Length > 0 Then
                            OutStr.Append(" (" & Node.Tag.ToString & ")")
                        End If
                    End If

                    OutStr.AppendLine()

                    ' Children start at depth 1, which is three spaces of indent. A blank line
                    ' then separates each root's block from the next.
                    MeDumpChildNodes(Node, 1, OutStr, OptionMask)

                    OutStr.AppendLine()

                End If

            Next

            ' The report is built in full before the viewer opens, and it is passed in one call
            ' together with the caption.
            MyTextViewer(-1, -1, MMB2.REPORT, CaptionStr, "", OutStr.ToString, "", 4611, 0, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Writes every descendant of CurNode depth-first, each on its own line, indented by three
    ''' spaces per level. For example, a grandchild of a root is at depth 2 and gets six spaces.
    ''' Child text is trimmed before it is written, although root text in TreeViewDump is not.
    ''' </summary>
    Private Sub MeDumpChildNodes(ByVal CurNode As TreeNode,
                                 ByVal CurDepth As Integer,
                                 ByRef OutStr As System.Text.StringBuilder,
                                 Optional ByVal OptionMask As Int16 = 0) '(a.k.a optBit-0 = 1) = show tag value if Tag is not null

        Dim ChildNode As TreeNode
        Dim TextValue As String
        Dim IndentStr As String
        Dim ShowTagOption As Boolean

        Try

            ' GetNodeCount(False) counts direct children only, so a leaf gives zero and the
            ' recursion stops there.
            If CurNode.GetNodeCount(False) > 0 Then

                ShowTagOption = (OptionMask And 1) <> 0

                IndentStr = Space(3 * CurDepth)

                For Each ChildNode In CurNode.Nodes

                    OutStr.Append(IndentStr)

                    TextValue = ChildNode.Text.Trim

                    If TextValue.Length <= 0 Then
                        ' A blank child is shown by its name instead. For example, the placeholder
                        ' child added by TreeViewAddChild with option &H8 has no name, so it
                        ' prints as "<empty text, name=>".
                        OutStr.AppendLine("<empty text, name=" & ChildNode.Name & ">")

                    Else 'text is not empty/ blank

                        OutStr.Append(TextValue)

                        If ShowTagOption Then
                            If ChildNode.Tag.ToString.Length > 0 Then
                                OutStr.Append(" (" & ChildNode.Tag.ToString & ")")
                            End If
                        End If

                        OutStr.AppendLine()

                    End If

                    'recursive call
                    'go another level deeper 
                    MeDumpChildNodes(ChildNode, CurDepth + 1, OutStr, OptionMask)

                Next

            End If

        Catch ex As Exception
            ' An exception inside one branch is reported at that level, and the caller's loop goes
            ' on with the next sibling.
            ExceptionMessage(ex, "") 'internally caught and unavoidable error
        End Try

    End Sub

    ''' <summary>
    ''' Returns the Names of the expanded root-level nodes, joined by commas in collection order.
    ''' For example, roots A (expanded), B and C (expanded) give "A,C", and no expanded roots give
    ''' an empty string. Child nodes are not examined, and the result is meant to be fed back to
    ''' TreeViewSetExpandedNodeListCsv.
    ''' </summary>
    Public Function TreeViewGetExpandedNodeListCsv(ByVal TreeView1 As TreeView) As String
        'IMPORTANT - ASSUMES THAT NODE NAMES ARE UNIQUE!!!

        Dim OutStr As New Text.StringBuilder
        Dim FalseFlag As Boolean
        Dim NodeIdx As Int32

        Try

            ' FalseFlag records whether a name has been written yet, so commas go only between
            ' names and never at the start.
            FalseFlag = False

            With TreeView1.Nodes
                For NodeIdx = 0 To .Count - 1
                    With .Item(NodeIdx)
                        If .IsExpanded Then
                            If FalseFlag Then
                                OutStr.Append(",")
                            End If
                            OutStr.Append(.Name)
                            FalseFlag = True
                        End If
                    End With
                Next
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return OutStr.ToString

    End Function

    ''' <summary>
    ''' Sets the expand state of each root node from a list produced by
    ''' TreeViewGetExpandedNodeListCsv. Roots not in the list are collapsed, so the list is the
    ''' complete set of expanded roots, not an addition to it.
    ''' </summary>
    Public Sub TreeViewSetExpandedNodeListCsv(ByVal TreeView1 As TreeView, ByVal NodeList As String)
        'IMPORTANT - ASSUMES THAT NODE NAMES ARE UNIQUE!!!


        Dim ExpandNodeFlag As Boolean
        Dim TestNodeList As String
        Dim NodeIdx As Int32

        Try

            'note: comma at start and end prevent incidental match
            TestNodeList = "," & NodeList & ","

            With TreeView1.Nodes
                For NodeIdx = 0 To .Count - 1
                    With .Item(NodeIdx)

                        ' Example: the list "A,B" becomes ",A,B,". Root "A" tests ",A," and
                        ' matches, while root "AB" tests ",AB," and does not, so one name never
                        ' expands a node whose name only contains it.
                        ExpandNodeFlag = TestNodeList.Contains("," & .Name & ",")

                        ' Only nodes whose current state differs from the wanted state are
                        ' expanded or collapsed.
                        If ExpandNodeFlag <> .IsExpanded Then
                            'need to change the expand state
                            If ExpandNodeFlag Then
                                .Expand()
                            Else
                                .Collapse()
                            End If
                        End If

                    End With
                Next
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Expands every node at all levels when AllFlag is True, or collapses them all otherwise, and
    ''' keeps the same node selected afterwards.
    ''' </summary>
    Public Sub TreeViewExpandAllNodes(ByVal TreeView1 As TreeView, ByVal AllFlag As Boolean)

        Dim CachedKey As String
        Dim NodeFound As Boolean

        Try

            ' BeginUpdate holds back redrawing until EndUpdate, so the mass expand or collapse and
            ' the reselection are painted once.
            TreeView1.BeginUpdate()

            ' The key is read before the tree changes. It is empty when nothing is selected, and
            ' then the reselection is skipped.
            CachedKey = TreeViewSelectedNodeGetKey(TreeView1)

            If AllFlag Then
                TreeView1.ExpandAll()
            Else
                TreeView1.CollapseAll()
            End If

            If CachedKey.Length > 0 Then
                ' Option 1 suppresses the not-found message box. Reselecting calls EnsureVisible,
                ' which opens the selected node's ancestors again after CollapseAll.
                TreeViewSelectByKey(TreeView1, CachedKey, NodeFound, 1)
            End If

            TreeView1.EndUpdate()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Selects the first node at any depth whose Name equals KeyToFind and scrolls it into view.
    ''' FoundFlag tells the caller whether a node was found.
    ''' </summary>
    Public Sub TreeViewSelectByKey(ByVal TreeView1 As TreeView,
                                   ByVal KeyToFind As String,
                                   ByRef FoundFlag As Boolean,
                                   ByVal OptionMask As Int16) 'a.k.a TREEVIEW_SELECT_SUPPRESS_MSGBOX = &H1

        Const TREEVIEW_SELECT_SUPPRESS_MSGBOX = &H1

        Dim SearchResults() As TreeNode
        Dim NodeToHilite As TreeNode
        Dim MsgStr As String

        ' FoundFlag is cleared before the Try block, so early exits and exceptions leave it False.
        FoundFlag = False

        Try

            If String.IsNullOrEmpty(KeyToFind) Then
                Exit Sub
            End If

            If TreeView1 Is Nothing OrElse TreeView1.IsDisposed Then
                Exit Sub
            End If

            ' Passing True makes Find search every level. If several nodes share the name, only
            ' the first result is used.
            SearchResults = TreeView1.Nodes.Find(KeyToFind, True)

            FoundFlag = SearchResults.Length > 0

            If FoundFlag Then

                NodeToHilite = SearchResults(0)
                ' EnsureVisible is called before selecting, so collapsed ancestors are expanded
                ' and the tree is scrolled to the node.
                NodeToHilite.EnsureVisible()

                With TreeView1
                    'next line IS colored red, as is "null color here unless focus set twice
                    .Focus()
                    .SelectedNode = NodeToHilite
                    .Focus()
                    If Not (.SelectedNode Is Nothing) Then
                        .SelectedNode.EnsureVisible()
                    End If
                End With

            Else
                ' If the key is not found, a message box is shown unless bit &H1 of OptionMask is
                ' set.
                If (OptionMask And TREEVIEW_SELECT_SUPPRESS_MSGBOX) = 0 Then
                    MsgStr = "TreeViewSelectByKey" & vbCrLf & vbCrLf & _
                        "Key not found  --  " & KeyToFind
                    MyMsgBox2NoReturn(MsgStr,
                                      MsgBoxStyle.OkOnly,
                                      "",
                                      MMB2.NONE, 0, 0, 0, "", "", "")
                End If
            End If

        Catch ex As Exception
            ' In VB the Err object reflects the caught exception. Error number 5 is dropped
            ' without a message, and every other error is reported.
            If Err.Number <> 5 Then 'vba invalid procedure call or argument (raised bug on close in automap project )
                ExceptionMessage(ex, "")
            End If
        End Try

    End Sub

#End Region 'Para Select

#Region "Add TREEVIEW  utilities  "

    ''' <summary>
    ''' Adds a root node with Key as its Name. The integer tag is stored as its decimal string, so
    ''' the default 0 becomes "0". A negative ImageIndex leaves both image indexes at their
    ''' defaults; otherwise the node uses the same image whether selected or not.
    ''' </summary>
    Public Sub TreeViewAddToRoot(ByVal TreeView1 As TreeView,
                                 ByVal Key As String,
                                 ByVal Text As String,
                                 Optional ByVal ImageIndex As Integer = -1,
                                 Optional ByVal TagValue As Integer = 0)

        Try
            With TreeView1.Nodes.Add(Key, Text)
                If ImageIndex >= 0 Then
                    .ImageIndex = ImageIndex
                    .SelectedImageIndex = ImageIndex
                End If
                .Tag = TagValue.ToString
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "Key = " & Key & vbCrLf & "Text = " & Text)
        End Try

    End Sub

    ''' <summary>
    ''' Same as TreeViewAddToRoot, but the tag is stored exactly as the string given.
    ''' </summary>
    Public Sub TreeViewAddToRootStr(ByVal TreeView1 As TreeView,
                                    ByVal Key As String,
                                    ByVal Text As String,
                                    Optional ByVal ImageIndex As Integer = -1,
                                    Optional ByVal TagString As String = "")

        Try
            With TreeView1.Nodes.Add(Key, Text)
                If ImageIndex >= 0 Then
                    .ImageIndex = ImageIndex
                    .SelectedImageIndex = ImageIndex
                End If
                .Tag = TagString
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "Key = " & Key & vbCrLf & "Text = " & Text)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a child under the first node at any depth named ParentKey. SuccessFlag becomes True
    ''' only after the child has been added. If the parent is missing, bit 1 of OptionMask
    ''' suppresses the message, and the routine returns with SuccessFlag still False.
    ''' </summary>
    Public Sub TreeViewAddChild(ByVal TreeView1 As TreeView,
                                ByVal ParentKey As String,
                                ByVal ChildKey As String,
                                ByVal ChildText As String,
                                ByVal ImageIndex As Integer,
                                ByRef SuccessFlag As Boolean,
                                ByVal TagValue As Integer,
                                ByVal OptionMask As Int16)

        ' ErrSpot records progress: 1 while searching, 2 while adding, 3 once done. It goes into
        ' the error text so a failure can be placed.
        Dim ErrSpot As Integer
        Dim NodeToExpand() As TreeNode
        Dim ErrStr As String

        ErrSpot = 0
        SuccessFlag = False

        Try

            With TreeView1.Nodes
                ErrSpot = 1
                NodeToExpand = .Find(ParentKey, True)

                If NodeToExpand.Length <= 0 Then
                    If (OptionMask And 1) = 0 Then 'option bit
                        Dim MsgStr = "Parent Key not found" & vbCrLf & vbCrLf & _
                        "Parent Key = " & ParentKey & vbCrLf & _
                        "Child Key = " & ChildKey & vbCrLf & _
                        "Child Text = " & ChildText
                        MyMsgBox2NoReturn(MsgStr, MsgBoxStyle.Exclamation, "TreeViewChild", MMB2.NONE, 0, 0, 0, "", "", "")
                    End If
                    Exit Sub
                End If

                ErrSpot = 2

                With NodeToExpand(0)
                    With .Nodes.Add(ChildKey, ChildText)
                        If ImageIndex >= 0 Then
                            .ImageIndex = ImageIndex
                            .SelectedImageIndex = ImageIndex
                        End If
                        ' Stored as text, for example 42 becomes "42", which
                        ' TreeViewSelectedNodeGetTagInteger converts back to a number.
                        .Tag = TagValue.ToString
                    End With
                End With

                ErrSpot = 3

            End With

            SuccessFlag = True

        Catch ex As Exception
            ErrStr = "ErrSpot = " & ErrSpot & vbCrLf & _
                "ParentKey = " & ParentKey & vbCrLf & _
                "ChildKey = " & ChildKey & vbCrLf & _
                "ChildText = " & ChildText & vbCrLf & _
                "TagValue = " & TagValue

            ExceptionMessage(ex, ErrStr)
        End Try

    End Sub

    ''' <summary>
    ''' String-tag overload of TreeViewAddChild. It also honours option bit &amp;H8.
    ''' </summary>
    Public Sub TreeViewAddChild(ByVal TreeView1 As TreeView,
                                ByVal ParentKey As String,
                                ByVal ChildKey As String,
                                ByVal ChildText As String,
                                ByVal ImageIndex As Integer,
                                ByRef SuccessFlag As Boolean,
                                ByVal TagString As String,
                                ByVal OptionMask As Int16)
        'option bit constant:
        'MAKE_NONEXPANDABLE = &H8
        Const MAKE_NONEXPANDABLE = &H8

        Dim ErrSpot As Integer
        Dim NodeToExpand() As TreeNode
        Dim ErrStr As String

        ErrSpot = 0
        SuccessFlag = False

        Try

            With TreeView1.Nodes
                ErrSpot = 1
                NodeToExpand = .Find(ParentKey, True)

                If NodeToExpand.Length <= 0 Then
                    If (OptionMask And 1) = 0 Then 'option bit
                        Dim MsgStr = "Parent Key not found" & vbCrLf & vbCrLf & _
                        "Parent Key = " & ParentKey & vbCrLf & _
                        "Child Key = " & ChildKey & vbCrLf & _
                        "Child Text = " & ChildText
                        MyMsgBox2NoReturn(MsgStr, MsgBoxStyle.Exclamation, "TreeViewChild", MMB2.NONE, 0, 0, 0, "", "", "")
                    End If
                    Exit Sub
                End If

                ErrSpot = 2

                With NodeToExpand(0)
                    With .Nodes.Add(ChildKey, ChildText)
                        If ImageIndex >= 0 Then
                            .ImageIndex = ImageIndex
                            .SelectedImageIndex = ImageIndex
                        End If
                        .Tag = TagString
                        ' With bit &H8 set, one child with empty text and no name is placed under
                        ' the new node, so the node already has a child before any real children
                        ' exist.
                        If ((OptionMask And MAKE_NONEXPANDABLE) <> 0) Then
                            .Nodes.Add("")
                        End If
                    End With
                End With

                ErrSpot = 3

            End With

            SuccessFlag = True

        Catch ex As Exception
            ErrStr = "ErrSpot = " & ErrSpot & vbCrLf & _
                "ParentKey = " & ParentKey & vbCrLf & _
                "ChildKey = " & ChildKey & vbCrLf & _
                "ChildText = " & ChildText & vbCrLf & _
                "TagString = " & TagString

            ExceptionMessage(ex, ErrStr)
        End Try

    End Sub

#End Region 'Add

#Region "Delete, select and remove TREEVIEW  utilities  "

    ''' <summary>
    ''' Returns the Name of the selected node, or an empty string when nothing is selected or an
    ''' error occurs. TreeViewExpandAllNodes uses it to restore the selection.
    ''' </summary>
    Public Function TreeViewSelectedNodeGetKey(ByVal TreeView1 As TreeView) As String

        'return Empty key if none selected
        Try

            If TreeView1.SelectedNode IsNot Nothing Then
                Return TreeView1.SelectedNode.Name
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Returns the selected node's display text, with the same empty-string fallback as the key
    ''' getter.
    ''' </summary>
    Public Function TreeViewSelectedNodeGetText(ByVal TreeView1 As TreeView) As String

        'return Empty key value if none selected
        Try

            If TreeView1.SelectedNode IsNot Nothing Then
                Return TreeView1.SelectedNode.Text
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Convert.ToInt32 parses a numeric string tag such as "42" and gives 0 for a Nothing tag. A
    ''' non-numeric tag throws, and after the report -1 is returned, the same value as when nothing
    ''' is selected.
    ''' </summary>
    Public Function TreeViewSelectedNodeGetTagInteger(ByVal TreeView1 As TreeView) As Integer

        Try

            If TreeView1.SelectedNode IsNot Nothing Then
                Return Convert.ToInt32(TreeView1.SelectedNode.Tag)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        'return -1 if none selected
        Return -1

    End Function

    ''' <summary>
    ''' RemoveByKey works on the root collection only, so a child node with this name stays in the
    ''' tree. Whatever remains selected is then scrolled into view.
    ''' </summary>
    Public Sub TreeViewRemoveNodeByKey(ByVal TreeView1 As TreeView, ByVal KeyToFind As String)

        Try

            TreeView1.Nodes.RemoveByKey(KeyToFind)
            If TreeView1.SelectedNode IsNot Nothing Then
                TreeView1.SelectedNode.EnsureVisible()
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' On an empty tree Nodes(0) throws, and the empty Catch ignores it. The other selection movers
    ''' below handle errors the same way.
    ''' </summary>
    Public Sub TreeViewSelectNodeFirst(ByVal TreeView1 As TreeView)

        Try

            TreeView1.SelectedNode = TreeView1.Nodes(0)
            TreeView1.SelectedNode.EnsureVisible()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Moves only among siblings at the same level. With nothing selected, reading
    ''' SelectedNode.PrevNode throws and the error is ignored.
    ''' </summary>
    Public Sub TreeViewSelectNodePrevious(ByVal TreeView1 As TreeView)

        Try

            If TreeView1.SelectedNode.PrevNode IsNot Nothing Then
                TreeView1.SelectedNode = TreeView1.SelectedNode.PrevNode
                TreeView1.SelectedNode.EnsureVisible()
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same as the previous-node routine, but moves to the next sibling; nothing changes at the
    ''' last sibling.
    ''' </summary>
    Public Sub TreeViewSelectNodeNext(ByVal TreeView1 As TreeView)

        Try

            If TreeView1.SelectedNode.NextNode IsNot Nothing Then
                TreeView1.SelectedNode = TreeView1.SelectedNode.NextNode
                TreeView1.SelectedNode.EnsureVisible()
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Count - 1 is the last root node. On an empty tree the index is -1, the access throws, and
    ''' the error is ignored.
    ''' </summary>
    Public Sub TreeViewSelectNodeLast(ByVal TreeView1 As TreeView)

        Try

            TreeView1.SelectedNode = TreeView1.Nodes((TreeView1.Nodes.Count - 1))
            TreeView1.SelectedNode.EnsureVisible()

        Catch ex As Exception
        End Try

    End Sub

    Public Sub TreeViewSelectNone(ByVal TreeView1 As TreeView)

        Try

            TreeView1.SelectedNode = Nothing

        Catch ex As Exception
        End Try

    End Sub

#End Region 'Delete, select and remove

#Region "Selected node procedures  "

    ''' <summary>
    ''' TreeNode.Expand opens only the selected node itself, not its descendants. With no selection
    ''' the error is ignored.
    ''' </summary>
    Public Sub TreeViewSelectedNodeExpand(ByVal TreeView1 As TreeView)

        Try

            TreeView1.SelectedNode.Expand()

        Catch ex As Exception
        End Try

    End Sub

#End Region 'select node procedures

#Region "Node properties  "

    ''' <summary>
    ''' Changes the text of the first node at any depth with this Name. A missing key shows a
    ''' message box, with no option to suppress it.
    ''' </summary>
    Public Sub TreeViewTextSetByKey(ByVal TreeView1 As TreeView, ByVal KeyToFind As String, ByVal TextStr As String)

        Dim SearchResults() As TreeNode

        Try

            SearchResults = TreeView1.Nodes.Find(KeyToFind, True)

            If SearchResults.Length <= 0 Then
                MsgBox("TreeViewTextSetByKey - node not found, key = " & KeyToFind)
            Else
                SearchResults(0).Text = TextStr
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' A missing key gives back a bracketed marker string that contains the key. An empty string is
    ''' returned only after an exception.
    ''' </summary>
    Public Function TreeViewTextGetByKey(ByVal TreeView1 As TreeView, ByVal KeyToFind As String) As String

        Dim SearchResults() As TreeNode

        Try

            SearchResults = TreeView1.Nodes.Find(KeyToFind, True)

            If SearchResults.Length <= 0 Then
                Return "<node not found, key = " & KeyToFind & ">"
            Else
                Return SearchResults(0).Text
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return String.Empty

    End Function


    Public Function TreeViewNothingSelected(ByVal TreeView1 As TreeView) As Boolean

        'return True if selected node is NOTHING  or there is an error (treeview is nothing due to destructions)

        Try
            Return TreeView1.SelectedNode Is Nothing
        Catch ex As Exception
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Returns quietly for a missing or disposed control; otherwise removes every node at every
    ''' level.
    ''' </summary>
    Public Sub TreeViewClear(ByVal TreeView1 As TreeView)

        Try

            If (TreeView1 Is Nothing) OrElse (TreeView1.IsDisposed) Then
                Exit Sub
            End If

            TreeView1.Nodes.Clear()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the key to select after the current selection is deleted: the next sibling, else the
    ''' previous sibling, else the parent, else an empty string. For example, with siblings A, B, C,
    ''' selecting B gives "C", selecting C gives "B", and an only child gives its parent's name. It
    ''' must be called before the node is removed, because it reads the neighbours of SelectedNode.
    ''' </summary>
    Public Function TreeViewGetKeyAfterDelete(ByVal TreeView1 As TreeView) As String

        Try

            With TreeView1
                If .SelectedNode IsNot Nothing Then

                    With .SelectedNode

                        If .NextNode IsNot Nothing Then
                            Return .NextNode.Name
                        End If

                        If .PrevNode IsNot Nothing Then
                            Return .PrevNode.Name
                        End If

                        If .Parent IsNot Nothing Then
                            Return .Parent.Name
                        End If

                    End With
                End If
            End With

        Catch ex As Exception
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Depth-first search that checks the starting node before its children, using an exact
    ''' case-sensitive text compare, and returns the first match or Nothing. It starts from a node,
    ''' not the TreeView, so searching the whole tree means calling it once for each root.
    ''' </summary>
    Public Function TreeViewFindNodeByText(ByVal ParentNode As TreeNode, ByVal TextToFind As String) As TreeNode


        Dim FoundNode As TreeNode
        Dim ChildNode As TreeNode

        Try

            'ASSUMES NODE TEXT CONTAINS MATCH STRING EXACT COMPARE
            If ParentNode.Text.Equals(TextToFind) Then
                'return node when match is found
                Return ParentNode
            End If

            'loop over all child nodes 
            For Each ChildNode In ParentNode.Nodes

                'recursive call
                FoundNode = TreeViewFindNodeByText(ChildNode, TextToFind)

                If FoundNode IsNot Nothing Then
                    Return FoundNode 'Return up the chain
                End If

            Next


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns -1 when nothing is selected, when the Tag is Nothing, or when the Tag text is empty.
    ''' Otherwise it returns ValInt32 of the tag text.
    ''' </summary>
    Public Function TreeViewSelectedNodeGetUniqueId(ByVal TreeView1 As TreeView) As Integer

        Dim TagStr As String

        Try

            'ASSUMES ID is first object in comma-separated list
            If TreeViewNothingSelected(TreeView1) Then
                ' Exit Try skips to the end of the Try block, so control reaches the final Return
                ' -1.
                Exit Try
            End If

            If TreeView1.SelectedNode.Tag IsNot Nothing Then
                TagStr = TreeView1.SelectedNode.Tag.ToString

                If TagStr.Length > 0 Then
                    Return ValInt32(TagStr)
                End If
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return -1

    End Function

#End Region 'Node properties

#Region "Tree management  "

    ''' <summary>
    ''' Removes every root node that has no children; nodes below the root level are not examined.
    ''' </summary>
    Public Sub TreeViewDeleteAllRootNodesWithoutChildren(ByVal TreeView1 As TreeView)

        Dim Index As Integer

        Try

            With TreeView1.Nodes
                Index = -1
                Do While Index < (.Count - 1)
                    Index += 1
                    If .Item(Index).FirstNode Is Nothing Then
                        .Item(Index).Remove()
                        ' Remove shifts the later roots down one slot, so the index is stepped
                        ' back and the same slot is tested again. For example, with roots A and B
                        ' as leaves and C having a child: A is removed at index 0, then B, now at
                        ' index 0, is removed, then C at index 0 is kept. Without the step back, B
                        ' would be skipped. Count is read again on every pass.
                        Index -= 1
                    End If
                Loop
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub TreeViewSelectedNodeMakeVisible(ByVal TreeView1 As TreeView)

        Try

            If TreeView1.SelectedNode Is Nothing Then
                Exit Try
            End If

            TreeView1.SelectedNode.EnsureVisible()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region 'Tree management

#Region "Graphic node properties  "

    ''' <summary>
    ''' Sets the text colour of the first node at any depth with this Name; a missing key shows a
    ''' message box.
    ''' </summary>
    Public Sub TreeViewForeColorSetByKey(ByVal TreeView1 As TreeView, ByVal KeyToFind As String, ByVal ForeColor As Color)

        Dim SearchResults() As TreeNode

        Try

            SearchResults = TreeView1.Nodes.Find(KeyToFind, True)

            If SearchResults.Length <= 0 Then
                MsgBox("TreeViewForeColorSetByKey - node not found, key = " & KeyToFind)
            Else
                SearchResults(0).ForeColor = ForeColor
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Background-colour counterpart of TreeViewForeColorSetByKey, with the same lookup and the
    ''' same message on a missing key.
    ''' </summary>
    Public Sub TreeViewBackColorSetByKey(ByVal TreeView1 As TreeView, ByVal KeyToFind As String, ByVal BackColor As Color)

        Dim SearchResults() As TreeNode

        Try

            SearchResults = TreeView1.Nodes.Find(KeyToFind, True)

            If SearchResults.Length <= 0 Then
                MsgBox("TreeViewBackColorSetByKey - node not found, key = " & KeyToFind)
            Else
                SearchResults(0).BackColor = BackColor
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Assigns NodeFont to the first matching node, which changes how that node alone is drawn.
    ''' </summary>
    Public Sub TreeViewNodeFontSetByKey(ByVal TreeView1 As TreeView, ByVal KeyToFind As String, ByVal NewFont As Font)

        Dim SearchResults() As TreeNode

        Try

            SearchResults = TreeView1.Nodes.Find(KeyToFind, True)

            If SearchResults.Length <= 0 Then
                MsgBox("TreeViewBackColorSetByKey - node not found, key = " & KeyToFind)
            Else
                SearchResults(0).NodeFont = NewFont
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    'modified 13-Jan-2011 bounds check on ImageIndex during ReconcileSelectedNodeWithCurrent
    Public Sub TreeViewImageSetByKey(ByVal TreeView1 As TreeView, ByVal KeyToFind As String, ByVal ImageIndex As Integer)

        Dim SearchResults() As TreeNode

        Try

            SearchResults = TreeView1.Nodes.Find(KeyToFind, True)

            If SearchResults.Length <= 0 Then
                MsgBox("TreeViewImageSetByKey - node not found, key = " & KeyToFind)
            Else
                With SearchResults(0)
                    ' A negative index is ignored and the node keeps its current images. Otherwise
                    ' the node uses the same image whether selected or not.
                    If ImageIndex >= 0 Then
                        .ImageIndex = ImageIndex
                        .SelectedImageIndex = ImageIndex
                    End If
                End With
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region 'Graphic nodes

#Region "tree export for external viewing - print and excel  "

    ''' <summary>
    ''' Returns the whole tree as text, one node per line in depth-first order, indented by two
    ''' spaces per level. For example, root "A" with child "B" and grandchild "C" gives "A", "  B"
    ''' and "    C" on separate lines.
    ''' </summary>
    Public Function TreeViewExport(ByVal TreeView1 As TreeView) As String

        Return WriteTreeView(TreeView1.Nodes, "")

    End Function

    ''' <summary>
    ''' An empty collection returns an empty string, which ends the recursion. Tags and names are
    ''' not written, only Text.
    ''' </summary>
    Private Function WriteTreeView(ByVal NodeCollection As System.Windows.Forms.TreeNodeCollection, ByVal indentation As String) As String

        Dim NextIndentation As String
        Dim Node As TreeNode
        Dim str As New System.Text.StringBuilder
        Dim Index As Integer

        NextIndentation = indentation & "  "

        For Index = 0 To NodeCollection.Count - 1
            'indent the name of the node.
            str.Append(indentation)
            Node = NodeCollection(Index)
            str.AppendLine(Node.Text)
            'for each node in the collection, recurse into it.
            str.Append(WriteTreeView(Node.Nodes, NextIndentation))
        Next

        Return str.ToString()

    End Function

    ''' <summary>
    ''' Sends WM_HSCROLL with request code 6 and zero lParam straight to the control's window
    ''' handle. The return value is only stored.
    ''' </summary>
    Public Sub TreeViewScrollFarLeft(ByVal TreeView1 As TreeView)

        Const WM_HSCROLL As Integer = &H114
        Dim SBAR_VERT As Integer = 6
        Dim mRet As Integer

        mRet = NativeMethods.SendMessageByVal(TreeView1.Handle, WM_HSCROLL, SBAR_VERT, 0)

    End Sub

#End Region 'tree export

#Region "Recursive Find and Expand tree  "

    ''' <summary>
    ''' Compares the string form of each Tag ordinally, ignoring case, and searches depth-first from
    ''' the starting node. Nodes without a Tag are not matched, but their children are still
    ''' searched. Integer tags from the Add routines compare as decimal text, such as "42".
    ''' </summary>
    Public Function TreeViewFindNodeByTag(ByVal ParentNode As TreeNode, ByVal TagTextToFind As String) As TreeNode

        'testing 0309 visual event
        Dim FoundNode As TreeNode
        Dim ChildNode As TreeNode

        Try

            'ASSUMES NODE TAG CONTAINS MATCH STRING
            If ParentNode.Tag IsNot Nothing Then
                If ParentNode.Tag.ToString.Equals(TagTextToFind, StringComparison.OrdinalIgnoreCase) Then
                    Return ParentNode
                End If
            End If

            'loop over all child nodes 
            For Each ChildNode In ParentNode.Nodes

                'recursive call
                FoundNode = TreeViewFindNodeByTag(ChildNode, TagTextToFind)

                If FoundNode IsNot Nothing Then
                    Return FoundNode
                End If

            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return Nothing

    End Function

    Public Function TreeViewFindNodeByName(ByVal ParentNode As TreeNode, ByVal NameTextToFind As String) As TreeNode

        'testing 0309 visual event
        Dim FoundNode As TreeNode
        Dim ChildNode As TreeNode

        Try


            ' A Nothing start node shows a message box and leads to Nothing being returned.
            If ParentNode Is Nothing Then
                MsgBox("TreeViewFindNodeByName - ParentNode Is Nothing")
                Exit Try
            End If

            'ASSUMES NODE NAME MATCHES STRING, CASE IGNORED
            If ParentNode.Name IsNot Nothing Then
                ' Nodes with an empty name never match, so an empty NameTextToFind cannot select
                ' one of them.
                If Not String.IsNullOrEmpty(ParentNode.Name) Then
                    If ParentNode.Name.Equals(NameTextToFind, StringComparison.OrdinalIgnoreCase) Then
                        Return ParentNode
                    End If
                End If
            End If

            'loop over all child nodes 
            For Each ChildNode In ParentNode.Nodes

                'recursive call
                FoundNode = TreeViewFindNodeByName(ChildNode, NameTextToFind)

                If FoundNode IsNot Nothing Then
                    Return FoundNode
                End If

            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


        Return Nothing

    End Function

#End Region 'Recursive Find and Expand Nodes

#Region "Private Api calls  "

    ''' <summary>
    ''' Holds the user32 declaration. The private constructor stops the class from being
    ''' instantiated.
    ''' </summary>
    Friend NotInheritable Class NativeMethods

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Binds to the ANSI SendMessageA entry point, passing the handle, the message and both
        ''' parameters by value as 32-bit integers.
        ''' </summary>
        Friend Declare Ansi Function SendMessageByVal Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    End Class

#End Region 'Private Api calls

#End Region 'TreeView


End Module


End Namespace
