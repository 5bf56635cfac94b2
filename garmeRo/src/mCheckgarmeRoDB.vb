' Makes sure the password-protected Jet database file under LocalPath exists and has the tables
' and columns the program expects. CheckgarmeRoDB is the entry point: if the file is missing it
' shows a language dialog and either exits on cancel or builds a new database; otherwise it runs
' one check per table in a fixed sequence. Each check opens its own ADODB connection, binds an
' ADOX catalog to it, finds the table by name, and then either verifies its columns or creates it
' with an autoincrement primary key and seeds it. The module-level catalog, table, key, column and
' FoundField fields are shared by all checks, so the checks must run one after another. A table
' missing a required column is dropped, and its check calls itself to recreate it.
Partial Module mCheckgarmeRoDB
    ''' <summary>
    ''' This path is fixed when the module's fields are initialised, so LocalPath must already hold
    ''' its value by then, and later changes to LocalPath do not move it.
    ''' </summary>
    Private garmeRo_DB As String = LocalPath & "\pbx.pck"
    Private conn As ADODB.Connection
    Private cat As ADOX.Catalog
    Private objTable As ADOX.Table
    Private TableKey As ADOX.Key
    Private col As ADOX.Column
    Private SQL As String = ""
    Private ConnString As String = ""
    ''' <summary>
    ''' Shared result flag for every column search in every check; each search sets it to True on a
    ''' match, and it is set back to False before the next search so one result does not carry over.
    ''' </summary>
    Private FoundField As Boolean = False
    Public Sub CheckgarmeRoDB()
        ' A missing file is the only case that leads to creating the database; an existing file
        ' goes through the per-table checks instead.
        If System.IO.File.Exists(garmeRo_DB) = False Then
            frmChooseLanguage.ShowDialog()
            ' CancelCreateDB is read after the modal dialog closes; when it is True the
            ' application exits before any database is created.
            If CancelCreateDB = True Then
                frmInfo.bezInfo.Text = "closing Application"
                Application.Exit()
                Exit Sub
            End If
            ' frmInfo is shown modelessly so the checks can write their progress into its bezInfo
            ' label while they run.
            frmInfo.Show()
            Call Create_New_garmeRo()
            
        Else
            frmInfo.Show()
            Call Check_Admin_Table()
            Call Check_AnswerMachine_Table()
            Call Check_AntiHacking_Table()
            Call Check_AutOperator_Table()
            Call Check_AutOperatorDetail_Table()
            Call Check_BlockedIP_Table()
            Call Check_ConfRoom_Table()
            Call Check_DialPlan_Table()
            Call Check_ExtLine_Table()
            Call Check_ForbiddenCountries_Table()
            Call Check_Login_Table()
            Call Check_Queue_Table()
            Call Check_QueueDetail_Table()
            Call Check_RecordAllCalls_Table()
            Call Check_RingGroups_Table()
            Call Check_SipServer_Table()
            ' Unlike the other checks, this one takes an argument, passed here as the string
            ' "False".
            Call Check_TelModell_Table("False")
            Call Check_WeekDays_Table()
            
        End If
    End Sub
    Private Sub Check_Admin_Table()
        frmInfo.bezInfo.Text = "Checking Admin Table"
        ' Refresh forces the label to repaint now, because the schema work below runs on the UI
        ' thread and would otherwise block the repaint until it finishes.
        frmInfo.bezInfo.Refresh()

        ' Reset because FoundField may still hold a value from an earlier check.
        FoundField = False

        Dim oCat As Object
        Dim oC As Object
        Dim oC1 As Object
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection
        ' This is the same file as garmeRo_DB, just built from LocalPath again.
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & LocalPath & "\pbx.pck;Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        ' A state of 0 means closed, so Open is tried again with the connection's current
        ' settings.
        If oConn.State = 0 Then oConn.Open()
        cat.ActiveConnection = oConn
TableNotExist:
        objTable = Nothing
        ' Scanning names first means the indexed lookup by name is only made for a table already
        ' known to be in the catalog; if no name matches, objTable stays Nothing and the create
        ' branch runs.
        For Each oCat In cat.Tables()
            If oCat.Name = "Admin_Table" Then
                objTable = cat.Tables("Admin_Table")
                Exit For
            End If
        Next oCat
        'Wenn die Tabelle bereits existiert
        If Not objTable Is Nothing Then
            'Checking if a previous existing field is deleted
            For Each oC In objTable.Columns()
                If oC.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next oC
            ' A table without the DNu key column cannot be repaired in place: it is dropped, the
            ' connection closed, and the recursive call then finds no table and builds it from
            ' scratch.
            If FoundField = False Then
                cat.Tables.Delete("Admin_Table")
                oConn.Close()
                Call Check_Admin_Table()
                Exit Sub
            End If
            FoundField = False

            'Checking if a new field appear
            For Each oC In objTable.Columns()
                If oC.Name = "AdminName" Then
                    FoundField = True
                    Exit For
                End If
            Next oC
            ' Unlike DNu, a missing AdminName column is appended to the existing table, so its
            ' rows are kept instead of the table being rebuilt.
            If FoundField = False Then
                objTable.Columns.Append("AdminName", _
                      ADOX.DataTypeEnum.adVarWChar, 20)
                Call AddAdmin("AdminName")
            End If
            FoundField = False
            For Each oC1 In objTable.Columns()
                If oC1.Name = "Password" Then
                    FoundField = True
                    Exit For
                End If
            Next oC1
            If FoundField = False Then
                objTable.Columns.Append("Password", _
                      ADOX.DataTypeEnum.adVarWChar, 100)
                Call AddAdmin("AdminName")
            End If
            FoundField = False
            oConn.Close()
        Else
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "Admin_Table"
            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            ' ADOX reads provider-specific properties such as AutoIncrement only after
            ' ParentCatalog is set, which is why the catalog is assigned on the line above.
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, _
                              ADOX.DataTypeEnum.adVarWChar)

            objTable.Columns.Append("AdminName", _
                              ADOX.DataTypeEnum.adVarWChar, 20)

            objTable.Columns.Append("Password", _
                              ADOX.DataTypeEnum.adVarWChar, 100)

            'Primary key for the DNu Field
            TableKey.Name = "Primary Key"
            ' The primary key covers only the autoincrement DNu column.
            TableKey.Columns.Append("DNu", _
                             ADOX.DataTypeEnum.adVarWChar)

            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            ' Nothing is written to the file until the finished table definition, with its columns
            ' and key, is appended to the catalog.
            cat.Tables.Append(objTable)

            'Default Value in Table appending
            Call AddAdmin("NewAdmin")

            oConn.Close()
            oConn = Nothing
            objTable = Nothing
            cat = Nothing
        End If
    End Sub
    Private Sub Check_AnswerMachine_Table()
        frmInfo.bezInfo.Text = "Checking AnswerMachine Table"
        frmInfo.bezInfo.Refresh()

        FoundField = False

        Dim oCat As Object
        Dim oC As Object
        Dim oC1 As Object
        Dim oC2 As Object
        Dim oC3 As Object
        Dim oC4 As Object
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection
        ' Same file and password as the Admin check, but the path comes from the module field
        ' instead of being rebuilt from LocalPath.
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        If oConn.State = 0 Then oConn.Open()
        cat.ActiveConnection = oConn
TableNotExist:
        objTable = Nothing
        For Each oCat In cat.Tables()
            If oCat.Name = "AnswerMachine_Table" Then
                objTable = cat.Tables("AnswerMachine_Table")
                Exit For
            End If
        Next oCat
        'Wenn die Tabelle bereits existiert
        If Not objTable Is Nothing Then
            'search if field has been deleted
            For Each oC In objTable.Columns()
                If oC.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next oC
            If FoundField = False Then
                cat.Tables.Delete("AnswerMachine_Table")
                oConn.Close()
                Call Check_AnswerMachine_Table()
                Exit Sub
            End If
            FoundField = False
            'search if field has been deleted
            For Each oC1 In objTable.Columns()
                If oC1.Name = "DayNb" Then
                    FoundField = True
                    Exit For
                End If
            Next oC1
            If FoundField = False Then
                cat.Tables.Delete("AnswerMachine_Table")
                oConn.Close()
                Call Check_AnswerMachine_Table()
                Exit Sub
            End If
            FoundField = False
            'search if field has been deleted
            For Each oC2 In objTable.Columns()
                If oC2.Name = "AktDay" Then
                    FoundField = True
                    Exit For
                End If
            Next oC2
            If FoundField = False Then
                cat.Tables.Delete("AnswerMachine_Table")
                oConn.Close()
                Call Check_AnswerMachine_Table()
                Exit Sub
            End If
            FoundField = False
            'search if field has been deleted
            For Each oC3 In objTable.Columns()
                If oC3.Name = "StartHour" Then
                    FoundField = True
                    Exit For
                End If
            Next oC3
            If FoundField = False Then
                cat.Tables.Delete("AnswerMachine_Table")
                oConn.Close()
                Call Check_AnswerMachine_Table()
                Exit Sub
            End If
            FoundField = False
            'search if field has been deleted
            For Each oC4 In objTable.Columns()
                If oC4.Name = "EndHour" Then
                    FoundField = True
                    Exit For
                End If
            Next oC4
            If FoundField = False Then
                cat.Tables.Delete("AnswerMachine_Table")
                oConn.Close()
                Call Check_AnswerMachine_Table()
                Exit Sub
            End If
            FoundField = False
        Else
            ' A newly created table holds no rows, because this check does not seed the table
            ' after creating it.
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "AnswerMachine_Table"
            col = New ADOX.Column
            col.Name = "DNu"
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, _
                              ADOX.DataTypeEnum.adVarWChar)

            objTable.Columns.Append("DayNb", _
                              ADOX.DataTypeEnum.adSmallInt)

            objTable.Columns.Append("AktDay", _
                              ADOX.DataTypeEnum.adVarWChar, 15)

            objTable.Columns.Append("StartHour", _
                              ADOX.DataTypeEnum.adDate)

            objTable.Columns.Append("EndHour", _
                              ADOX.DataTypeEnum.adDate)

            'Primary key for the DNu Field
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", _
                             ADOX.DataTypeEnum.adVarWChar)

            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            cat.Tables.Append(objTable)

        End If
        ' Cleanup shared by both branches; the recursive calls above close the connection before
        ' recursing and exit without reaching this point.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub
    Private Sub Check_AntiHacking_Table()
        frmInfo.bezInfo.Text = "Checking AntiHacking Table"
        frmInfo.bezInfo.Refresh()

        FoundField = False

        Dim oCat As Object
        Dim oC As Object
        Dim oC1 As Object
        Dim oC2 As Object
        Dim oC3 As Object
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        If oConn.State = 0 Then oConn.Open()
        cat.ActiveConnection = oConn
TableNotExist:
        objTable = Nothing
        For Each oCat In cat.Tables()
            If oCat.Name = "AntiHacking_Table" Then
                objTable = cat.Tables("AntiHacking_Table")
                Exit For
            End If
        Next oCat
        'Wenn die Tabelle bereits existiert
        If Not objTable Is Nothing Then
            'Checking if a previous existing field is deleted
            For Each oC In objTable.Columns()
                ' ID is the autoincrement key here, in place of DNu in the other tables.
                If oC.Name = "ID" Then
                    FoundField = True
                    Exit For
                End If
            Next oC
            If FoundField = False Then
                cat.Tables.Delete("AntiHacking_Table")
                oConn.Close()
                Call Check_AntiHacking_Table()
                Exit Sub
            End If
            FoundField = False

            'Checking if a previous existing field is deleted
            For Each oC1 In objTable.Columns()
                If oC1.Name = "Requests" Then
                    FoundField = True
                    Exit For
                End If
            Next oC1
            If FoundField = False Then
                cat.Tables.Delete("AntiHacking_Table")
                oConn.Close()
                Call Check_AntiHacking_Table()
                Exit Sub
            End If
            FoundField = False

            'Checking if a previous existing field is deleted
            For Each oC2 In objTable.Columns()
                If oC2.Name = "Interval" Then
                    FoundField = True
                    Exit For
                End If
            Next oC2
            If FoundField = False Then
                cat.Tables.Delete("AntiHacking_Table")
                oConn.Close()
                Call Check_AntiHacking_Table()
                Exit Sub
            End If
            FoundField = False

            For Each oC3 In objTable.Columns()
                If oC3.Name = "Duration" Then
                    FoundField = True
                    Exit For
                End If
            Next oC3
            ' Example: a table with ID, Requests and Interval but no Duration fails only this last
            ' search, so it is dropped and the recursive call recreates it with all four integer
            ' columns and then calls AddAntiHacking.
            If FoundField = False Then
                cat.Tables.Delete("AntiHacking_Table")
                oConn.Close()
                Call Check_AntiHacking_Table()
                Exit Sub
            End If
            FoundField = False
        Else
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "AntiHacking_Table"
            col = New ADOX.Column
            col.Name = "ID"
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            col.Properties("AutoIncrement").Value = True
            objTable.Columns.Append(col, _
                              ADOX.DataTypeEnum.adVarWChar)

            objTable.Columns.Append("Requests", _
                              ADOX.DataTypeEnum.adInteger)

            objTable.Columns.Append("Interval", _
                              ADOX.DataTypeEnum.adInteger)

            objTable.Columns.Append("Duration", _
                              ADOX.DataTypeEnum.adInteger)

            'Primary key for the ID Field
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("ID", _
                             ADOX.DataTypeEnum.adVarWChar)

            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)

            cat.Tables.Append(objTable)

            ' Seeding runs only right after creation, so a table that passes all four column
            ' searches is left with whatever rows it already had.
            Call AddAntiHacking()
        End If
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub
End Module
