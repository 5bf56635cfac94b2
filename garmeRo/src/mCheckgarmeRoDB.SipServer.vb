' Brings the SipServer_Table in the Jet database named by garmeRo_DB up to the expected layout,
' then hands off to AddSipServer. It opens an ADODB connection, binds an ADOX catalog to it and
' looks the table up by name. An existing table is either dropped and rebuilt, when it lacks DNu,
' or given each missing column; an absent table is built from scratch with DNu as primary key.
' Connection, catalog, table, key, column and FoundField are module-level variables that each run
' resets and releases, and AddSipServer gets "Update" after an upgrade and "AddNew" after a build.
Partial Module mCheckgarmeRoDB
    Public Sub Check_SipServer_Table()
        ' The label is refreshed at once so the message is painted before the blocking schema work
        ' starts.
        frmInfo.bezInfo.Text = "Checking SipServer Table"
        frmInfo.bezInfo.Refresh()

        ' FoundField is module-level, not local, so it is set to a known value before any column
        ' search relies on it.
        FoundField = False
        ' Fresh catalog, table and connection objects are created on every call, including the
        ' recursive one, and are released at the end.
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection

        ' The connection string names the Jet 4.0 OLE DB provider, the database path held in
        ' garmeRo_DB and the database password; the catalog below works through this same
        ' connection.
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER")
        ' If Open left the connection closed, it is opened again with the connection string
        ' already stored on it.
        If oConn.State = ADODB.ObjectStateEnum.adStateClosed Then
            oConn.Open()
        End If
        ' Binding the catalog to the open connection is what makes cat.Tables reflect, and change,
        ' the real database schema.
        cat.ActiveConnection = oConn

        ' Cleared so the test below depends only on the lookup; the table object created above is
        ' thrown away when no match is found.
        objTable = Nothing
        ' Tables are matched by exact name and the scan stops at the first hit; other entries in
        ' the collection simply never match.
        For Each tbl As Object In cat.Tables
            If tbl.Name = "SipServer_Table" Then
                objTable = cat.Tables("SipServer_Table")
                Exit For
            End If
        Next

        ' An existing table is upgraded in place; the Else branch builds a new one.
        If objTable IsNot Nothing Then
            ' Every column search below scans the live column list from the start and stops at the
            ' first matching name.
            For Each fld As Object In objTable.Columns
                If fld.Name = "DNu" Then
                    FoundField = True
                    Exit For
                End If
            Next
            ' A table without DNu is not extended column by column but dropped and rebuilt.
            If Not FoundField Then
                ' Deleting the table discards all its rows. The connection is closed before the
                ' recursive call, which opens its own connection and catalog, finds no table on
                ' its lookup and takes the create branch, so the recursion goes only one level
                ' deep.
                cat.Tables.Delete("SipServer_Table")
                oConn.Close()
                Check_SipServer_Table()

                ' Required: the inner call has already closed the connection and set oConn,
                ' objTable and cat to Nothing, so carrying on here would work on released objects.
                Exit Sub
            End If

            ' The flag still holds True from the DNu search, so it is cleared before every column
            ' search; each block below repeats the same scan, clear and append pattern.
            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "ListenIP" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                ' Because objTable already belongs to the catalog, appending a column alters the
                ' database table at once; the new column goes after the existing ones and holds no
                ' value in existing rows. Fifteen characters fits a dotted address such as
                ' 255.255.255.255.
                objTable.Columns.Append("ListenIP", ADOX.DataTypeEnum.adVarWChar, 15)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "DomainRealm" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("DomainRealm", ADOX.DataTypeEnum.adVarWChar, 15)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "SipListenPort" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                ' Five characters is enough for any port number up to 65535.
                objTable.Columns.Append("SipListenPort", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "TelnetPort" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("TelnetPort", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "RTPStartPort" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("RTPStartPort", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "RTPEndPort" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("RTPEndPort", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "Codec" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("Codec", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "ExternInactiveFrom" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("ExternInactiveFrom", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "ExternInactiveTo" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("ExternInactiveTo", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "DialToneMusic" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                ' 255 is the largest size Jet allows for a text column.
                objTable.Columns.Append("DialToneMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "HoldMusic" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("HoldMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "ForbiddenMusic" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("ForbiddenMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "TransferBlindMusic" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("TransferBlindMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "AnswerMachineMusic" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("AnswerMachineMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "AnswerMachineRecordTimeout" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                ' adSmallInt gives a 16-bit integer column, range -32768 to 32767.
                objTable.Columns.Append("AnswerMachineRecordTimeout", ADOX.DataTypeEnum.adSmallInt)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "RegOnStartup" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                ' adBoolean gives a Jet Yes/No column.
                objTable.Columns.Append("RegOnStartup", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "DTMFTimeout" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("DTMFTimeout", ADOX.DataTypeEnum.adSmallInt)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "RedirectExtTimeOut" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("RedirectExtTimeOut", ADOX.DataTypeEnum.adSmallInt)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "AnswerMachine" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("AnswerMachine", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "RecordMessage" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("RecordMessage", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "RecordAllCalls" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("RecordAllCalls", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "Language" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("Language", ADOX.DataTypeEnum.adVarWChar, 20)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "CountryPrefix" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("CountryPrefix", ADOX.DataTypeEnum.adVarWChar, 5)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "RedirectPBX" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("RedirectPBX", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "RedirectNb" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("RedirectNb", ADOX.DataTypeEnum.adVarWChar, 25)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "SubnetMask" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("SubnetMask", ADOX.DataTypeEnum.adVarWChar, 15)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "Gateway" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("Gateway", ADOX.DataTypeEnum.adVarWChar, 15)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "DNS" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("DNS", ADOX.DataTypeEnum.adVarWChar, 15)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "TelnetServer" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("TelnetServer", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "Autoprovisioning" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("Autoprovisioning", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "StartHTTPServer" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("StartHTTPServer", ADOX.DataTypeEnum.adBoolean)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                If fld.Name = "TransferBlindTimeout" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("TransferBlindTimeout", ADOX.DataTypeEnum.adSmallInt)
            End If

            FoundField = False
            For Each fld As Object In objTable.Columns
                ' Names are compared literally, so this spelling must match the one in the create
                ' branch and in any code that reads the column.
                If fld.Name = "IncommingCallTimeout" Then
                    FoundField = True
                    Exit For
                End If
            Next
            If Not FoundField Then
                objTable.Columns.Append("IncommingCallTimeout", ADOX.DataTypeEnum.adSmallInt)
            End If
            ' Left False so the shared flag does not carry a True result out of this procedure.
            FoundField = False

            ' AddSipServer is called while the connection is still open; it receives "Update" here
            ' and "AddNew" after a fresh build.
            AddSipServer("Update")

        Else

            ' A detached table object: the key column and primary key are attached to it before it
            ' is appended to the catalog.
            objTable = New ADOX.Table
            TableKey = New ADOX.Key
            objTable.Name = "SipServer_Table"

            'Add new field
            col = New ADOX.Column
            col.Name = "DNu"
            ' DNu is a 32-bit integer column. ParentCatalog has to be set before the
            ' provider-specific AutoIncrement property can be read or written.
            col.Type = ADOX.DataTypeEnum.adInteger
            col.ParentCatalog = cat
            ' With AutoIncrement off, DNu values have to be supplied by whatever code inserts
            ' rows.
            col.Properties("AutoIncrement").Value = False
            objTable.Columns.Append(col, ADOX.DataTypeEnum.adVarWChar)

            ' DNu is the only column of the key, and the key is appended before the table, so the
            ' table is created with its primary key already in place.
            TableKey.Name = "Primary Key"
            TableKey.Columns.Append("DNu", ADOX.DataTypeEnum.adVarWChar)
            TableKey.Type = ADOX.KeyTypeEnum.adKeyPrimary
            objTable.Keys.Append(TableKey)
            ' From here on the table exists in the database; each following Append adds a column
            ' to the live table rather than to a detached definition.
            cat.Tables.Append(objTable)

            objTable.Columns.Append("ListenIP", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("DomainRealm", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("SipListenPort", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("TelnetPort", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("RTPStartPort", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("RTPEndPort", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("Codec", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("ExternInactiveFrom", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("ExternInactiveTo", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("DialToneMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            objTable.Columns.Append("HoldMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            objTable.Columns.Append("ForbiddenMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            objTable.Columns.Append("TransferBlindMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            objTable.Columns.Append("AnswerMachineMusic", ADOX.DataTypeEnum.adVarWChar, 255)
            objTable.Columns.Append("AnswerMachineRecordTimeout", ADOX.DataTypeEnum.adSmallInt)
            ' PickUpCallKey is added only in this branch; the upgrade branch has no check for it,
            ' so a table that reaches that branch without this column does not gain it.
            objTable.Columns.Append("PickUpCallKey", ADOX.DataTypeEnum.adVarWChar, 2)
            objTable.Columns.Append("RegOnStartup", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("DTMFTimeout", ADOX.DataTypeEnum.adSmallInt)
            objTable.Columns.Append("RedirectExtTimeOut", ADOX.DataTypeEnum.adSmallInt)
            objTable.Columns.Append("AnswerMachine", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("RecordMessage", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("RecordAllCalls", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("Language", ADOX.DataTypeEnum.adVarWChar, 20)
            objTable.Columns.Append("CountryPrefix", ADOX.DataTypeEnum.adVarWChar, 5)
            objTable.Columns.Append("RedirectPBX", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("RedirectNb", ADOX.DataTypeEnum.adVarWChar, 25)
            objTable.Columns.Append("SubnetMask", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("Gateway", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("DNS", ADOX.DataTypeEnum.adVarWChar, 15)
            objTable.Columns.Append("TelnetServer", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("StartHTTPServer", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("Autoprovisioning", ADOX.DataTypeEnum.adBoolean)
            objTable.Columns.Append("TransferBlindTimeout", ADOX.DataTypeEnum.adSmallInt)
            objTable.Columns.Append("IncommingCallTimeout", ADOX.DataTypeEnum.adSmallInt)
            ' "AddNew" is passed because the table has just been created and holds no rows.
            AddSipServer("AddNew")
        End If

        ' All shared objects are released so the next call starts from fresh instances; in the
        ' drop-and-rebuild case this cleanup runs inside the inner call, and the outer call exits
        ' without reaching it.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub

End Module
