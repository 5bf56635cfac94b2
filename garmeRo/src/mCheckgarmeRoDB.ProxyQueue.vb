Imports ADOX
Partial Module mCheckgarmeRoDB

#Region "STEP 5 CHECK Proxy_TABLE"
    ''' <summary>
    ''' Makes sure Proxy_Table exists. DNu and ProxyID are required: if either is missing, the table
    ''' is dropped with all its rows and rebuilt. Any other missing column is added in place, so
    ''' existing rows are kept.
    ''' </summary>
    Private Sub Check_Proxy_Table()
        ' The label is repainted at once so the step name shows before the schema work below
        ' starts, even though that work runs without returning to the form.
        frmInfo.bezInfo.Text = "Checking Proxy Table"
        frmInfo.bezInfo.Refresh()
        ' FoundField is shared by every search below and is only ever set to True, so it has to be
        ' reset before each column check.
        FoundField = False

        ' cat, objTable, col, TableKey and FoundField are module-level fields that the other table
        ' checks also use. They are built fresh here, so nothing from an earlier check is carried
        ' into this one.
        cat = New ADOX.Catalog()
        objTable = New ADOX.Table()
        mMain.oConn = New ADODB.Connection

        ' The Jet 4.0 provider opens the database file whose path is in garmeRo_DB. The Jet
        ' OLEDB:Database Password property supplies the file's password in the same string.
        mMain.oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")

        ' If the first Open left the connection closed, this retries using the connection string
        ' it already holds.
        If mMain.oConn.State = ADODB.ObjectStateEnum.adStateClosed Then mMain.oConn.Open()

        ' The catalog reads and changes the schema through this connection, so it must be set
        ' before cat.Tables is read.
        cat.ActiveConnection = mMain.oConn

        ' Nothing now means "not found". The Table made above is dropped so that only the search
        ' decides between repairing and creating.
        objTable = Nothing

        ' Each table name is compared in turn. Asking cat.Tables directly for a name that is not
        ' there raises an error instead of giving Nothing.
        For Each t In cat.Tables
            If t.Name = "Proxy_Table" Then
                ' objTable now refers to the catalog's own table, so the Append calls below change
                ' the stored table rather than a copy in memory.
                objTable = cat.Tables("Proxy_Table")
                Exit For
            End If
        Next t

        If Not objTable Is Nothing Then

            ' Only names are compared. A column with the right name but the wrong type or size is
            ' kept as it is.
            For Each c In objTable.Columns
                If c.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                cat.Tables.Delete("Proxy_Table")
                mMain.oConn.Close()
                ' After the drop, the new call opens its own connection, finds no Proxy_Table and
                ' takes the create branch. Exit Sub is required because that call ends by setting
                ' oConn, objTable and cat to Nothing, so continuing here would use empty
                ' references.
                Call Check_Proxy_Table()
                Exit Sub
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "ProxyID" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            ' A missing ProxyID is handled like a missing DNu: the whole table and all its rows
            ' are rebuilt.
            If FoundField = False Then

                cat.Tables.Delete("Proxy_Table")
                mMain.oConn.Close()
                Call Check_Proxy_Table()
                Exit Sub
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "ProxyName" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                ' Appending to a table that already belongs to the catalog changes the database
                ' file directly. The rows already in the table stay.
                objTable.Columns.Append("ProxyName", ADOX.DataTypeEnum.adVarWChar, 30)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "AuthUser" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                objTable.Columns.Append("AuthUser", ADOX.DataTypeEnum.adVarWChar, 30)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "Password" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                ' Password gets 100 characters, far more than the 30 of AuthUser, so long secrets
                ' fit without truncation.
                objTable.Columns.Append("Password", ADOX.DataTypeEnum.adVarWChar, 100)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "Codec" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                objTable.Columns.Append("Codec", ADOX.DataTypeEnum.adVarWChar, 5)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "IncallTo" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                objTable.Columns.Append("IncallTo", ADOX.DataTypeEnum.adVarWChar, 20)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "IncallType" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                ' IncallType holds a single character, which allows a one-letter code only.
                objTable.Columns.Append("IncallType", ADOX.DataTypeEnum.adVarWChar, 1)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "ProxyIP" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                objTable.Columns.Append("ProxyIP", ADOX.DataTypeEnum.adVarWChar, 15)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "DomainRealm" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                objTable.Columns.Append("DomainRealm", ADOX.DataTypeEnum.adVarWChar, 15)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "ProxyPort" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                objTable.Columns.Append("ProxyPort", ADOX.DataTypeEnum.adVarWChar, 15)
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "LineType" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                ' adBoolean is a fixed-size type, so the size argument is 0.
                objTable.Columns.Append("LineType", ADOX.DataTypeEnum.adBoolean, 0)
            End If
            ' The final reset leaves FoundField False when the sub ends, so the next check starts
            ' from a known value.
            FoundField = False

        Else
            'Create all Columns 
            objTable = New ADOX.Table()
            ' The new table and key exist only in memory until cat.Tables.Append writes them.
            ' Columns and key must all be added before that call.
            TableKey = New ADOX.Key()

            objTable.Name = "Proxy_Table"

            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = ADOX.DataTypeEnum.adInteger
            ' ParentCatalog must be set before provider properties such as AutoIncrement can be
            ' read or written.
            col.ParentCatalog = cat
            ' With AutoIncrement, Jet fills DNu itself for each new row, so inserts do not supply
            ' it.
            col.Properties("AutoIncrement").Value = True
            ' col already carries its name and the adInteger type, so the type and size passed
            ' here do not turn DNu into a text column.
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar, 0)
            objTable.Columns.Append("ProxyID", ADOX.DataTypeEnum.adInteger, 0)
            objTable.Columns.Append("ProxyName", ADOX.DataTypeEnum.adVarWChar, 30)
            objTable.Columns.Append("AuthUser", ADOX.DataTypeEnum.adVarWChar, 30)
            objTable.Columns.Append("Password", ADOX.DataTypeEnum.adVarWChar, 100)
            objTable.Columns.Append("Codec", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("IncallTo", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("IncallType", ADOX.DataTypeEnum.adVarWChar, 1)
            objTable.Columns.Append("ProxyIP", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("DomainRealm", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("ProxyPort", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("LineType", ADOX.DataTypeEnum.adBoolean, 0)
            TableKey.Name = "Primary Key"
            ' The key column is named as a string and must match a column already appended to
            ' objTable, here DNu.
            TableKey.Columns.Append("DNu", , 0)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            ' This single Append creates the table, all twelve columns and the primary key in the
            ' database file.
            cat.Tables.Append(objTable)
        End If
        ' Each step opens and closes its own connection and catalog, so no schema state is carried
        ' from one step to the next.
        mMain.oConn.Close()
        ' Clearing the shared fields releases the COM objects. It also means a caller that
        ' continues after a nested call would find them empty.
        mMain.oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub
#End Region
#Region "STEP 5 CHECK Queue_TABLE"
    ''' <summary>
    ''' Makes sure Queue_Table exists. Here every column is required: if any one is missing, the
    ''' table is dropped with all its rows and rebuilt, and nothing is added in place.
    ''' </summary>
    Private Sub Check_Queue_Table()
        ' Queue_Table is checked the same way as Proxy_Table, but every column is treated as
        ' required.
        frmInfo.bezInfo.Text = "Checking Queue Table"
        frmInfo.bezInfo.Refresh()
        FoundField = False

        ' These fresh objects replace whatever the Proxy_Table check left in the shared fields.
        cat = New ADOX.Catalog()
        objTable = New ADOX.Table()
        mMain.oConn = New ADODB.Connection

        mMain.oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")

        If mMain.oConn.State = ADODB.ObjectStateEnum.adStateClosed Then mMain.oConn.Open()

        cat.ActiveConnection = mMain.oConn

        ' A Nothing result from the search below selects the create branch.
        objTable = Nothing

        For Each t In cat.Tables
            If t.Name = "Queue_Table" Then
                objTable = cat.Tables("Queue_Table")
                Exit For
            End If
        Next t

        ' Any missing column below drops the table and recurses. A table with all six names passes
        ' through unchanged.
        If Not objTable Is Nothing Then

            For Each c In objTable.Columns
                If c.Name = "ID" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                ' Dropping deletes every queue row. The nested call then rebuilds an empty table,
                ' and Exit Sub stops this call from touching the cleared fields.
                cat.Tables.Delete("Queue_Table")
                mMain.oConn.Close()
                Call Check_Queue_Table()
                Exit Sub
            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "QueueName" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            ' QueueName, InboundTelNb, ProcessMode, ProcessType and QueueMusicFile each follow the
            ' same drop-and-rebuild rule as ID.
            If FoundField = False Then

                cat.Tables.Delete("Queue_Table")
                mMain.oConn.Close()
                Call Check_Queue_Table()
                Exit Sub

            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "InboundTelNb" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                cat.Tables.Delete("Queue_Table")
                mMain.oConn.Close()
                Call Check_Queue_Table()
                Exit Sub

            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "ProcessMode" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                cat.Tables.Delete("Queue_Table")
                mMain.oConn.Close()
                Call Check_Queue_Table()
                Exit Sub

            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "ProcessType" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                cat.Tables.Delete("Queue_Table")
                mMain.oConn.Close()
                Call Check_Queue_Table()
                Exit Sub

            End If
            FoundField = False

            For Each c In objTable.Columns
                If c.Name = "QueueMusicFile" Then
                    FoundField = True
                    Exit For
                End If
            Next c
            If FoundField = False Then

                cat.Tables.Delete("Queue_Table")
                mMain.oConn.Close()
                Call Check_Queue_Table()
                Exit Sub

            End If
            ' Reset so FoundField is False when the next check starts.
            FoundField = False

        Else
            'Create all Columns 
            objTable = New ADOX.Table()
            TableKey = New ADOX.Key()

            objTable.Name = "Queue_Table"

            col = New ADOX.Column
            col.Name = "ID"
            col.Type = ADOX.DataTypeEnum.adInteger
            ' ParentCatalog must be set before the AutoIncrement property can be used.
            col.ParentCatalog = cat
            ' Jet numbers ID itself, so rows are inserted without it and ID stays unique for the
            ' primary key.
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar, 0)

            objTable.Columns.Append("QueueName", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("InboundTelNb", ADOX.DataTypeEnum.adVarWChar, 25)
            ' adSmallInt has a fixed size, so no size argument is passed.
            objTable.Columns.Append("ProcessMode", ADOX.DataTypeEnum.adSmallInt)
            objTable.Columns.Append("ProcessType", ADOX.DataTypeEnum.adSmallInt)
            ' Jet text columns hold at most 255 characters, so this is the longest path or file
            ' name QueueMusicFile can store.
            objTable.Columns.Append("QueueMusicFile", ADOX.DataTypeEnum.adVarWChar, 255)

            TableKey.Name = "Primary Key"
            ' The primary key is built on ID, the AutoIncrement column appended above.
            TableKey.Columns.Append("ID", , 0)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            ' Appending the table writes all six columns and the key to the database in one step.
            cat.Tables.Append(objTable)
        End If
        ' The connection is closed and the shared fields are cleared, so the next check opens its
        ' own.
        mMain.oConn.Close()
        mMain.oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub
#End Region
End Module
