' Makes sure two tables with fixed column sets exist in the Access database named by garmeRo_DB,
' reaching it through ADODB and editing its schema through an ADOX catalog. Each routine opens its
' own connection, looks the table up by name and checks its columns by name only, not by type or
' size. If a column is missing, the routine drops the whole table, closes the connection and calls
' itself again; that call no longer finds the table and builds it fresh, so any stored rows are
' lost. The routines share the module-level cat, oConn, objTable, col, TableKey and FoundField
' variables, so they must not run at the same time.
Imports ADOX

Partial Module mCheckgarmeRoDB

    ''' <summary>
    ''' Checks ConfRoom_Table for DNu, RoomName, RoomNb and Password and rebuilds the table if any
    ''' of them is missing.
    ''' </summary>
    Private Sub Check_ConfRoom_Table()

        ' Refresh repaints the status label at once, because the schema work below runs on the
        ' same thread and would otherwise hold up the redraw.
        frmInfo.bezInfo.Text = "Checking ConfRoom Table"
        frmInfo.bezInfo.Refresh()

        ' FoundField is shared with the rest of the module, so it is cleared here rather than
        ' trusted from an earlier call.
        FoundField = False

        cat = New ADOX.Catalog
        objTable = New ADOX.Table

        oConn = New ADODB.Connection
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD") '<-- Sysntax OK

        ' A State of 0 means the connection is closed; the second Open reuses the connection
        ' string already given.
        If oConn.State = 0 Then
            oConn.Open()
        End If

        cat.ActiveConnection = oConn

        ' Starting from Nothing lets the loop below signal whether the table exists: objTable
        ' stays Nothing when no name matches.
        objTable = Nothing

        For Each tbl In cat.Tables
            If tbl.Name = "ConfRoom_Table" Then
                objTable = cat.Tables("ConfRoom_Table")
                Exit For
            End If
        Next

        If objTable IsNot Nothing Then

            ' Each required column gets its own scan, and FoundField is reset after every success.
            ' Example: with DNu and RoomName present but RoomNb absent, the third check drops the
            ' table, and the recursive call goes straight to the Else branch and creates all four
            ' columns.
            For Each fld In objTable.Columns
                If fld.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                ' The connection is closed before the recursive call because that call opens a new
                ' one into the same shared oConn.
                cat.Tables.Delete("ConfRoom_Table")
                oConn.Close()
                Call Check_ConfRoom_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each fld In objTable.Columns
                If fld.Name = "RoomName" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                cat.Tables.Delete("ConfRoom_Table")
                oConn.Close()
                Call Check_ConfRoom_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each fld In objTable.Columns
                If fld.Name = "RoomNb" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                cat.Tables.Delete("ConfRoom_Table")
                oConn.Close()
                Call Check_ConfRoom_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each fld In objTable.Columns
                If fld.Name = "Password" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                cat.Tables.Delete("ConfRoom_Table")
                oConn.Close()
                Call Check_ConfRoom_Table()
                Exit Sub
            Else
                FoundField = False
            End If

        Else

            ' Builds the table from scratch, so the Else branch always yields exactly the four
            ' columns the checks above expect.
            objTable = New ADOX.Table
            TableKey = New ADOX.Key

            objTable.Name = "ConfRoom_Table"

            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = DataTypeEnum.adInteger
            ' ParentCatalog has to be set before the provider-specific AutoIncrement property can
            ' be reached through Properties.
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, DataTypeEnum.adVarWChar, 0)

            ' The lengths 20, 5 and 100 cap the characters each text column can hold.
            objTable.Columns.Append("RoomName", DataTypeEnum.adVarWChar, 20)

            objTable.Columns.Append("RoomNb", DataTypeEnum.adVarWChar, 5)

            objTable.Columns.Append("Password", DataTypeEnum.adVarWChar, 100)

            ' The primary key is the single DNu column, and its auto-increment gives each new row
            ' a unique number.
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
            TableKey.Type = KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            ' Appending to cat.Tables is the step that actually writes the new table into the
            ' database file.
            cat.Tables.Append(objTable)

        End If

        ' Releasing the shared objects leaves the next routine to create its own catalog and
        ' connection.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing

    End Sub

    ''' <summary>
    ''' Applies the same check-or-rebuild cycle to DialPlan_Table, with five required columns
    ''' instead of four.
    ''' </summary>
    Private Sub Check_DialPlan_Table()

        frmInfo.bezInfo.Text = "Checking DialPlan Table"
        frmInfo.bezInfo.Refresh()

        FoundField = False

        cat = New ADOX.Catalog
        objTable = New ADOX.Table

        oConn = New ADODB.Connection

        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD") '<-- Sysntax OK

        If oConn.State = 0 Then
            oConn.Open()
        End If

        cat.ActiveConnection = oConn

        objTable = Nothing

        For Each tbl In cat.Tables
            If tbl.Name = "DialPlan_Table" Then
                objTable = cat.Tables("DialPlan_Table")
                Exit For
            End If
        Next

        ' Any one of DNu, Prefijo, CallPrefix, LineName or Description being absent discards the
        ' existing table and its rows.
        If objTable IsNot Nothing Then

            For Each fld In objTable.Columns
                If fld.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                ' The recursion ends after one level because the table has just been deleted, so
                ' the next call takes the creation branch.
                cat.Tables.Delete("DialPlan_Table")
                oConn.Close()
                Call Check_DialPlan_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each fld In objTable.Columns
                If fld.Name = "Prefijo" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                cat.Tables.Delete("DialPlan_Table")
                oConn.Close()
                Call Check_DialPlan_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each fld In objTable.Columns
                If fld.Name = "CallPrefix" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                cat.Tables.Delete("DialPlan_Table")
                oConn.Close()
                Call Check_DialPlan_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each fld In objTable.Columns
                If fld.Name = "LineName" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                cat.Tables.Delete("DialPlan_Table")
                oConn.Close()
                Call Check_DialPlan_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each fld In objTable.Columns
                If fld.Name = "Description" Then
                    FoundField = True
                    Exit For
                End If
            Next

            If FoundField = False Then
                cat.Tables.Delete("DialPlan_Table")
                oConn.Close()
                Call Check_DialPlan_Table()
                Exit Sub
            Else
                FoundField = False
            End If

        Else

            ' Column order here does not matter to the checks above, which look up each name by
            ' scanning all columns.
            objTable = New ADOX.Table
            TableKey = New ADOX.Key

            objTable.Name = "DialPlan_Table"

            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = DataTypeEnum.adInteger
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, DataTypeEnum.adVarWChar, 0)

            ' The text lengths are 6 for Prefijo, 20 for CallPrefix, 50 for LineName and 20 for
            ' Description.
            objTable.Columns.Append("Prefijo", DataTypeEnum.adVarWChar, 6)

            objTable.Columns.Append("CallPrefix", DataTypeEnum.adVarWChar, 20)

            objTable.Columns.Append("LineName", DataTypeEnum.adVarWChar, 50)

            objTable.Columns.Append("Description", DataTypeEnum.adVarWChar, 20)

            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
            TableKey.Type = KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            cat.Tables.Append(objTable)

        End If

        ' Closing here also follows the creation branch, so every path that does not recurse ends
        ' with the connection closed.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing

    End Sub

End Module
