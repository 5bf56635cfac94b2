' Checks the schema of two tables in the Jet database at garmeRo_DB through ADOX, and rebuilds a
' table from scratch when it is absent or lacks an expected column. Both procedures follow the
' same path: open an ADODB connection, bind an ADOX catalog to it, and look the table up by name.
' They then either test each required column in turn or create the table with an auto-incrementing
' DNu primary key. A missing column causes the table to be dropped, the connection closed and the
' procedure called again, so the second pass takes the create branch. They share the module-level
' cat, objTable, oConn, col, TableKey and FoundField, so each call overwrites whatever another
' left in them.
Partial Module mCheckgarmeRoDB

    ''' <summary>
    ''' With DeleteTable set, the existing table is dropped and the procedure recurses to build a
    ''' new one; otherwise the table is rebuilt only if it is missing or lacks DNu, Modell or Type.
    ''' Only column names are compared, so a column with another type or size, or an extra column,
    ''' passes unnoticed.
    ''' </summary>
    Public Sub Check_TelModell_Table(ByVal DeleteTable As Boolean)

        frmInfo.bezInfo.Text = "Checking TelModell Table" : frmInfo.bezInfo.Refresh()
        ' FoundField is module-level and may still hold a value from an earlier check, so it is
        ' cleared before the first column search.
        FoundField = False

        cat = New ADOX.Catalog
        objTable = New ADOX.Table

        oConn = New ADODB.Connection
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD") 'select external path DB
        ' State 0 is adStateClosed; the argument-less Open reuses the connection string already
        ' given to the first Open.
        If oConn.State = 0 Then oConn.Open()
        cat.ActiveConnection = oConn

        ' Cleared so that Nothing after the loop means the table does not exist; the name is
        ' matched by scanning cat.Tables because indexing an ADO collection with a missing name
        ' raises an error.
        objTable = Nothing
        For Each tblItem As Object In cat.Tables
            If tblItem.Name = "TelModell_Table" Then
                objTable = cat.Tables("TelModell_Table")
                Exit For
            End If
        Next

        If DeleteTable = True Then
            ' Deletes only when present; the recursive call then finds no table and creates it, so
            ' a forced reset ends with a freshly built table.
            If Not objTable Is Nothing Then cat.Tables.Delete("TelModell_Table")
            ' Closed before recursing because the recursive call assigns a new connection to
            ' oConn; the Exit Sub that follows skips the cleanup below, which the inner call has
            ' already done.
            oConn.Close()
            Check_TelModell_Table("False")
            Exit Sub
        End If

        If Not objTable Is Nothing Then    ' Table exist
            ' Each required column is searched for separately and the first one missing triggers
            ' drop-and-rebuild; for example, a table with DNu and Modell but no Type fails on the
            ' third check and is recreated with all three columns.
            For Each colItem As Object In objTable.Columns
                If colItem.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("TelModell_Table")
                oConn.Close()
                Check_TelModell_Table("False")
                Exit Sub
            Else
                ' Cleared after a hit so the next search starts from False; without it, a later
                ' missing column would be taken as found.
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Modell" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("TelModell_Table")
                oConn.Close()
                Check_TelModell_Table("False")
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Type" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("TelModell_Table")
                oConn.Close()
                Check_TelModell_Table("False")
                Exit Sub
            Else
                FoundField = False
            End If

        Else

            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "TelModell_Table"

            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            ' ParentCatalog is assigned first because provider-specific properties such as
            ' AutoIncrement can only be reached once the column is tied to a catalog.
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar, 0)
            ' Modell and Type are variable-length Unicode text of up to 30 characters.
            objTable.Columns.Append("Modell", ADOX.DataTypeEnum.adVarWChar, 30)
            objTable.Columns.Append("Type", ADOX.DataTypeEnum.adVarWChar, 30)

            TableKey.Name = "Primary Key"
            ' The primary key covers DNu alone.
            TableKey.Columns.Append("DNu", ADOX.DataTypeEnum.adVarWChar, 0)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)
            ' Appending to cat.Tables is what writes the new table to the database file; until
            ' then objTable exists only in memory.
            cat.Tables.Append(objTable)
        End If

        ' Runs on both the existing-table and the newly created path, including the end of a
        ' recursive rebuild.
        AddTelModell()

        ' Reached only by a call that did not recurse; the recursing paths exit earlier and leave
        ' cleanup to the inner call.
        If Not IsNothing(oConn) Then
            If oConn.State = 1 Then oConn.Close()
            oConn = Nothing
            objTable = Nothing
            cat = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same check-or-rebuild sequence as the TelModell procedure, but without a forced-reset
    ''' option, testing DNu, AktLang, ChooseDay and the seven day-name columns in that order.
    ''' </summary>
    Private Sub Check_WeekDays_Table()

        frmInfo.bezInfo.Text = "Checking WeekDays Table" : frmInfo.bezInfo.Refresh()
        FoundField = False

        cat = New ADOX.Catalog
        objTable = New ADOX.Table

        oConn = New ADODB.Connection
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD") 'select external path DB
        If oConn.State = 0 Then oConn.Open()
        cat.ActiveConnection = oConn

        objTable = Nothing
        For Each tblItem As Object In cat.Tables
            If tblItem.Name = "WeekDays_Table" Then
                objTable = cat.Tables("WeekDays_Table")
                Exit For
            End If
        Next

        If Not objTable Is Nothing Then    ' Table exist

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                ' After the drop the recursive call finds no table and takes the create branch,
                ' which ends with AddWeekDays.
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "AktLang" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "ChooseDay" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Monday" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Tuesday" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Wednesday" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Thursday" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Friday" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Saturday" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            For Each colItem As Object In objTable.Columns
                If colItem.Name = "Sunday" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("WeekDays_Table")
                oConn.Close()
                Check_WeekDays_Table()
                Exit Sub
            Else
                FoundField = False
            End If

            ' Reached only when all ten columns were found.
            AddWeekDays()

        Else

            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "WeekDays_Table"

            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            ' As in the TelModell table, ParentCatalog must be set before the AutoIncrement
            ' property is available.
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar, 0)
            ' All nine text columns are variable-length Unicode text of up to 20 characters.
            objTable.Columns.Append("AktLang", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("ChooseDay", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Monday", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Tuesday", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Wednesday", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Thursday", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Friday", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Saturday", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Sunday", ADOX.DataTypeEnum.adVarWChar, 20)

            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", ADOX.DataTypeEnum.adVarWChar, 0)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)
            cat.Tables.Append(objTable)

            ' The freshly created table gets the same AddWeekDays call as an intact existing one.
            AddWeekDays()

        End If

        ' Reached only on the non-recursing paths, where oConn is still the open connection from
        ' this call.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing

    End Sub

End Module
