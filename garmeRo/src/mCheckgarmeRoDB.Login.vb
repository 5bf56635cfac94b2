' Makes sure the Jet database file named by garmeRo_DB contains a Login_Table with the expected
' columns, showing progress on frmInfo while it works. It opens an ADO connection, binds an ADOX
' catalog to it, and looks for the table by name. If the table exists but lacks any of DNu, Login,
' Password or Nombre, the table and all its rows are dropped and the procedure calls itself, so
' the second pass takes the create branch and rebuilds the full schema. Other missing columns are
' appended in place, which keeps existing rows. The connection and catalog objects are
' module-level variables shared across the partial module, and they are released at the end.
Option Strict Off
Option Explicit On
Imports ADODB

Partial Module mCheckgarmeRoDB
    Private Sub Check_Login_Table()
        ' Refresh repaints the label straight away, so the status text is visible while the schema
        ' work below keeps the UI thread busy.
        frmInfo.bezInfo.Text = "Checking Login Table"
        frmInfo.bezInfo.Refresh()

        ' FoundField is a shared flag reused by every column test below, so it starts each run
        ' reset.
        FoundField = False
        cat = New ADOX.Catalog
        objTable = New ADOX.Table

        oConn = New Connection
        ' Opens the file with the Jet 4.0 OLE DB provider, supplying the database password in the
        ' connection string.
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER")
        ' A State of 0 is adStateClosed, so this retries Open with no arguments and reuses the
        ' connection string already stored on the connection.
        If oConn.State = 0 Then oConn.Open()
        ' Binding the catalog to this connection means every table, column and key change below is
        ' written to the same database file.
        cat.ActiveConnection = oConn
        ' Nothing marks the table as "not found". If no catalog entry named Login_Table exists, it
        ' stays Nothing and the test below routes to the create branch.
        objTable = Nothing
        ' The scan compares names with =, which is case-sensitive under the default Option Compare
        ' Binary.
        For Each t In cat.Tables
            If t.Name = "Login_Table" Then
                objTable = cat.Tables("Login_Table")
                Exit For
            End If
        Next

        If objTable IsNot Nothing Then
            ' DNu, Login, Password and Nombre are treated as required. Unlike the later optional
            ' columns, a missing one is never added; the whole table is rebuilt instead.
            For Each c In objTable.Columns
                If c.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' Deleting the table discards its rows, and the connection is closed so the
                ' recursive call can open a fresh one. The recursive call finds no table, builds
                ' the complete schema, and closes and clears oConn itself. Exit Sub is needed so
                ' this outer call does not keep using the deleted objTable or reach the Close at
                ' the end on a connection that is already Nothing.
                cat.Tables.Delete("Login_Table")
                oConn.Close()
                Check_Login_Table()
                Exit Sub
            End If

            ' Same rebuild rule as for DNu, applied to Login. The flag must be reset before each
            ' search, or a True left over from the previous column would hide a missing one.
            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Login" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("Login_Table")
                oConn.Close()
                Check_Login_Table()
                Exit Sub
            End If

            ' Same rebuild rule, applied to Password.
            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Password" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("Login_Table")
                oConn.Close()
                Check_Login_Table()
                Exit Sub
            End If

            ' Same rebuild rule, applied to Nombre. Past this check all four required columns are
            ' known to exist.
            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Nombre" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                cat.Tables.Delete("Login_Table")
                oConn.Close()
                Check_Login_Table()
                Exit Sub
            End If

            ' From here on, each missing column is appended to the existing table, which alters it
            ' in the file and keeps its rows. Example: a file whose table has every column except
            ' Language and LanguageID passes all earlier checks and ends up with just those two
            ' added.
            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Alias" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' Alias is text of at most 4 characters, the same size used when the table is
                ' created from scratch.
                objTable.Columns.Append("Alias", ADOX.DataTypeEnum.adVarWChar, 4)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "EMail" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' EMail gets 50 characters, matching the create branch.
                objTable.Columns.Append("EMail", ADOX.DataTypeEnum.adVarWChar, 50)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "RingIncomingCall" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' RingIncomingCall, Blocked, NationalCalls and InternationalCalls are all yes/no
                ' fields, added independently of each other.
                objTable.Columns.Append("RingIncomingCall", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Blocked" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("Blocked", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "NationalCalls" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("NationalCalls", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "InternationalCalls" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("InternationalCalls", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                ' The divert settings come in pairs: a yes/no flag, followed by a 20-character
                ' number column, searched in that order.
                If c.Name = "DivAlways" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("DivAlways", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "DivAlwaysNb" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' Each divert number column is 20 characters wide, the same as in the create
                ' branch.
                objTable.Columns.Append("DivAlwaysNb", ADOX.DataTypeEnum.adVarWChar, 20)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "DivExtMovile" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("DivExtMovile", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "DivExtMovileNb" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("DivExtMovileNb", ADOX.DataTypeEnum.adVarWChar, 20)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "DivDisconnected" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("DivDisconnected", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "DivDisconnectedNb" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("DivDisconnectedNb", ADOX.DataTypeEnum.adVarWChar, 20)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "DivNoAnswer" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("DivNoAnswer", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "DivNoAnswerNb" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("DivNoAnswerNb", ADOX.DataTypeEnum.adVarWChar, 20)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "DivNoAnswerTime" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' DivNoAnswerTime is stored as text of up to 5 characters, not as a number.
                objTable.Columns.Append("DivNoAnswerTime", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Codec" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' Codec is also 5-character text, matching the create branch.
                objTable.Columns.Append("Codec", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Stealth" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("Stealth", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "CountryPrefix" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' CountryPrefix allows 6 characters.
                objTable.Columns.Append("CountryPrefix", ADOX.DataTypeEnum.adVarWChar, 6)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Modell" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("Modell", ADOX.DataTypeEnum.adVarWChar, 25)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "MAC" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' MAC allows 12 characters and TelIP allows 15, the same sizes as in the create
                ' branch.
                objTable.Columns.Append("MAC", ADOX.DataTypeEnum.adVarWChar, 12)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "StaticIP" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("StaticIP", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "TelIP" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("TelIP", ADOX.DataTypeEnum.adVarWChar, 15)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "RingToneExtern" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' Both ring tone columns are 20 characters wide.
                objTable.Columns.Append("RingToneExtern", ADOX.DataTypeEnum.adVarWChar, 20)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "RingToneIntern" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("RingToneIntern", ADOX.DataTypeEnum.adVarWChar, 20)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "Language" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                objTable.Columns.Append("Language", ADOX.DataTypeEnum.adVarWChar, 20)
            End If

            FoundField = False
            For Each c In objTable.Columns
                If c.Name = "LanguageID" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If FoundField = False Then
                ' LanguageID is the last column checked. The sizes in this branch must be kept in
                ' step with the create branch, or old and new files will end up with different
                ' schemas.
                objTable.Columns.Append("LanguageID", ADOX.DataTypeEnum.adVarWChar, 10)
            End If

            ' Clears the shared flag so the procedure leaves it False on every path through the
            ' existing-table branch.
            FoundField = False

        Else

            ' Create branch: reached on first run, or on the recursive pass after a table without
            ' the required columns has been dropped.
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "Login_Table"
            ' DNu is built as a Column object rather than appended by name, because only then can
            ' its AutoIncrement property be set.
            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = ADOX.DataTypeEnum.adInteger
            ' ParentCatalog has to be assigned before Properties is read, since AutoIncrement is a
            ' provider property that the column can only reach through its catalog.
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar)
            ' Login 20, Password 100 and Nombre 30 characters. Nombre is never appended by the
            ' upgrade branch, because a missing Nombre triggers a full rebuild instead.
            objTable.Columns.Append("Login", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Password", ADOX.DataTypeEnum.adVarWChar, 100)
            objTable.Columns.Append("Alias", ADOX.DataTypeEnum.adVarWChar, 4)
            objTable.Columns.Append("EMail", ADOX.DataTypeEnum.adVarWChar, 50)
            objTable.Columns.Append("Nombre", ADOX.DataTypeEnum.adVarWChar, 30)

            objTable.Columns.Append("RingIncomingCall", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("Blocked", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("NationalCalls", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("InternationalCalls", ADOX.DataTypeEnum.adBoolean)

            'divert settings
            objTable.Columns.Append("DivAlways", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("DivAlwaysNb", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("DivExtMovile", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("DivExtMovileNb", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("DivDisconnected", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("DivDisconnectedNb", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("DivNoAnswer", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("DivNoAnswerNb", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("DivNoAnswerTime", ADOX.DataTypeEnum.adVarWChar, 5)

            objTable.Columns.Append("Codec", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("Stealth", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("CountryPrefix", ADOX.DataTypeEnum.adVarWChar, 6)
            objTable.Columns.Append("Modell", ADOX.DataTypeEnum.adVarWChar, 25)
            objTable.Columns.Append("MAC", ADOX.DataTypeEnum.adVarWChar, 12)
            objTable.Columns.Append("StaticIP", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("TelIP", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("RingToneExtern", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("RingToneIntern", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("Language", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("LanguageID", ADOX.DataTypeEnum.adVarWChar, 10)

            ' The key is named "Primary Key" and covers only DNu, so each auto-incremented DNu
            ' value identifies one login row.
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", ADOX.DataTypeEnum.adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            ' The key is added to the table definition before the table is appended, so both are
            ' created together.
            objTable.Keys.Append(TableKey)

            ' Appending to the catalog is the step that actually creates the table in the file.
            ' The columns and key appended earlier take effect only here.
            cat.Tables.Append(objTable)

        End If
        ' Closes the file and clears the shared objects so they do not stay bound to this
        ' database. On the rebuild path this runs inside the recursive call, which is why the
        ' outer call exits early.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub

End Module
