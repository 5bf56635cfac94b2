Imports ADOX

Partial Module mCheckgarmeRoDB
    ''' <summary>
    ''' Builds the whole database in two passes. The first pass creates the file and every table
    ''' through the catalog's own connection and inserts the rows that need it. The second pass
    ''' reopens the file through oConn and runs the Add helpers. Every table must exist before the
    ''' second pass starts.
    ''' </summary>
    Private Sub Create_New_garmeRo()
        'Variant
        Dim NewPass As String
        '///////////////////////////////////////////////////
        'Create Catalog and Database
        '///////////////////////////////////////////////////
        cat = New ADOX.Catalog
        ' The file name is fixed. Jet does not depend on the .pck extension to open it.
        ConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & LocalPath & "\pbx.pck;"
        ConnString = ConnString & "Jet OLEDB:Database Password=" & "DB_PASSWORD_PLACEHOLDER;"
        ' VB names are not case sensitive, so connstring is the same variable as ConnString.
        ' Create makes the file and opens a connection to it. If the file already exists, Jet
        ' refuses to create it and this call raises an error.
        cat.Create(connstring)
        '///////////////////////////////////////////////////
        '///////////////////////////////////////////////////
        'Create Table AdminPr.Name=Admin_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "Admin_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        ' The provider-specific Properties collection, including AutoIncrement, is only reachable
        ' once the column is bound to a catalog. ParentCatalog must therefore be set before the
        ' next line, here and in every table below.
        col.ParentCatalog = cat
        ' Jet only allows AutoIncrement on a long integer column, which is why the type is set to
        ' adInteger first.
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("AdminName", DataTypeEnum.adVarWChar, 20)
        ' Password columns in this and the other tables are 100 characters wide so they can hold
        ' encrypted text rather than the short plain value.
        objTable.Columns.Append("Password", DataTypeEnum.adVarWChar, 100)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        conn = cat.ActiveConnection
        NewPass = "1234"
        ' Only the encrypted form is stored. Its length must stay within the 100 characters of the
        ' Password column.
        NewPass = mLicense.Encrypt(NewPass)
        ' VALUES has no column list, so the values fill DNu, AdminName and Password in the order
        ' those columns were appended. Reordering the columns above changes where each value
        ' lands. The encrypted text sits between single quotes, so it must not contain one.
        conn.Execute("INSERT INTO Admin_Table VALUES ('1', 'Admin', '" & NewPass & "')")
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create AnswerMachine_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        ' No default rows are inserted into this table by this method.
        objTable.Name = "AnswerMachine_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("DayNb", DataTypeEnum.adInteger)
        objTable.Columns.Append("AktDay", DataTypeEnum.adVarWChar, 15)
        ' Jet has a single date/time type, so hours of the day are stored as date/time values.
        objTable.Columns.Append("StartHour", DataTypeEnum.adDate)
        objTable.Columns.Append("EndHour", DataTypeEnum.adDate)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table AntiHackingPr.Name=AntiHacking_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "AntiHacking_Table"
        col = New ADOX.Column
        col.Name = "ID"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("Requests", DataTypeEnum.adInteger)
        objTable.Columns.Append("Interval", DataTypeEnum.adInteger)
        objTable.Columns.Append("Duration", DataTypeEnum.adInteger)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("ID", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        conn = cat.ActiveConnection
        ' The four values fill ID, Requests, Interval and Duration in append order. They are
        ' passed as quoted text, and Jet converts them to the integer column types on insert.
        conn.Execute("INSERT INTO AntiHacking_Table VALUES ('1', '5', '1800', '86400')")
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table AutOperatorPr.Name=AutOperator_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        ' No rows are inserted here, and the next line reassigns the same catalog connection.
        objTable.Name = "AutOperator_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("InboundTelNb", DataTypeEnum.adVarWChar, 15)
        objTable.Columns.Append("AutOperatorName", DataTypeEnum.adVarWChar, 20)
        ' 255 characters is the largest Jet text column, so a file path longer than that cannot be
        ' stored. The same limit applies to the music file columns below.
        objTable.Columns.Append("DigitPlayWave", DataTypeEnum.adVarWChar, 255)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        conn = cat.ActiveConnection
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table AutOperatorDetailPr.Name=AutOperatorDetail_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "AutOperatorDetail_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        ' This column has the same width of 20 as AutOperatorName in AutOperator_Table, so any
        ' name stored there also fits here.
        objTable.Columns.Append("AutOperatorName", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Digit", DataTypeEnum.adVarWChar, 6)
        objTable.Columns.Append("DigitUser", DataTypeEnum.adVarWChar, 12)
        objTable.Columns.Append("Op", DataTypeEnum.adVarWChar, 12)
        objTable.Columns.Append("Description", DataTypeEnum.adVarWChar, 20)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        conn = cat.ActiveConnection
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table BlockedIPPr.Name=BlockedIP_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "BlockedIP_Table"
        col = New ADOX.Column
        col.Name = "ID"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        ' Fifteen characters fits the longest dotted IPv4 address, 255.255.255.255. An IPv6
        ' address would not fit, and the same holds for every other 15-wide address column.
        objTable.Columns.Append("IP", DataTypeEnum.adVarWChar, 15)
        ' Date and Time are two separate date/time columns rather than one combined value.
        objTable.Columns.Append("Date", DataTypeEnum.adDate)
        objTable.Columns.Append("Time", DataTypeEnum.adDate)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("ID", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table ConfRoomPr.Name=ConfRoom_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        ' No default rows are inserted into this table by this method.
        objTable.Name = "ConfRoom_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("RoomName", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("RoomNb", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("Password", DataTypeEnum.adVarWChar, 100)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table DialPlanPr.Name=DialPlan_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "DialPlan_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("Prefijo", DataTypeEnum.adVarWChar, 6)
        objTable.Columns.Append("CallPrefix", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("LineName", DataTypeEnum.adVarWChar, 50)
        objTable.Columns.Append("Description", DataTypeEnum.adVarWChar, 20)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table ExtLinePr.Name=ExtLine_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "ExtLine_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("LineID", DataTypeEnum.adInteger)
        objTable.Columns.Append("LineName", DataTypeEnum.adVarWChar, 30)
        objTable.Columns.Append("UserName", DataTypeEnum.adVarWChar, 30)
        objTable.Columns.Append("AuthUser", DataTypeEnum.adVarWChar, 30)
        objTable.Columns.Append("Password", DataTypeEnum.adVarWChar, 100)
        objTable.Columns.Append("Codec", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("DisplayName", DataTypeEnum.adVarWChar, 30)
        objTable.Columns.Append("TelNb", DataTypeEnum.adVarWChar, 30)
        objTable.Columns.Append("IncallTo", DataTypeEnum.adVarWChar, 20)
        ' IncallType holds a single character.
        objTable.Columns.Append("IncallType", DataTypeEnum.adVarWChar, 1)
        objTable.Columns.Append("Proxy", DataTypeEnum.adVarWChar, 15)
        objTable.Columns.Append("DomainRealm", DataTypeEnum.adVarWChar, 15)
        ' adBoolean becomes a Jet Yes/No column.
        objTable.Columns.Append("RegOnStartUp", DataTypeEnum.adBoolean)
        objTable.Columns.Append("LineType", DataTypeEnum.adVarWChar, 5)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table ForbiddenCountriesPr.Name=ForbiddenCountries_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        ' No rows are inserted into this table in the first pass.
        objTable.Name = "ForbiddenCountries_Table"
        col = New ADOX.Column
        col.Name = "ID"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("Continent", DataTypeEnum.adVarWChar, 40)
        objTable.Columns.Append("Country", DataTypeEnum.adVarWChar, 40)
        objTable.Columns.Append("Prefix", DataTypeEnum.adVarWChar, 25)
        objTable.Columns.Append("CallsAllowed", DataTypeEnum.adBoolean)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("ID", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table LoginPr.Name=Login_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        ' No default rows are inserted into this table by this method.
        objTable.Name = "Login_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("Login", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Password", DataTypeEnum.adVarWChar, 100)
        ' Alias is at most four characters.
        objTable.Columns.Append("Alias", DataTypeEnum.adVarWChar, 4)
        objTable.Columns.Append("EMail", DataTypeEnum.adVarWChar, 50)
        objTable.Columns.Append("Nombre", DataTypeEnum.adVarWChar, 30)
        objTable.Columns.Append("RingIncomingCall", DataTypeEnum.adBoolean)
        objTable.Columns.Append("Blocked", DataTypeEnum.adBoolean)
        objTable.Columns.Append("NationalCalls", DataTypeEnum.adBoolean)
        objTable.Columns.Append("InternationalCalls", DataTypeEnum.adBoolean)
        objTable.Columns.Append("DivAlways", DataTypeEnum.adBoolean)
        ' Each diversion target number is text of at most 20 characters.
        objTable.Columns.Append("DivAlwaysNb", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("DivExtMovile", DataTypeEnum.adBoolean)
        objTable.Columns.Append("DivExtMovileNb", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("DivDisconnected", DataTypeEnum.adBoolean)
        objTable.Columns.Append("DivDisconnectedNb", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("DivNoAnswer", DataTypeEnum.adBoolean)
        objTable.Columns.Append("DivNoAnswerNb", DataTypeEnum.adVarWChar, 20)
        ' The no-answer time is kept as text of at most five characters, not as a number.
        objTable.Columns.Append("DivNoAnswerTime", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("Codec", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("Stealth", DataTypeEnum.adBoolean)
        objTable.Columns.Append("CountryPrefix", DataTypeEnum.adVarWChar, 6)
        objTable.Columns.Append("Modell", DataTypeEnum.adVarWChar, 25)
        ' Twelve characters holds a six-byte address as twelve hex digits with no separators (6 ×
        ' 2 = 12). The colon-separated form needs 17 characters and would not fit.
        objTable.Columns.Append("MAC", DataTypeEnum.adVarWChar, 12)
        objTable.Columns.Append("StaticIP", DataTypeEnum.adBoolean)
        objTable.Columns.Append("TelIP", DataTypeEnum.adVarWChar, 15)
        objTable.Columns.Append("RingToneExtern", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("RingToneIntern", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Language", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("LanguageID", DataTypeEnum.adVarWChar, 10)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table ProxyPr.Name=Proxy_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "Proxy_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("ProxyID", DataTypeEnum.adInteger)
        objTable.Columns.Append("ProxyName", DataTypeEnum.adVarWChar, 30)
        objTable.Columns.Append("AuthUser", DataTypeEnum.adVarWChar, 30)
        objTable.Columns.Append("Password", DataTypeEnum.adVarWChar, 100)
        objTable.Columns.Append("Codec", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("IncallTo", DataTypeEnum.adVarWChar, 20)
        ' IncallType holds a single character, the same width as in ExtLine_Table.
        objTable.Columns.Append("IncallType", DataTypeEnum.adVarWChar, 1)
        objTable.Columns.Append("ProxyIP", DataTypeEnum.adVarWChar, 15)
        objTable.Columns.Append("DomainRealm", DataTypeEnum.adVarWChar, 15)
        ' The port is kept as text. Five characters is enough for the largest port number, 65535.
        objTable.Columns.Append("ProxyPort", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("RegOnStartUp", DataTypeEnum.adBoolean)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table QueuePr.Name=Queue_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "Queue_Table"
        col = New ADOX.Column
        col.Name = "ID"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("QueueName", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("InboundTelNb", DataTypeEnum.adVarWChar, 25)
        ' ProcessMode and ProcessType are 16-bit integers here. ProcessMode in RingGroups_Table is
        ' two characters of text instead.
        objTable.Columns.Append("ProcessMode", DataTypeEnum.adSmallInt)
        objTable.Columns.Append("ProcessType", DataTypeEnum.adSmallInt)
        objTable.Columns.Append("QueueMusicFile", DataTypeEnum.adVarWChar, 255)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("ID", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table QueueDetailPr.Name=QueueDetail_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "QueueDetail_Table"
        col = New ADOX.Column
        col.Name = "ID"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        ' This column has the same width of 20 as QueueName in Queue_Table, so any name stored
        ' there also fits here.
        objTable.Columns.Append("QueueName", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Extension", DataTypeEnum.adVarWChar, 6)
        objTable.Columns.Append("QueueAgent", DataTypeEnum.adVarWChar, 25)
        objTable.Columns.Append("Priority", DataTypeEnum.adSmallInt)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("ID", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table RecordAllCallsPr.Name=RecordAllCalls_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "RecordAllCalls_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("CallIdentifyer", DataTypeEnum.adInteger)
        objTable.Columns.Append("CallFrom", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("CallTo", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("CallDate", DataTypeEnum.adDate)
        objTable.Columns.Append("CallStartTime", DataTypeEnum.adDate)
        objTable.Columns.Append("CallEndTime", DataTypeEnum.adDate)
        ' Duration is stored as a date/time value, not as a count of seconds.
        objTable.Columns.Append("Duration", DataTypeEnum.adDate)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table RingGroupsPr.Name=RingGroups_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "RingGroups_Table"
        col = New ADOX.Column
        col.Name = "ID"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("RingGroupName", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Extension", DataTypeEnum.adVarWChar, 10)
        objTable.Columns.Append("Name", DataTypeEnum.adVarWChar, 25)
        objTable.Columns.Append("Priority", DataTypeEnum.adInteger)
        ' This ProcessMode is text two characters wide, unlike the SmallInt column of the same
        ' name in Queue_Table.
        objTable.Columns.Append("ProcessMode", DataTypeEnum.adVarWChar, 2)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("ID", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table SipServerPr.Name=SipServer_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "SipServer_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("ListenIP", DataTypeEnum.adVarWChar, 15)
        objTable.Columns.Append("DomainRealm", DataTypeEnum.adVarWChar, 15)
        ' Each port here is text five characters wide, enough for 65535. Nothing in the schema
        ' checks that a value is numeric or that the RTP start is below the end.
        objTable.Columns.Append("SipListenPort", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("TelnetPort", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("RTPStartPort", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("RTPEndPort", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("Codec", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("ExternInactiveFrom", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("ExternInactiveTo", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("DialToneMusic", DataTypeEnum.adVarWChar, 255)
        objTable.Columns.Append("HoldMusic", DataTypeEnum.adVarWChar, 255)
        objTable.Columns.Append("ForbiddenMusic", DataTypeEnum.adVarWChar, 255)
        objTable.Columns.Append("TransferBlindMusic", DataTypeEnum.adVarWChar, 255)
        objTable.Columns.Append("AnswerMachineMusic", DataTypeEnum.adVarWChar, 255)
        ' adSmallInt is a 16-bit integer, so this and the other SmallInt timeout columns accept at
        ' most 32767.
        objTable.Columns.Append("AnswerMachineRecordTimeout", DataTypeEnum.adSmallInt)
        objTable.Columns.Append("PickUpCallKey", DataTypeEnum.adVarWChar, 2)
        objTable.Columns.Append("RegOnStartup", DataTypeEnum.adBoolean)
        objTable.Columns.Append("DTMFTimeout", DataTypeEnum.adSmallInt)
        objTable.Columns.Append("RedirectExtTimeOut", DataTypeEnum.adSmallInt)
        objTable.Columns.Append("AnswerMachine", DataTypeEnum.adBoolean)
        objTable.Columns.Append("RecordMessage", DataTypeEnum.adBoolean)
        objTable.Columns.Append("RecordAllCalls", DataTypeEnum.adBoolean)
        objTable.Columns.Append("Language", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("CountryPrefix", DataTypeEnum.adVarWChar, 5)
        objTable.Columns.Append("RedirectPBX", DataTypeEnum.adBoolean)
        ' RedirectNb is 25 characters wide, wider than the 20-character diversion numbers in
        ' Login_Table.
        objTable.Columns.Append("RedirectNb", DataTypeEnum.adVarWChar, 25)
        objTable.Columns.Append("SubnetMask", DataTypeEnum.adVarWChar, 15)
        objTable.Columns.Append("Gateway", DataTypeEnum.adVarWChar, 15)
        objTable.Columns.Append("DNS", DataTypeEnum.adVarWChar, 15)
        objTable.Columns.Append("TelnetServer", DataTypeEnum.adBoolean)
        objTable.Columns.Append("StartHTTPServer", DataTypeEnum.adBoolean)
        objTable.Columns.Append("Autoprovisioning", DataTypeEnum.adBoolean)
        objTable.Columns.Append("TransferBlindTimeout", DataTypeEnum.adSmallInt)
        objTable.Columns.Append("IncommingCallTimeout", DataTypeEnum.adSmallInt)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table TelModellPr.Name=TelModell_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        ' No rows are inserted into this table in the first pass.
        objTable.Name = "TelModell_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("Modell", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Type", DataTypeEnum.adVarWChar, 30)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        'Create Table WeekDaysPr.Name=WeekDays_Table
        objTable = New ADOX.Table : TableKey = New ADOX.Key
        objTable.Name = "WeekDays_Table"
        col = New ADOX.Column
        col.Name = "DNu"
        '+++++++++++++
        'in order to add an AutoNumber field you must do the following:
        col.Type = DataTypeEnum.adInteger
        col.ParentCatalog = cat
        col.Properties("AutoIncrement").Value = True
        '+++++++++++++
        objTable.Columns.Append(col, DataTypeEnum.adVarWChar)
        objTable.Columns.Append("AktLang", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("ChooseDay", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Monday", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Tuesday", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Wednesday", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Thursday", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Friday", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Saturday", DataTypeEnum.adVarWChar, 20)
        objTable.Columns.Append("Sunday", DataTypeEnum.adVarWChar, 20)
        'Create PrimaryKey with Autoincrement
        TableKey.Name = "Primary Key"
        '+++++++++++++
        'in order to define and use the primary key you must name the correct field to be the PK column 
        TableKey.Columns.Append("DNu", DataTypeEnum.adVarWChar)
        TableKey.Type = KeyTypeEnum.adKeyPrimary
        objTable.Keys.Append(TableKey)
        cat.Tables.Append(objTable)
        ' This closes the connection opened by cat.Create. From here on, every write goes through
        ' oConn.
        conn.Close()
        conn = Nothing
        objTable = Nothing
        cat = Nothing
        cat = New ADOX.Catalog
        objTable = New ADOX.Table
        oConn = New ADODB.Connection
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & garmeRo_DB & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER")
        ' A State of 0 means closed. Open is then retried with the connection string already held
        ' by oConn.
        If oConn.State = 0 Then
            oConn.Open()
        End If
        ' cat and objTable are fresh objects at this point, and the catalog is bound to oConn
        ' before any helper runs.
        cat.ActiveConnection = oConn
        ' The helpers run only after every table above has been appended, and they write through
        ' oConn.
        AddAdmin("1234")
        AddAntiHacking()
        AddForbiddenCountries()
        AddSipServer("AddNew")
        AddTelModell()
        AddWeekDays()
        ' Closing and releasing here leaves no connection to the file open when the method
        ' returns.
        oConn.Close()
        oConn = Nothing
        objTable = Nothing
        cat = Nothing
    End Sub
End Module
