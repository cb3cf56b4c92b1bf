' Holds a tree of keyed, described nodes that can be selected and coloured. The tree is loaded
' from delimited text and shown in a WinForms TreeView. LoadAllChildren builds the tree under the
' node it is called on, using initialize and addChild to attach each node. The selection queries,
' key searches and buildTree then walk the children arrays recursively. Option Compare Text makes
' the string equality tests and InStr searches here case-insensitive. A node must go through
' initialize before its properties, ChildCount or hasParent are used, because they raise error 91
' otherwise.
Option Compare Text

Friend Class DemographicInfo
    
    ''' <summary>
    ''' Set only by initialize; the property accessors, ChildCount and hasParent refuse to run while
    ''' it is False.
    ''' </summary>
    Dim initialized As Boolean

    Dim mvarDescription As String    'local copy
    Dim mvarKey As String    'local copy
    Dim mvarParent As DemographicInfo    'local copy
    ''' <summary>
    ''' A leaf is stored as a one-element array holding Nothing, never as an empty array; IsLeaf and
    ''' ChildCount depend on that shape.
    ''' </summary>
    Dim mvarChildren() As DemographicInfo    'local copy
    Dim mvarSelected As Boolean    'local copy
    ''' <summary>
    ''' Holds an OLE colour integer, which ColorTranslator converts when the node is loaded and when
    ''' it is drawn in the TreeView.
    ''' </summary>
    Dim mvarNodeColor As Integer
    
    Private Sub Class_Initialize_Renamed()
        initialized = False
    End Sub
    
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    
    Public Sub initialize(ByRef key As String, ByRef description As String, ByRef parent As DemographicInfo, ByRef color As Integer)

        mvarKey = key
        mvarDescription = description
        mvarNodeColor = color
        mvarParent = parent
        ' Resets the node to the leaf shape, so initializing a node again drops any children it
        ' had.
        ReDim mvarChildren(0)
        mvarChildren(0) = Nothing
        initialized = True
        
    End Sub
    
    Public Function ChildCount() As Short
        
        If Not initialized Then
            Err.Raise(91, , "Object variable not initialized")
        End If

        If IsLeaf() Then
            ChildCount = 0
        Else
            ' A node with children has no Nothing slot, so the count is the upper bound plus one.
            ChildCount = UBound(mvarChildren) + 1
        End If
        
    End Function
    
    Public Sub deSelectChildren()
        Dim i As Short
        
        ' Clears this node first, then recurses so that every descendant ends up unselected.
        mvarSelected = False
        
        If Not IsLeaf() Then
            For i = 0 To UBound(mvarChildren)
                mvarChildren(i).deSelectChildren()
            Next
        End If
        
    End Sub
    
    Public Function SelectedChildHtml() As String
        Dim selectedChildHtml_Renamed As String
        Dim i As Short
        
        selectedChildHtml_Renamed = ""
        ' The root has no parent, so it never contributes; each selected descendant adds one
        ' indented span, in pre-order with a parent before its children.
        If Me.selected And Not Me.parent Is Nothing Then selectedChildHtml_Renamed = selectedChildHtml_Renamed & Le("<span style='margin-left:20px'>") & description & Le("</span><br />")
        If Not IsLeaf() Then
            For i = 0 To UBound(mvarChildren)
                selectedChildHtml_Renamed = selectedChildHtml_Renamed & mvarChildren(i).SelectedChildHtml()
            Next
        End If
        
        SelectedChildHtml = selectedChildHtml_Renamed
        
    End Function
    
    Public Function exclusiveSelectionCheck() As Boolean
        
        ' True when the leaves under this node are either all selected or all unselected; a mixed
        ' selection gives False.
        exclusiveSelectionCheck = allChildrenSelected Or allChildrenUnselected
        
    End Function
    
    Public Function allChildrenSelected() As Boolean
        Dim i As Short, children_selected As Short
        children_selected = 0
        
        ' A branch child counts only if every leaf beneath it is selected, and the branch's own
        ' selected flag is not read. With two selected leaves and one fully selected branch, the
        ' count reaches 3 and equals ChildCount.
        For i = 0 To UBound(mvarChildren)
            If Not mvarChildren(i).IsLeaf Then
                If mvarChildren(i).allChildrenSelected Then children_selected = children_selected + 1
            Else
                If mvarChildren(i).selected Then children_selected = children_selected + 1
            End If
        Next
        
        allChildrenSelected = (children_selected = ChildCount)
        
    End Function
    
    Public Function allChildrenUnselected() As Boolean
        Dim i As Short, children_unselected As Short
        children_unselected = 0
        
        For i = 0 To UBound(mvarChildren)
            If Not mvarChildren(i).IsLeaf Then
                ' Here the counter tallies children that break the all-unselected state: a
                ' selected leaf, or a branch with any selected leaf below it. The result is
                ' therefore True only when the count is zero.
                If Not mvarChildren(i).allChildrenUnselected Then children_unselected = children_unselected + 1
            Else
                If mvarChildren(i).selected Then children_unselected = children_unselected + 1
            End If
        Next
        
        allChildrenUnselected = (children_unselected = 0)
        
    End Function
    
    Public Function LoadAllChildren(ByRef data As String) As Boolean
        Dim records() As String, p() As String, i As Short
        Dim parent, newChild As DemographicInfo
        
        ' This blank node only seeds the first search: with an empty parent key findLoadNode
        ' returns Nothing without reading it, so the first record's parent key must be empty.
        parent = New DemographicInfo
        ' Records are separated by |, and each must split on ~ into exactly three fields: key,
        ' description and parent key.
        records = Split(data, "|")
        For i = 0 To UBound(records)
            p = Split(records(i), "~")
            If UBound(p) <> 2 Then
                ' A malformed record stops the load with False, and nodes added from earlier
                ' records stay in the tree.
                LoadAllChildren = False
                Exit Function
            End If
            ' The parent is looked up only near the previous record's parent: that node, its
            ' children, then its ancestors. For rows A under root, B under A, C under B and D
            ' under A, C finds B among A's children, and D climbs from B to find A.
            parent = findLoadNode(parent, p(2))
            ' An empty or unfound parent key attaches the record directly under Me.
            If parent Is Nothing Then parent = Me
            newChild = New DemographicInfo
            ' New nodes start black and unselected.
            newChild.initialize(p(0), p(1), parent, ColorTranslator.ToOle(Color.Black))
            parent.addChild(newChild)
        Next

        LoadAllChildren = True
        
    End Function
    
    Public Sub listChildLeaves(ByRef leaves As System.Windows.Forms.ListBox)
        Dim i As Short
        
        If IsLeaf() Then
            ' Leaves whose description begins with Average or Median are skipped; the other leaves
            ' are added in tree order.
            If InStr(mvarDescription.ToUpper, "AVERAGE") <> 1 And InStr(mvarDescription.ToUpper, "MEDIAN") <> 1 Then leaves.Items.Add(mvarDescription)
        Else
            For i = 0 To UBound(mvarChildren)
                mvarChildren(i).listChildLeaves(leaves)
            Next
        End If

    End Sub
    
    Private Function findLoadNode(ByRef node As DemographicInfo, ByRef key As String) As DemographicInfo
        Dim i As Short, c As DemographicInfo
        
        ' An empty key marks a top-level record and returns Nothing, so the caller falls back to
        ' Me.
        If "" = key Then
            findLoadNode = Nothing
        ElseIf node.key = key Then
            findLoadNode = node
        Else
            ' scan immediate children first
            For i = 0 To node.ChildCount - 1
                c = node.Child(i)
                If Not c Is Nothing Then
                    If c.key = key Then
                        findLoadNode = c
                        Exit Function
                    End If
                End If
            Next i
            ' scan ancestry next
            c = node
            ' Walks upward one parent at a time and returns the first ancestor with the key; this
            ' search never reaches cousins or deeper descendants.
            Do While c.hasParent
                c = c.parent
                If c Is Nothing Then
                    findLoadNode = Nothing
                    Exit Function
                End If
                If c.key = key Then
                    findLoadNode = c
                    Exit Function
                End If
            Loop
            
            findLoadNode = Nothing
        End If
    End Function
    
    Public Function SearchNodeText(ByRef key As String) As String
        Dim node, root As DemographicInfo

        node = Me
        ' The search always starts from the root, so any node can resolve a key anywhere in the
        ' tree; an absent key gives an empty string.
        root = GetRoot(node)
        node = root.RecursiveKeySearch(root, key)
        If node Is Nothing Then
            SearchNodeText = ""
        Else
            SearchNodeText = node.description
        End If

    End Function
    
    ''' <summary>
    ''' A depth-first, pre-order search that returns the first node with the key, so when keys are
    ''' duplicated the one reached earliest wins.
    ''' </summary>
    Public Function RecursiveKeySearch(ByRef node As DemographicInfo, ByRef key As String) As DemographicInfo
        Dim i As Short, found As DemographicInfo
        
        If node.key = key Then
            RecursiveKeySearch = node
        Else
            For i = 0 To node.ChildCount - 1
                found = RecursiveKeySearch(node.Child(i), key)
                If Not found Is Nothing Then
                    RecursiveKeySearch = found
                    Exit Function
                End If
            Next
            RecursiveKeySearch = Nothing
        End If
        
    End Function
    
    Public Function allSelectedKeys() As String
        Dim str As String
        str = ""
        ' Only selected leaves contribute, each giving its key followed by a space; branch nodes
        ' just collect from their children. With selected leaves K1 and K3 under one parent, the
        ' result is "K1 K3 ".
        If Me.selected And ChildCount = 0 Then
            allSelectedKeys = key & " "
        Else
            For I As Integer = 0 To ChildCount - 1
                str &= Me.Child(I).allSelectedKeys
            Next
            allSelectedKeys = str
        End If
    End Function
    
    Public Function GetRoot(ByRef node As DemographicInfo) As DemographicInfo
        
        If node.hasParent Then
            GetRoot = GetRoot(node.parent)
        Else
            GetRoot = node
        End If
        
    End Function
    
    Public Function buildTree(ByRef trv As TreeView, ByRef nodeParent As TreeNode) As Boolean
        Dim i As Short, nn As TreeNode
        
        If ChildCount > 0 Then
            ' BeginUpdate and EndUpdate are paired through Finally, so the TreeView is released
            ' even if building a child throws.
            Try
                trv.BeginUpdate()
                If Not nodeParent Is Nothing Then
                    If Not nodeParent.Parent Is Nothing Then
                        ' A node below the top level is made bold once it turns out to have
                        ' children; top-level nodes are created bold already.
                        nodeParent.NodeFont = New System.Drawing.Font(nodeParent.NodeFont, FontStyle.Bold)
                    End If
                End If
                For i = 0 To ChildCount - 1
                    ' Average and median children are left out, together with their whole subtree.
                    If Not Child(i).IsAverageMedian Then
                        ' Each shown child takes this node's colour, which is written back into
                        ' the data, so the starting node's colour spreads to every visible
                        ' descendant.
                        Child(i).nodeColor = Me.nodeColor
                        If nodeParent Is Nothing Then
                            nn = trv.Nodes.Add(Child(i).key, Child(i).description)
                            nn.NodeFont = New System.Drawing.Font("Tahoma", 10.0!, FontStyle.Bold)
                        Else
                            nn = nodeParent.Nodes.Add(Child(i).key, Child(i).description)
                            nn.NodeFont = New System.Drawing.Font("Tahoma", 10.0!)
                        End If
                        nn.ForeColor = ColorTranslator.FromOle(Child(i).nodeColor)
                        nn.Checked = Child(i).selected
                        ' A selected node is expanded together with its parent node, so selected
                        ' entries are visible when the tree opens.
                        If Child(i).selected Then nn.Expand()
                        If Child(i).selected And Not nn.Parent Is Nothing Then nn.Parent.Expand()
                        If Not Child(i).buildTree(trv, nn) Then
                            buildTree = False
                            Exit Function
                        End If
                    End If
                Next
            Finally
                trv.EndUpdate()
            End Try
        End If
        
        buildTree = True
        
    End Function
    
    Public Function IsAverageMedian() As Boolean
        ' InStr returns 1 only when the text starts with the word, so a description that contains
        ' the word later does not count.
        IsAverageMedian = (InStr(mvarDescription.ToUpper, "AVERAGE") = 1 Or InStr(mvarDescription.ToUpper, "MEDIAN") = 1)
    End Function
    
    Public Sub addChild(ByRef child As DemographicInfo)

        ' this version of function redefines children on every add
        
        If ChildCount = 0 Then
            ReDim mvarChildren(0)
            mvarChildren(0) = child
        Else
            ' ReDim Preserve keeps the existing children, and ChildCount is read again afterwards,
            ' so the index lands on the new last slot. With two children, the upper bound goes
            ' from 1 to 2, ChildCount becomes 3, and the child is stored at index 2.
            ReDim Preserve mvarChildren(ChildCount)
            mvarChildren(ChildCount - 1) = child
        End If

    End Sub
    
    Public Function Child(ByRef Index As Short) As DemographicInfo

        ' Indexes past the last child return Nothing instead of raising; on a leaf, every index
        ' from 0 upward gives Nothing.
        If Index > ChildCount - 1 Then
            Child = Nothing
        Else
            Child = mvarChildren(Index)
        End If

    End Function
    
    Public Function IsLeaf() As Boolean

        IsLeaf = (UBound(mvarChildren) = 0 And mvarChildren(0) Is Nothing)

    End Function

    Public Function ToString_Renamed() As String
        ' Gives, for example, "A1: Age Children(3)" for a node with three children.
        ToString_Renamed = mvarKey & ": " & mvarDescription & " Children(" & CStr(ChildCount) & ")"
    End Function

    Public Function hasParent() As Boolean

        If Not initialized Then
            Err.Raise(91, , "Object variable not initialized")
        End If

        ' Only a node whose parent is Nothing returns False, which is where GetRoot stops
        ' climbing.
        hasParent = (Not mvarParent Is Nothing)

    End Function
    
    Public Property parent() As DemographicInfo
        Get

            ' Err.Raise throws, so an uninitialized node fails here instead of returning an unset
            ' value; every accessor below repeats this guard.
            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            parent = mvarParent
            
        End Get
        Set(ByVal value As DemographicInfo)

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            mvarParent = value
            
        End Set
    End Property

    Public Property key() As String
        Get

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            key = mvarKey
            
        End Get
        Set(ByVal value As String)

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            mvarKey = value
            
        End Set
    End Property

    Public Property description() As String
        Get

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            description = mvarDescription
            
        End Get
        Set(ByVal value As String)

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            mvarDescription = value
            
        End Set
    End Property

    Public Property selected() As Boolean
        Get

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            selected = mvarSelected
            
        End Get
        Set(ByVal value As Boolean)

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            mvarSelected = value
            
        End Set
    End Property

    Public Property nodeColor() As Integer
        Get

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            nodeColor = mvarNodeColor
            
        End Get
        Set(ByVal value As Integer)

            If Not initialized Then
                Err.Raise(91, , "Object variable not initialized")
            End If

            mvarNodeColor = value
            
        End Set
    End Property

    
End Class
