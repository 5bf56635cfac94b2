' Makes sure three tables of the garmeRo_DB Access database exist with the columns that later code
' expects. It creates any table that is missing and rebuilds any table that lacks a required
' column. Each Check_ procedure opens its own Jet connection, binds an ADOX catalog to it, looks
' the table up by name and then tests each required column name in turn. All three share the
' module fields cat, objTable, oConn, col, TableKey and FoundField, so they must run one after
' another and never overlap. A table that fails a column test is deleted and the procedure calls
' itself; that call then finds no table and creates it fresh with all its columns, so any stored
' rows are lost.
Imports System.Object
Imports ADOX

Imports ADOX.DataTypeEnum

Partial Module mCheckgarmeRoDB

    ''' <summary>
    ''' Verifies that AutOperator_Table holds DNu, InboundTelNb, AutOperatorName and DigitPlayWave.
    ''' Example: if only DigitPlayWave is absent, the first three scans set FoundField and the
    ''' fourth leaves it False. The table is then dropped, and the nested call rebuilds all four
    ''' columns before this call exits.
    ''' </summary>
    Private Sub Check_AutOperator_Table()

        frmInfo.bezInfo.Text = "Checking AutOperator Table"
        ' Refresh repaints the status label at once, so the message shows before the catalog work
        ' below runs.
        frmInfo.bezInfo.Refresh()

        ' Fresh objects on each call replace whatever a previous Check_ procedure left in the
        ' shared fields.
        FoundField = False
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection

        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")

        ' If Open left the connection closed, a second Open without arguments retries with the
        ' connection string already stored on the object.
        If oConn.State = ADODB.ObjectStateEnum.adStateClosed Then oConn.Open()
        cat.ActiveConnection = oConn

        ' Cleared so that Nothing after the loop means the table was not found. The loop compares
        ' names instead of calling Item directly because Item raises an error for a name that is
        ' not in the collection.
        objTable = Nothing

        For Each T In cat.Tables
            If (T.Name = "AutOperator_Table") Then
                objTable = cat.Tables.Item("AutOperator_Table")
                Exit For
            End If
        Next

        ' Only column names are tested. A column of the wrong type or size, or a table with extra
        ' columns, still passes.
        If Not objTable Is Nothing Then 'Look for columns
            For Each c In objTable.Columns
                If (c.Name = "DNu") Then
                    FoundField = True
                    Exit For
                End If
            Next
            ' The connection is closed before the recursive call because the nested call creates
            ' and opens its own connection and catalog in the same shared fields. Exit Sub
            ' afterwards stops this call from continuing with those replaced objects. The
            ' recursion goes only one level deep, since the nested call finds no table and takes
            ' the create branch.
            If FoundField = False Then
                cat.Tables.Delete("AutOperator_Table")
                oConn.Close()
                Check_AutOperator_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "InboundTelNb") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperator_Table")
                oConn.Close()
                Check_AutOperator_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "AutOperatorName") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperator_Table")
                oConn.Close()
                Check_AutOperator_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "DigitPlayWave") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperator_Table")
                oConn.Close()
                Check_AutOperator_Table()
                Exit Sub
            End If

            ' Leaves the shared flag False once every check has succeeded.
            FoundField = False
        Else

            objTable = New ADOX.Table
            TableKey = New ADOX.Key

            objTable.Name = "AutOperator_Table"

            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = adInteger
            ' ADOX needs ParentCatalog set before the provider-specific AutoIncrement property can
            ' be read or written, so this line must come before the next one.
            col.ParentCatalog = cat
            ' Jet then numbers DNu itself on each insert, so code that inserts rows need not
            ' supply it.
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, adVarWChar)

            ' The sizes are maximum character counts for these Unicode text columns.
            objTable.Columns.Append("InboundTelNb", adVarWChar, 15)
            objTable.Columns.Append("AutOperatorName", adVarWChar, 20)
            objTable.Columns.Append("DigitPlayWave", adVarWChar, 255)

            ' The key named "Primary Key" is built on DNu, which makes DNu unique and required.
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            ' Appending to the catalog creates the table in the database; until then objTable is
            ' only an in-memory definition.
            cat.Tables.Append(objTable)

        End If
        ' The catalog and table objects stay in the shared fields after the close; the next Check_
        ' call replaces them.
        oConn.Close()
    End Sub
    ''' <summary>
    ''' Follows the same pattern as Check_AutOperator_Table, for six columns: DNu, AutOperatorName,
    ''' Digit, DigitUser, Op and Description. A missing column anywhere in the sequence drops and
    ''' rebuilds the table.
    ''' </summary>
    Private Sub Check_AutOperatorDetail_Table()

        frmInfo.bezInfo.Text = "Checking AutOperatorDetail Table"
        frmInfo.bezInfo.Refresh()

        FoundField = False
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection

        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")

        If oConn.State = ADODB.ObjectStateEnum.adStateClosed Then oConn.Open()
        cat.ActiveConnection = oConn

        objTable = Nothing

        For Each T In cat.Tables
            If (T.Name = "AutOperatorDetail_Table") Then
                objTable = cat.Tables.Item("AutOperatorDetail_Table")
                Exit For
            End If
        Next

        ' The checks run in the order the columns are created below. The first missing column
        ' triggers the rebuild, so the checks after it are skipped.
        If Not objTable Is Nothing Then 'Look for columns
            For Each c In objTable.Columns
                If (c.Name = "DNu") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperatorDetail_Table")
                oConn.Close()
                Check_AutOperatorDetail_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "AutOperatorName") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperatorDetail_Table")
                oConn.Close()
                Check_AutOperatorDetail_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "Digit") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperatorDetail_Table")
                oConn.Close()
                Check_AutOperatorDetail_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "DigitUser") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperatorDetail_Table")
                oConn.Close()
                Check_AutOperatorDetail_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "Op") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperatorDetail_Table")
                oConn.Close()
                Check_AutOperatorDetail_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "Description") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("AutOperatorDetail_Table")
                oConn.Close()
                Check_AutOperatorDetail_Table()
                Exit Sub
            End If

            FoundField = False
        Else

            objTable = New ADOX.Table
            TableKey = New ADOX.Key

            objTable.Name = "AutOperatorDetail_Table"

            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = adInteger
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, adVarWChar)

            ' AutOperatorName here has the same 20 character limit as in AutOperator_Table.
            objTable.Columns.Append("AutOperatorName", adVarWChar, 20)
            objTable.Columns.Append("Digit", adVarWChar, 6)
            objTable.Columns.Append("DigitUser", adVarWChar, 12)
            objTable.Columns.Append("Op", adVarWChar, 12)
            objTable.Columns.Append("Description", adVarWChar, 20)

            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            cat.Tables.Append(objTable)

        End If
        oConn.Close()
    End Sub
    ''' <summary>
    ''' Follows the same pattern for BlockedIP_Table, whose key column is ID rather than DNu, with
    ''' IP, Date and Time. Unlike the other two checks, it releases the shared objects at the end.
    ''' </summary>
    Private Sub Check_BlockedIP_Table()

        frmInfo.bezInfo.Text = "Checking BlockedIP Table"
        frmInfo.bezInfo.Refresh()

        FoundField = False
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection

        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")

        If oConn.State = ADODB.ObjectStateEnum.adStateClosed Then oConn.Open()
        cat.ActiveConnection = oConn

        objTable = Nothing

        For Each T In cat.Tables
            If (T.Name = "BlockedIP_Table") Then
                objTable = cat.Tables.Item("BlockedIP_Table")
                Exit For
            End If
        Next

        If Not objTable Is Nothing Then 'Look for columns
            For Each c In objTable.Columns
                If (c.Name = "ID") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("BlockedIP_Table")
                oConn.Close()
                Check_BlockedIP_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "IP") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("BlockedIP_Table")
                oConn.Close()
                Check_BlockedIP_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "Date") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("BlockedIP_Table")
                oConn.Close()
                Check_BlockedIP_Table()
                Exit Sub
            End If

            FoundField = False
            For Each c In objTable.Columns
                If (c.Name = "Time") Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("BlockedIP_Table")
                oConn.Close()
                Check_BlockedIP_Table()
                Exit Sub
            End If

            FoundField = False
        Else

            objTable = New ADOX.Table
            TableKey = New ADOX.Key

            objTable.Name = "BlockedIP_Table"

            col = New ADOX.Column
            col.Name = "ID"
            col.Type = adInteger
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, adVarWChar)

            objTable.Columns.Append("IP", adVarWChar, 15)
            ' Date and Time are both Jet date/time columns; only their names, not their type, tell
            ' the two values apart.
            objTable.Columns.Append("Date", adDate)
            objTable.Columns.Append("Time", adDate)

            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("ID", adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            cat.Tables.Append(objTable)

        End If

        ' Setting the fields to Nothing drops the references to the connection, table and catalog
        ' once this last check ends.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub

End Module
