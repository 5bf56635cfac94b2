' Checks the Jet database at garmeRo_DB for three tables and rebuilds or extends them so that each
' has the columns the program expects. Each routine follows the same path: it shows a status line
' on frmInfo, opens an ADODB connection, binds an ADOX catalog to it, looks up its table by name,
' and then either checks that table's columns or creates the table from scratch. The connection,
' catalog, table, key, column and FoundField flag are module-level objects shared by all three
' routines and by their recursive calls, so each routine builds fresh instances before using them.
Imports System.Data.OleDb
Partial Module mCheckgarmeRoDB
    ''' <summary>
    ''' Treats QueueDetail_Table as all-or-nothing: if any expected column is missing, the table is
    ''' dropped with its rows and rebuilt, so adding a column here also means adding the same name
    ''' to the creation branch.
    ''' </summary>
    Private Sub Check_QueueDetail_Table()
        frmInfo.bezInfo.Text = "Checking Queue Detail Table"
        frmInfo.bezInfo.Refresh()
        ' FoundField is shared module state, so it is cleared here because a True left by an
        ' earlier check would hide a missing column.
        FoundField = False

        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection
        ' The -1 options argument is adOptionUnspecified; the State test below opens the
        ' connection a second time with its stored connection string if it is still closed (0).
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & _
                       ";Jet OLEDB:Database Password=<DB_PASSWORD>", "", "", -1)
        If oConn.State = 0 Then oConn.Open()

        cat.ActiveConnection = oConn

        ' The table created above is discarded, and Nothing serves as the "not found" marker that
        ' the name search below replaces only on a match.
        objTable = Nothing

        ' The catalog is scanned by name because indexing cat.Tables with an absent name would
        ' raise an error instead of returning Nothing.
        For Each i As Object In cat.Tables
            If i.Name = "QueueDetail_Table" Then
                objTable = cat.Tables("QueueDetail_Table")
                Exit For
            End If
        Next

        ' Each check below resets FoundField before the next column, so a failure is always tied
        ' to the column just searched for.
        If objTable IsNot Nothing Then
            For Each itm As Object In objTable.Columns
                If itm.Name = "ID" Then FoundField = True : Exit For
            Next
            ' The connection is closed before recursing because the recursive call opens a new one
            ' into the same shared variables; with the table now gone, that call takes the
            ' creation branch, so recursion goes only one level deep. For example, a table holding
            ' ID, QueueName and Extension but no QueueAgent passes three checks, fails the fourth,
            ' and comes back empty with all five columns.
            If FoundField = False Then cat.Tables.Delete("QueueDetail_Table") : oConn.Close() : Check_QueueDetail_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "QueueName" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("QueueDetail_Table") : oConn.Close() : Check_QueueDetail_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "Extension" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("QueueDetail_Table") : oConn.Close() : Check_QueueDetail_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "QueueAgent" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("QueueDetail_Table") : oConn.Close() : Check_QueueDetail_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "Priority" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("QueueDetail_Table") : oConn.Close() : Check_QueueDetail_Table() : Exit Sub
            FoundField = False
        Else ' create table and key
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "QueueDetail_Table"
            col = New ADOX.Column
            col.Name = "ID"
            col.Type = ADOX.DataTypeEnum.adInteger
            ' ParentCatalog must be set before the provider-specific Properties collection can be
            ' used, so it has to come before the AutoIncrement assignment.
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar)
            ' Text widths are character limits: 20 for the queue name, 6 for the extension and 25
            ' for the agent.
            objTable.Columns.Append("QueueName", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Extension", ADOX.DataTypeEnum.adVarWChar, 6)
            objTable.Columns.Append("QueueAgent", ADOX.DataTypeEnum.adVarWChar, 25)
            objTable.Columns.Append("Priority", ADOX.DataTypeEnum.adSmallInt)
            ' make table primary key
            TableKey.Name = "Primary Key"
            ' The key names the ID column that was appended above, so both names must change
            ' together.
            TableKey.Columns.Append("ID", ADOX.DataTypeEnum.adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)
            ' append table
            cat.Tables.Append(objTable)
        End If
        ' This close is reached only on the paths that did not recurse; the recursive branches
        ' close and exit on their own.
        oConn.Close()
    End Sub
    ''' <summary>
    ''' Unlike the other two routines, this one drops the table only when the DNu key column is
    ''' missing and otherwise adds missing columns in place, so existing call records survive the
    ''' upgrade.
    ''' </summary>
    Private Sub Check_RecordAllCalls_Table()
        frmInfo.bezInfo.Text = "Checking RecordAllCalls Table"
        frmInfo.bezInfo.Refresh()
        FoundField = False

        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & _
        ";Jet OLEDB:Database Password=<DB_PASSWORD>", "", "", -1)
        If oConn.State = 0 Then oConn.Open()

        cat.ActiveConnection = oConn

        objTable = Nothing

        For Each i As Object In cat.Tables
            If i.Name = "RecordAllCalls_Table" Then
                objTable = cat.Tables("RecordAllCalls_Table")
                Exit For
            End If
        Next

        If objTable IsNot Nothing Then
            For Each itm As Object In objTable.Columns
                If itm.Name = "DNu" Then FoundField = True : Exit For
            Next
            ' A missing DNu means the key column is gone, which cannot be patched by appending, so
            ' the table is rebuilt through the same one-level recursion used in the other
            ' routines.
            If FoundField = False Then cat.Tables.Delete("RecordAllCalls_Table") : oConn.Close() : Check_RecordAllCalls_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "CallIdentifyer" Then FoundField = True : Exit For
            Next
            ' Appending to a table already in the catalog alters the stored table directly; a
            ' table lacking only CallTo, for example, gains a 20-character text column and keeps
            ' its rows.
            If FoundField = False Then objTable.Columns.Append("CallIdentifyer", ADOX.DataTypeEnum.adInteger)
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "CallFrom" Then FoundField = True : Exit For
            Next
            If FoundField = False Then objTable.Columns.Append("CallFrom", ADOX.DataTypeEnum.adVarWChar, 20)
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "CallTo" Then FoundField = True : Exit For
            Next
            If FoundField = False Then objTable.Columns.Append("CallTo", ADOX.DataTypeEnum.adVarWChar, 20)
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "CallDate" Then FoundField = True : Exit For
            Next
            If FoundField = False Then objTable.Columns.Append("CallDate", ADOX.DataTypeEnum.adDate)
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "CallStartTime" Then FoundField = True : Exit For
            Next
            If FoundField = False Then objTable.Columns.Append("CallStartTime", ADOX.DataTypeEnum.adDate)
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "CallEndTime" Then FoundField = True : Exit For
            Next
            If FoundField = False Then objTable.Columns.Append("CallEndTime", ADOX.DataTypeEnum.adDate)
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "Duration" Then FoundField = True : Exit For
            Next
            ' Duration is kept as a date/time value, matching the creation branch below, so both
            ' branches must use the same type for a fresh database and an upgraded one to agree.
            If FoundField = False Then objTable.Columns.Append("Duration", ADOX.DataTypeEnum.adDate)
            FoundField = False
        Else ' create table and key
            ' The creation branch must list every column the upgrade branch checks, with the same
            ' types and sizes.
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "RecordAllCalls_Table"
            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            ' The column object carries its own integer type and AutoIncrement setting, which were
            ' set above.
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar)
            objTable.Columns.Append("CallIdentifyer", ADOX.DataTypeEnum.adInteger)
            objTable.Columns.Append("CallFrom", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("CallTo", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("CallDate", ADOX.DataTypeEnum.adDate)
            objTable.Columns.Append("CallStartTime", ADOX.DataTypeEnum.adDate)
            objTable.Columns.Append("CallEndTime", ADOX.DataTypeEnum.adDate)
            objTable.Columns.Append("Duration", ADOX.DataTypeEnum.adDate)

            ' make table primary key
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", ADOX.DataTypeEnum.adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)
            ' append table
            cat.Tables.Append(objTable)
        End If
        ' Only this routine clears the shared objects afterwards; the other two leave them holding
        ' the closed connection and catalog.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub

    ''' <summary>
    ''' Follows the all-or-nothing rule of Check_QueueDetail_Table: any of the six expected columns
    ''' missing causes a drop and rebuild, and existing ring group rows are lost.
    ''' </summary>
    Private Sub Check_RingGroups_Table()
        frmInfo.bezInfo.Text = "Checking RingGroups Table"
        frmInfo.bezInfo.Refresh()
        FoundField = False

        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & _
                       ";Jet OLEDB:Database Password=<DB_PASSWORD>", "", "", -1)
        If oConn.State = 0 Then oConn.Open()

        cat.ActiveConnection = oConn

        objTable = Nothing

        For Each i As Object In cat.Tables
            If i.Name = "RingGroups_Table" Then
                objTable = cat.Tables("RingGroups_Table")
                Exit For
            End If
        Next

        ' The six checks run in the same order as the creation branch appends the columns, and the
        ' first missing one ends the routine through the recursive rebuild.
        If objTable IsNot Nothing Then
            For Each itm As Object In objTable.Columns
                If itm.Name = "ID" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("RingGroups_Table") : oConn.Close() : Check_RingGroups_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "RingGroupName" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("RingGroups_Table") : oConn.Close() : Check_RingGroups_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "Extension" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("RingGroups_Table") : oConn.Close() : Check_RingGroups_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "Name" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("RingGroups_Table") : oConn.Close() : Check_RingGroups_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "Priority" Then FoundField = True : Exit For
            Next
            If FoundField = False Then cat.Tables.Delete("RingGroups_Table") : oConn.Close() : Check_RingGroups_Table() : Exit Sub
            FoundField = False
            For Each itm As Object In objTable.Columns
                If itm.Name = "ProcessMode" Then FoundField = True : Exit For
            Next
            ' ProcessMode is the last column checked, so a table built before it existed still
            ' passes every earlier check and is rebuilt here.
            If FoundField = False Then cat.Tables.Delete("RingGroups_Table") : oConn.Close() : Check_RingGroups_Table() : Exit Sub
            FoundField = False
        Else ' create table and key
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "RingGroups_Table"
            col = New ADOX.Column
            col.Name = "ID"
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar)
            objTable.Columns.Append("RingGroupName", ADOX.DataTypeEnum.adVarWChar, 20)
            ' Extension is 10 characters wide here but 6 in QueueDetail_Table, so values copied
            ' between the two tables may not fit.
            objTable.Columns.Append("Extension", ADOX.DataTypeEnum.adVarWChar, 10)
            objTable.Columns.Append("Name", ADOX.DataTypeEnum.adVarWChar, 25)
            objTable.Columns.Append("Priority", ADOX.DataTypeEnum.adSmallInt)
            ' ProcessMode holds at most two characters.
            objTable.Columns.Append("ProcessMode", ADOX.DataTypeEnum.adVarWChar, 2)
            ' make table primary key
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("ID", ADOX.DataTypeEnum.adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)
            ' append table
            cat.Tables.Append(objTable)
        End If
        ' The shared objects are left assigned after this close, as in Check_QueueDetail_Table.
        oConn.Close()
    End Sub

End Module
