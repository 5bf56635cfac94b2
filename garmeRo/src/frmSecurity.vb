''' <summary>
''' Shows continents with their countries from ForbiddenCountries_Table, where each country's check
''' box reflects its CallsAllowed column. Loading reads the table sorted by continent and country
''' and builds the two-level tree. Each later check change writes CallsAllowed back for every
''' country under the same continent, and keeps the continent checked while any of its countries is.
''' The click and expand/collapse handlers share bChangeCheckBox, so a click on a node copies its
''' checked state to its children. This happens except on the form's first click and the first click
''' after an expand or collapse.
''' </summary>
Public Class frmSecurity
    Dim SQL As String = ""
    Dim bChangeCheckBox As Boolean = False

    Private Sub frmSecurity_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = mFormColor.mFormBackColor
        Me.GroupBox1.Text = (mLanguage.strCaptionTexts(659))
        Me.btnEditCountries.Text = (mLanguage.strCaptionTexts(507))

        LoadCountryTreeView()
    End Sub

    Private Sub btnEditCountries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditCountries.Click
        frmAddCountry.ShowDialog()
    End Sub

    Private Sub LoadCountryTreeView()
        Dim NodeContinent As String = ""
        Dim NodeCountry As String = ""
        Dim tn As TreeNode
        Dim NodePrefix As String = ""
        Dim NodeCallsAllowed As Boolean = False
        tn = Nothing
        TreeView1.Nodes.Clear()

        Dim treeNode_Continent As TreeNode = Nothing
        Dim treeNode_Country As TreeNode = Nothing
        ' Index of the last continent added. Because rows arrive ordered by continent, each
        ' continent's countries are adjacent. For example, Africa/Egypt, Africa/Kenya, Asia/India
        ' put Egypt and Kenya under node 0 and India under node 1.
        Dim intIndex As Integer = -1

        ForbiddenCountries = New ADODB.Recordset
        SQL = "select * from ForbiddenCountries_Table"
        SQL = SQL + " Order By Continent, Country"
        ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' An empty table skips the loop and leaves the tree empty.
        If ForbiddenCountries.EOF <> True Then


            Do While True

                NodeContinent = ForbiddenCountries.Fields("Continent").Value.ToString
                NodeCountry = ForbiddenCountries.Fields("Country").Value.ToString
                NodePrefix = ForbiddenCountries.Fields("Prefix").Value.ToString

                NodeCallsAllowed = ForbiddenCountries.Fields("CallsAllowed").Value

                ' Country node texts carry the " +prefix" suffix, so this match is normally
                ' against a continent node.
                If FindInTreeview(NodeContinent, TreeView1.Nodes) Is Nothing Then
                    intIndex = intIndex + 1

                    treeNode_Continent = TreeView1.Nodes.Add(NodeContinent)
                    treeNode_Country = New TreeNode(NodeCountry + " +" + NodePrefix)
                    ' Name holds the bare country name, which AfterCheck uses as the key in its
                    ' WHERE clause.
                    treeNode_Country.Name = NodeCountry
                    treeNode_Country.Checked = NodeCallsAllowed
                    TreeView1.Nodes(intIndex).Nodes.Add(treeNode_Country)
                    If NodeCallsAllowed = True Then
                        FindRootNode(treeNode_Country)
                        ' Setting Checked raises AfterCheck even while loading. That handler then
                        ' writes CallsAllowed back for the countries already added under this
                        ' continent.
                        treeNode_Country.Parent.Checked = True
                    End If

                Else
                    treeNode_Country = New TreeNode(NodeCountry + " +" + NodePrefix)
                    treeNode_Country.Name = NodeCountry
                    treeNode_Country.Checked = NodeCallsAllowed
                    TreeView1.Nodes(intIndex).Nodes.Add(treeNode_Country)
                    If NodeCallsAllowed = True Then
                        FindRootNode(treeNode_Country)
                        treeNode_Country.Parent.Checked = True
                    End If
                End If

                ForbiddenCountries.MoveNext()
                If ForbiddenCountries.EOF Then Exit Do


            Loop


        End If
        ForbiddenCountries.Close()

    End Sub
    ''' <summary>
    ''' Searches depth-first with an exact, case-sensitive text comparison. Returns the first match,
    ''' or Nothing when no node matches.
    ''' </summary>
    Public Function FindInTreeview(ByVal strSearch As String, ByVal Nodes As TreeNodeCollection) As TreeNode
        For Each tn As TreeNode In Nodes
            If tn.Text = strSearch Then Return tn
            If tn.Nodes.Count > 0 Then
                Dim tnSub As TreeNode = FindInTreeview(strSearch, tn.Nodes)

                If Not tnSub Is Nothing Then
                    Return tnSub
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Follows Parent links up to the top-level node of the tree.
    ''' </summary>
    Private Function FindRootNode(ByVal treeNode As TreeNode) As TreeNode
        While treeNode.Parent IsNot Nothing
            treeNode = treeNode.Parent
        End While
        Return treeNode
    End Function

    Private Sub TreeView1_BeforeCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse
        bChangeCheckBox = False
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        bChangeCheckBox = False
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim sname As String
        Dim scountry As String
        sname = e.Node.Text.ToString
        scountry = e.Node.Name.ToString

        ' Only when the flag is set does a click copy the clicked node's checked state to all of
        ' its direct children.
        If bChangeCheckBox Then
            If e.Node.Checked Then
                For Each tn As TreeNode In e.Node.Nodes
                    tn.Checked = True
                Next
            Else
                For Each tn As TreeNode In e.Node.Nodes
                    tn.Checked = False
                Next
            End If
        End If

        bChangeCheckBox = True
    End Sub

    Private Sub TreeView1_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        Dim sName As String = ""
        Dim bAnyChecked As Boolean = False

        ' Reacts only to country nodes. Checking a continent has no direct effect on the table,
        ' but the check changes it causes on its children raise this event.
        If e.Node.Parent Is Nothing = False Then
            ' Each sibling's state is written to the table. The continent is checked once a
            ' checked sibling is seen and cleared only before that. So [unchecked, checked] ends
            ' checked, and it ends unchecked only when no sibling is checked.
            For Each tn As TreeNode In e.Node.Parent.Nodes
                If tn.Checked Then
                    bAnyChecked = True
                    FindRootNode(tn)
                    tn.Parent.Checked = True

                    sName = tn.Name
                    ForbiddenCountries = New ADODB.Recordset
                    SQL = "select * from ForbiddenCountries_Table"
                    ' Apostrophes in the country name are doubled so the name stays inside the SQL
                    ' string literal.
                    SQL = SQL + " Where Country = '" + sName.Replace("'", "''") + "'"
                    ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    If ForbiddenCountries.EOF <> True Then
                        ForbiddenCountries.Update()
                        ' Only the first row matching the country name receives the new
                        ' CallsAllowed value.
                        ForbiddenCountries.Fields("CallsAllowed").Value = True
                        ForbiddenCountries.Update()
                    End If
                    ForbiddenCountries.Close()

                Else
                    FindRootNode(tn)
                    If Not bAnyChecked Then tn.Parent.Checked = False
                    sName = tn.Name
                    ForbiddenCountries = New ADODB.Recordset
                    SQL = "select * from ForbiddenCountries_Table"
                    SQL = SQL + " Where Country = '" + sName.Replace("'", "''") + "'"
                    ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    If ForbiddenCountries.EOF <> True Then
                        ForbiddenCountries.Update()
                        ForbiddenCountries.Fields("CallsAllowed").Value = False
                        ForbiddenCountries.Update()
                    End If
                    ForbiddenCountries.Close()
                End If
            Next
        End If

    End Sub
End Class
