' Makes sure two tables in the Jet database at garmeRo_DB exist with the expected columns, and
' rebuilds them when they do not. Each method opens its own ADODB connection, binds an ADOX
' catalog to it, looks the table up by name and then checks the column names one at a time using
' the shared FoundField flag. If a required column is missing, the whole table is dropped and the
' method calls itself, so the nested call takes the creation branch. An absent table is built
' column by column with an auto-increment primary key. Both methods share the module-level cat,
' objTable, oConn, col and TableKey variables and set the first three to Nothing when they finish.
Partial Module mCheckgarmeRoDB

    ''' <summary>
    ''' Only column names are compared, so a column with the right name but a different type or size
    ''' passes, and extra columns are left alone. A missing column costs every row in the table,
    ''' because the repair drops and recreates the table instead of adding the column.
    ''' </summary>
    Private Sub Check_ExtLine_Table()
        Dim tbl, Field As Object

        ' Refresh repaints the label immediately, so the status text shows before the blocking
        ' database calls below.
        frmInfo.bezInfo.Text = "Checking ExtLine Table"
        frmInfo.bezInfo.Refresh()
        ' FoundField is module-level and shared with the other check, so it is reset here before
        ' the first column search.
        FoundField = False

        ' These are module-level objects; each check replaces them with fresh instances and clears
        ' them at the end, so nothing carries over from one check to the next.
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection

        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        ' State 0 means closed; the parameterless Open tries again with the connection string kept
        ' from the first call.
        If oConn.State = 0 Then oConn.Open()

        ' Binding the catalog to the open connection makes cat.Tables list the tables of that
        ' database file.
        cat.ActiveConnection = oConn
        'Befindet sich der Tabelleneintrag schon in der Datenbank??
        objTable = Nothing
        ' objTable was just set to Nothing and serves as the not-found marker; scanning the names
        ' first means Tables.Item is only asked for a name that exists.
        For Each tbl In cat.Tables
            If tbl.Name = "ExtLine_Table" Then
                objTable = cat.Tables.Item("ExtLine_Table")
                Exit For
            End If
        Next
        If Not objTable Is Nothing Then
            'Prüfen, ob alle Felder vorhanden sind....
            For Each Field In objTable.Columns
                If Field.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                ' Dropping the table and calling the method again hands the rebuild to the Else
                ' branch of the nested call. Exit Sub is needed afterwards, because the nested
                ' call has already closed oConn and set oConn, cat and objTable to Nothing, so
                ' carrying on here would use Nothing.
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "LineID" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False


            For Each Field In objTable.Columns
                If Field.Name = "LineName" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "UserName" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "AuthUser" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "Password" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "Codec" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                ' Example: a table that lacks only Codec passes the first seven checks and is
                ' dropped here. The nested call then finds no ExtLine_Table and creates all
                ' fifteen columns, empty.
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "DisplayName" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "TelNb" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "IncallTo" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "IncallType" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "Proxy" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "DomainRealm" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "RegOnStartUp" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "LineType" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ExtLine_Table")
                oConn.Close()
                Check_ExtLine_Table()
                Exit Sub
            End If
            FoundField = False

        Else

            ' The columns and the key are assembled on a detached Table object; nothing is written
            ' to the file until cat.Tables.Append at the end.
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "ExtLine_Table"

            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = ADOX.DataTypeEnum.adInteger
            ' ParentCatalog has to be set before the provider-specific AutoIncrement property can
            ' be set on the column.
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            ' DNu becomes a Jet auto-number integer, so new rows receive their key without the
            ' caller supplying one.
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar)

            ' The numbers are maximum character lengths for the text columns; for example,
            ' IncallType holds a single character and Password up to 100.
            objTable.Columns.Append("LineID", ADOX.DataTypeEnum.adInteger)
            objTable.Columns.Append("LineName", ADOX.DataTypeEnum.adVarWChar, 30)
            objTable.Columns.Append("UserName", ADOX.DataTypeEnum.adVarWChar, 30)
            objTable.Columns.Append("AuthUser", ADOX.DataTypeEnum.adVarWChar, 30)
            objTable.Columns.Append("Password", ADOX.DataTypeEnum.adVarWChar, 100)
            objTable.Columns.Append("Codec", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("DisplayName", ADOX.DataTypeEnum.adVarWChar, 30)
            objTable.Columns.Append("TelNb", ADOX.DataTypeEnum.adVarWChar, 30)
            objTable.Columns.Append("IncallTo", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("IncallType", ADOX.DataTypeEnum.adVarWChar, 1)
            objTable.Columns.Append("Proxy", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("DomainRealm", ADOX.DataTypeEnum.adVarWChar, 15)
            ' Apart from DNu, LineID and RegOnStartUp are the only columns that are not text.
            objTable.Columns.Append("RegOnStartUp", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("LineType", ADOX.DataTypeEnum.adVarWChar, 5)

            ' The primary key covers DNu alone, so uniqueness is enforced only on the auto-number
            ' and not on LineID or LineName.
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", ADOX.DataTypeEnum.adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            ' Appending to the catalog creates the finished table in the database file in one
            ' step.
            cat.Tables.Append(objTable)
        End If

        ' Closing and clearing the shared objects leaves nothing open for the next check, which
        ' opens its own connection.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing

    End Sub

    ''' <summary>
    ''' Follows the same scheme as the ExtLine check for a five-column table. A freshly created
    ''' table is followed by a call to AddForbiddenCountries, while an existing table that passes
    ''' every check keeps its rows untouched.
    ''' </summary>
    Private Sub Check_ForbiddenCountries_Table()
        Dim tbl, Field As Object

        frmInfo.bezInfo.Text = "Checking Forbidden Countries Table"
        frmInfo.bezInfo.Refresh()
        ' This reset is needed because the ExtLine check may have left FoundField True.
        FoundField = False

        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection

        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        If oConn.State = 0 Then oConn.Open()

        ' The catalog lookups below depend on this binding, just as in the ExtLine check.
        cat.ActiveConnection = oConn
        'Befindet sich der Tabelleneintrag schon in der Datenbank??
        objTable = Nothing
        For Each tbl In cat.Tables
            If tbl.Name = "ForbiddenCountries_Table" Then
                objTable = cat.Tables.Item("ForbiddenCountries_Table")
                Exit For
            End If
        Next
        If Not objTable Is Nothing Then
            'Prüfen, ob alle Felder vorhanden sind....
            For Each Field In objTable.Columns
                ' The required columns are ID, Continent, Country, Prefix and CallsAllowed; if any
                ' one is missing, the table is dropped and recreated.
                If Field.Name = "ID" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                ' The nested call rebuilds the table and also reaches AddForbiddenCountries, so a
                ' repaired table ends up with what that call adds instead of the rows it held
                ' before. Exit Sub then keeps this call away from the objects the nested call has
                ' cleared.
                cat.Tables.Delete("ForbiddenCountries_Table")
                oConn.Close()
                Check_ForbiddenCountries_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "Continent" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ForbiddenCountries_Table")
                oConn.Close()
                Check_ForbiddenCountries_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "Country" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ForbiddenCountries_Table")
                oConn.Close()
                Check_ForbiddenCountries_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "Prefix" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ForbiddenCountries_Table")
                oConn.Close()
                Check_ForbiddenCountries_Table()
                Exit Sub
            End If
            FoundField = False

            For Each Field In objTable.Columns
                If Field.Name = "CallsAllowed" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                cat.Tables.Delete("ForbiddenCountries_Table")
                oConn.Close()
                Check_ForbiddenCountries_Table()
                Exit Sub
            End If
            FoundField = False

        Else

            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "ForbiddenCountries_Table"

            ' The ID column is built the same way as DNu: an auto-increment integer that needs
            ' ParentCatalog before the property is set.
            col = New ADOX.Column
            col.Name = "ID"
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar)

            ' Continent and Country allow up to 40 characters and Prefix up to 25; because Prefix
            ' is text, leading zeros are kept as entered.
            objTable.Columns.Append("Continent", ADOX.DataTypeEnum.adVarWChar, 40)
            objTable.Columns.Append("Country", ADOX.DataTypeEnum.adVarWChar, 40)
            objTable.Columns.Append("Prefix", ADOX.DataTypeEnum.adVarWChar, 25)
            ' CallsAllowed is a Jet Yes/No field.
            objTable.Columns.Append("CallsAllowed", ADOX.DataTypeEnum.adBoolean)

            TableKey.Name = "Primary Key"
            ' The primary key covers ID only, so the same Country or Prefix can appear in several
            ' rows.
            TableKey.Columns.Append("ID", ADOX.DataTypeEnum.adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            ' AddForbiddenCountries runs only after this Append, once the table exists in the
            ' file, and only on this creation path.
            cat.Tables.Append(objTable)

            'Dann sofort sinnvolle Einträge hinzufügen!
            AddForbiddenCountries()

        End If

        ' The connection is closed here only on the paths that did not recurse; the recursive
        ' paths leave through Exit Sub after the nested call has already cleaned up.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing

    End Sub

End Module
