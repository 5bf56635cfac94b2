''' <summary>
''' Writes default and seed rows into database tables through ADODB recordsets on the shared
''' connection oConn. Each routine opens an updatable recordset into a module-level variable, adds,
''' changes or deletes rows, commits with Update and usually reports through MsgBox with texts from
''' strCaptionTexts. The shared SQL string is overwritten before every Open. All routines except
''' AddWeekDays expect oConn to be open already. AddWeekDays replaces oConn with a new connection to
''' pbx.pck, and the error path of AddTelModell closes it.
''' </summary>
Module mAddRecords
    ''' <summary>
    ''' Scratch query text shared by every routine here; each one assigns it fresh before opening a
    ''' recordset, so no value carries over between calls.
    ''' </summary>
    Dim SQL As String = ""
    ''' <summary>
    ''' Empties Admin_Table and leaves a single row for the name "admin", whose Password column
    ''' holds the Encrypt output of the built-in default rather than the plain text.
    ''' </summary>
    Public Sub AddAdmin(sString As String)
        Dim AdminPassword As String = "1234"

        AdminPassword = Encrypt(AdminPassword)
        Admin = New ADODB.Recordset
        SQL = "select * from Admin_Table"
        ' A dynamic cursor with optimistic locking makes the recordset updatable, which the Delete
        ' and AddNew calls below need; a read-only open would reject both.
        Admin.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' Deletes every existing row in turn; MoveNext steps past the deleted record, and on an
        ' empty table the loop body never runs.
        While Admin.EOF <> True
            Admin.Delete()
            Admin.MoveNext()
        End While

        ' Runs after the table has been emptied, so the table ends with exactly this one admin
        ' row.
        Admin.AddNew()
        Admin.Fields("AdminName").Value = "admin"
        Admin.Fields("Password").Value = AdminPassword
        Admin.Update()

        ' Builds a multi-line notice from caption entries 703 to 706, joined with CR LF pairs and
        ' with a blank line before the last entry; m is shared state declared outside this module.
        m = strCaptionTexts(703) + Chr(13) + Chr(10)
        m += strCaptionTexts(704) + Chr(13) + Chr(10)
        m += strCaptionTexts(705) + Chr(13) + Chr(10)
        m += " " + Chr(13) + Chr(10)
        m += strCaptionTexts(706) + Chr(13) + Chr(10)

        ' Caption entry 509 is the title for the messages in AddAdmin, AddAntiHacking and
        ' AddForbiddenCountries.
        MsgBox(m, , strCaptionTexts(509))
    End Sub
    ''' <summary>
    ''' Appends one settings row without clearing the table or checking for an existing one, so each
    ''' call adds another row.
    ''' </summary>
    Public Sub AddAntiHacking()
        AntiHacking = New ADODB.Recordset
        SQL = "select * from AntiHacking_Table"
        AntiHacking.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        AntiHacking.AddNew()
        ' The numbers are written as strings; the provider converts them to each column's type
        ' when Update runs.
        AntiHacking.Fields("Requests").Value = "5"
        AntiHacking.Fields("Interval").Value = "1800"
        AntiHacking.Fields("Duration").Value = "86400"
        AntiHacking.Update()

        m = strCaptionTexts(710)
        MsgBox(m, , strCaptionTexts(509))
    End Sub
    ''' <summary>
    ''' Imports forbiddenCounties.txt, one "continent, country, prefix" line per row, into
    ''' ForbiddenCountries_Table with calls blocked. No duplicate check is made, so a second run
    ''' inserts every line again.
    ''' </summary>
    Public Sub AddForbiddenCountries()
        Dim doReturn As Boolean = False
        Dim i, j As Integer
        Dim oneLine As String = ""
        Dim strArr() As String = Nothing
        Dim Modell As String = ""
        Dim Type As String = ""
        Dim sContinent, sCountry, sPrefix As String
        Dim iLines As Integer = 0
        Dim aktline As Integer = 0

        sContinent = ""
        sCountry = ""
        sPrefix = ""
        i = 0
        aktline = 0
        Try


            ' The file name is spelled exactly as here. When the file is absent, nothing is
            ' written and the caption 712 notice is shown.
            If System.IO.File.Exists(LocalPath + "\forbiddenCounties.txt") = True Then
                Dim FileContents() As String = System.IO.File.ReadAllLines(LocalPath + "\forbiddenCounties.txt")

                iLines = FileContents.Length

                For aktline = 0 To iLines - 1


                    oneLine = FileContents(aktline)
                    ' Splits on commas. For "A, B, 99" this gives continent "A", country "B" and
                    ' prefix " 99"; the prefix is not trimmed, so the leading space is stored. A
                    ' line with fewer than three fields throws, and the Catch below reports it
                    ' while rows from earlier lines stay committed.
                    strArr = oneLine.Split(",")
                    sContinent = Trim(strArr(0))
                    sCountry = Trim(strArr(1))
                    sPrefix = (strArr(2))

                    ' Shows progress on frmInfo. Refresh forces a repaint because the loop runs on
                    ' the UI thread and would otherwise not redraw until it ends.
                    frmInfo.bezInfo.Text = "Reading " & sCountry & " " & sPrefix
                    frmInfo.bezInfo.Refresh()

                    ' A new recordset limited to the four written columns is opened for each file
                    ' line, and AddNew appends the line's row to it.
                    ForbiddenCountries = New ADODB.Recordset
                    SQL = "select Continent, Country, Prefix, CallsAllowed from ForbiddenCountries_Table"
                    ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ForbiddenCountries.AddNew()

                    ForbiddenCountries.Fields("Continent").Value = sContinent
                    ForbiddenCountries.Fields("Country").Value = sCountry
                    ForbiddenCountries.Fields("Prefix").Value = sPrefix
                    ' Every imported prefix starts out with calls not allowed.
                    ForbiddenCountries.Fields("CallsAllowed").Value = False
                    ForbiddenCountries.Update()
                Next

                ' Reached only when all lines were inserted without an exception.
                m = strCaptionTexts(711)
                MsgBox(m, , strCaptionTexts(509))


            Else
                m = strCaptionTexts(712)
                MsgBox(m, , strCaptionTexts(509))
            End If
        Catch ex As Exception
            ' The failure message combines caption entry 713 with the full exception text, and
            ' also uses entry 713 as its title instead of 509.
            m = strCaptionTexts(713)
            m = m + Chr(13) + Chr(10)
            m = m + "Error " + ex.ToString
            MsgBox(m, , strCaptionTexts(713))
            Exit Sub
        End Try


    End Sub
    ''' <summary>
    ''' sString selects the mode. "Update" fills empty fields of the DNu = 1 row with defaults, and
    ''' "AddNew" appends a fully defaulted row and then rewrites two entries of the key file. Any
    ''' other value does nothing, because the two If blocks are independent.
    ''' </summary>
    Public Sub AddSipServer(ByVal sString As String)
        Dim Php As String
        Dim s, sV As String

        If sString = "Update" Then
            SipServer = New ADODB.Recordset
            SQL = "select * from SipServer_Table"
            SQL += " Where DNu = 1"
            ' 2 and 3 are the numeric values of adOpenDynamic and adLockOptimistic, giving the
            ' same updatable recordset as the enum-based opens elsewhere in this module.
            SipServer.Open(SQL, oConn, 2, 3)


            ' Only the row with DNu = 1 is repaired; other rows in the table are not touched.
            If SipServer.EOF <> True Then
                SipServer.Update()

                ' Each field here follows one pattern: a DBNull is replaced first, then a value
                ' whose text is empty gets the default. Existing non-empty values are kept.
                If IsDBNull(SipServer.Fields("ListenIP").Value) = True Then SipServer.Fields("ListenIP").Value = ""
                If SipServer.Fields("ListenIP").Value.ToString = Trim("") Then SipServer.Fields("ListenIP").Value = ""
                If IsDBNull(SipServer.Fields("DomainRealm").Value) = True Then SipServer.Fields("DomainRealm").Value = ""
                If SipServer.Fields("DomainRealm").Value.ToString = Trim("") Then SipServer.Fields("DomainRealm").Value = ""

                If IsDBNull(SipServer.Fields("SipListenPort").Value) = True Then SipServer.Fields("SipListenPort").Value = "5060"
                If SipServer.Fields("SipListenPort").Value.ToString = Trim("") Then SipServer.Fields("SipListenPort").Value = "5060"

                If IsDBNull(SipServer.Fields("TelnetPort").Value) = True Then SipServer.Fields("TelnetPort").Value = "5099"
                If SipServer.Fields("TelnetPort").Value.ToString = Trim("") Then SipServer.Fields("TelnetPort").Value = "5099"

                ' The default RTP range runs from 9000 to 9149, that is 9149 - 9000 + 1 = 150
                ' ports.
                If IsDBNull(SipServer.Fields("RTPStartPort").Value) = True Then SipServer.Fields("RTPStartPort").Value = "9000"
                If SipServer.Fields("RTPStartPort").Value.ToString = Trim("") Then SipServer.Fields("RTPStartPort").Value = "9000"
                If IsDBNull(SipServer.Fields("RTPEndPort").Value) = True Then SipServer.Fields("RTPEndPort").Value = "9149"
                If SipServer.Fields("RTPEndPort").Value.ToString = Trim("") Then SipServer.Fields("RTPEndPort").Value = "9149"

                If IsDBNull(SipServer.Fields("Codec").Value) = True Then SipServer.Fields("Codec").Value = "324"
                If SipServer.Fields("Codec").Value.ToString = Trim("") Then SipServer.Fields("Codec").Value = "324"

                ' These two fields are only checked for DBNull, so a stored empty text stays as it
                ' is.
                If IsDBNull(SipServer.Fields("ExternInactiveFrom").Value) = True Then SipServer.Fields("ExternInactiveFrom").Value = ""
                If IsDBNull(SipServer.Fields("ExternInactiveTo").Value) = True Then SipServer.Fields("ExternInactiveTo").Value = ""

                ' The default sound files are built from LocalPath at call time, so the stored
                ' paths are absolute and follow the install folder in use when this runs.
                If IsDBNull(SipServer.Fields("DialToneMusic").Value) = True Then SipServer.Fields("DialToneMusic").Value = LocalPath + "\SystemMsg\DialTone.wav"
                If SipServer.Fields("DialToneMusic").Value.ToString = Trim("") Then SipServer.Fields("DialToneMusic").Value = LocalPath + "\SystemMsg\DialTone.wav"
                If IsDBNull(SipServer.Fields("HoldMusic").Value) = True Then SipServer.Fields("HoldMusic").Value = LocalPath + "\SystemMsg\Hold.wav"
                If SipServer.Fields("HoldMusic").Value.ToString = Trim("") Then SipServer.Fields("HoldMusic").Value = LocalPath + "\SystemMsg\Hold.wav"
                If IsDBNull(SipServer.Fields("ForbiddenMusic").Value) = True Then SipServer.Fields("ForbiddenMusic").Value = LocalPath + "\SystemMsg\Spanish\forbidden.wav"
                If SipServer.Fields("ForbiddenMusic").Value.ToString = Trim("") Then SipServer.Fields("ForbiddenMusic").Value = LocalPath + "\SystemMsg\Spanish\forbidden.wav"
                If IsDBNull(SipServer.Fields("TransferBlindMusic").Value) = True Then SipServer.Fields("TransferBlindMusic").Value = LocalPath + "\SystemMsg\Hold.wav"
                If SipServer.Fields("TransferBlindMusic").Value.ToString = Trim("") Then SipServer.Fields("TransferBlindMusic").Value = LocalPath + "\SystemMsg\Hold.wav"
                If IsDBNull(SipServer.Fields("AnswerMachineMusic").Value) = True Then SipServer.Fields("AnswerMachineMusic").Value = ""
                If SipServer.Fields("AnswerMachineMusic").Value.ToString = Trim("") Then SipServer.Fields("AnswerMachineMusic").Value = ""

                ' Both branches assign False, so RegOnStartup is always reset, unlike the
                ' fill-if-empty fields around it.
                If IsDBNull(SipServer.Fields("RegOnStartup").Value) = True Then
                    SipServer.Fields("RegOnStartup").Value = False
                Else
                    SipServer.Fields("RegOnStartup").Value = False
                End If
                If IsDBNull(SipServer.Fields("DTMFTimeout").Value) = True Then SipServer.Fields("DTMFTimeout").Value = "3"
                If SipServer.Fields("DTMFTimeout").Value.ToString = Trim("") Then SipServer.Fields("DTMFTimeout").Value = "3"
                If IsDBNull(SipServer.Fields("RedirectExtTimeOut").Value) = True Then SipServer.Fields("RedirectExtTimeOut").Value = "12"
                If SipServer.Fields("RedirectExtTimeOut").Value.ToString = Trim("") Then SipServer.Fields("RedirectExtTimeOut").Value = "12"
                If IsDBNull(SipServer.Fields("AnswerMachineRecordTimeout").Value) = True Then SipServer.Fields("AnswerMachineRecordTimeout").Value = "20"
                If SipServer.Fields("AnswerMachineRecordTimeout").Value.ToString = Trim("") Then SipServer.Fields("AnswerMachineRecordTimeout").Value = "20"
                If IsDBNull(SipServer.Fields("Language").Value) = True Then SipServer.Fields("Language").Value = "English"
                If SipServer.Fields("Language").Value.ToString = Trim("") Then SipServer.Fields("Language").Value = "English"

                ' These three fields get only the DBNull check, with no empty-text check.
                If IsDBNull(SipServer.Fields("CountryPrefix").Value) = True Then SipServer.Fields("CountryPrefix").Value = ""
                If IsDBNull(SipServer.Fields("RedirectPBX").Value) = True Then SipServer.Fields("RedirectPBX").Value = False
                If IsDBNull(SipServer.Fields("RedirectNb").Value) = True Then SipServer.Fields("RedirectNb").Value = ""

                If IsDBNull(SipServer.Fields("SubnetMask").Value) = True Then SipServer.Fields("SubnetMask").Value = ""
                If SipServer.Fields("SubnetMask").Value.ToString = Trim("") Then SipServer.Fields("SubnetMask").Value = ""
                If IsDBNull(SipServer.Fields("Gateway").Value) = True Then SipServer.Fields("Gateway").Value = ""
                If SipServer.Fields("Gateway").Value.ToString = Trim("") Then SipServer.Fields("Gateway").Value = ""
                If IsDBNull(SipServer.Fields("DNS").Value) = True Then SipServer.Fields("DNS").Value = ""
                If SipServer.Fields("DNS").Value.ToString = Trim("") Then SipServer.Fields("DNS").Value = ""

                ' TelnetServer and Autoprovisioning are always forced to False, and
                ' StartHTTPServer is always forced to True, whatever was stored before.
                If IsDBNull(SipServer.Fields("TelnetServer").Value) = True Then
                    SipServer.Fields("TelnetServer").Value = False
                Else
                    SipServer.Fields("TelnetServer").Value = False
                End If
                If IsDBNull(SipServer.Fields("StartHTTPServer").Value) = True Then
                    SipServer.Fields("StartHTTPServer").Value = True
                Else
                    SipServer.Fields("StartHTTPServer").Value = True
                End If
                If IsDBNull(SipServer.Fields("Autoprovisioning").Value) = True Then
                    SipServer.Fields("Autoprovisioning").Value = False
                Else
                    SipServer.Fields("Autoprovisioning").Value = False
                End If

                If IsDBNull(SipServer.Fields("TransferBlindTimeout").Value) = True Then SipServer.Fields("TransferBlindTimeout").Value = "20"
                If SipServer.Fields("TransferBlindTimeout").Value.ToString = Trim("") Then SipServer.Fields("TransferBlindTimeout").Value = "20"
                If IsDBNull(SipServer.Fields("IncommingCallTimeout").Value) = True Then SipServer.Fields("IncommingCallTimeout").Value = "45"
                If SipServer.Fields("IncommingCallTimeout").Value.ToString = Trim("") Then SipServer.Fields("IncommingCallTimeout").Value = "45"
                ' A single Update commits all the field changes above together.
                SipServer.Update()
            Else
                ' When no DNu = 1 row exists, the recordset is released before the table is
                ' dropped. The drop discards any other rows, and Check_SipServer_Table is then
                ' called with the table gone.
                SipServer.Close()
                SipServer = Nothing
                oConn.Execute("DROP Table SipServer_Table")
                Check_SipServer_Table()
            End If

        End If

        ' No check for an existing DNu = 1 row is made before this insert.
        If sString = "AddNew" Then
            SipServer = New ADODB.Recordset
            SQL = "select * from SipServer_Table"
            SipServer.Open(SQL, oConn, 2, 3)
            SipServer.AddNew()
            SipServer.Fields("DNu").Value = "1"

            SipServer.Fields("ListenIP").Value = ""
            SipServer.Fields("DomainRealm").Value = ""
            SipServer.Fields("SipListenPort").Value = "5060"
            SipServer.Fields("TelnetPort").Value = "5099"
            SipServer.Fields("RTPStartPort").Value = "9000"
            SipServer.Fields("RTPEndPort").Value = "9149"
            SipServer.Fields("Codec").Value = "324"
            SipServer.Fields("ExternInactiveFrom").Value = ""
            SipServer.Fields("ExternInactiveTo").Value = ""
            SipServer.Fields("DialToneMusic").Value = LocalPath + "\SystemMsg\DialTone.wav"
            SipServer.Fields("HoldMusic").Value = LocalPath + "\SystemMsg\Hold.wav"
            SipServer.Fields("ForbiddenMusic").Value = LocalPath + "\SystemMsg\Spanish\forbidden.wav"
            SipServer.Fields("TransferBlindMusic").Value = LocalPath + "\SystemMsg\Hold.wav"
            SipServer.Fields("AnswerMachineMusic").Value = ""
            ' AddNew uses 15 here, while the Update branch fills a missing value with 20.
            ' PickUpCallKey, AnswerMachine, RecordMessage and RecordAllCalls are set only in this
            ' branch.
            SipServer.Fields("AnswerMachineRecordTimeout").Value = "15"
            SipServer.Fields("PickUpCallKey").Value = "55"

            SipServer.Fields("RegOnStartup").Value = False
            SipServer.Fields("DTMFTimeout").Value = "3"
            SipServer.Fields("RedirectExtTimeOut").Value = "12"
            SipServer.Fields("AnswerMachine").Value = False
            SipServer.Fields("RecordMessage").Value = False
            SipServer.Fields("RecordAllCalls").Value = False
            ' The language comes from the current AktLang, whereas the Update branch falls back to
            ' "English".
            SipServer.Fields("Language").Value = AktLang

            SipServer.Fields("CountryPrefix").Value = ""
            SipServer.Fields("RedirectPBX").Value = False
            SipServer.Fields("RedirectNb").Value = ""

            SipServer.Fields("SubnetMask").Value = ""
            SipServer.Fields("Gateway").Value = ""
            SipServer.Fields("DNS").Value = ""
            SipServer.Fields("TelnetServer").Value = False
            SipServer.Fields("Autoprovisioning").Value = False

            SipServer.Fields("TransferBlindTimeout").Value = "20"
            SipServer.Fields("IncommingCallTimeout").Value = "45"


            SipServer.Update()

            ' The key file must have at least 18 lines for entries 14 and 17 to exist. This block
            ' has no Try, so a missing file or short content throws to the caller after the row
            ' above has already been committed.
            Dim oneLine() As String = System.IO.File.ReadAllLines(aktKeyFile)
            Dim PassWord As String = ""

            ' The current date in short format follows the regional settings, so the text that
            ' gets encrypted depends on the machine's locale.
            Php = FormatDateTime(Now, DateFormat.ShortDate)
            s = Php
            sV = Php

            ' PassWord and sV both come from Encrypt applied to the same date text.
            PassWord = Encrypt(s)
            sV = Encrypt(s)
            oneLine(14) = PassWord
            ' The first write stores only entry 14. The second write stores the whole array again
            ' with entry 17 changed too, so the final file holds both new entries.
            System.IO.File.WriteAllLines(aktKeyFile, oneLine)
            oneLine(17) = sV
            System.IO.File.WriteAllLines(aktKeyFile, oneLine)

        End If
    End Sub
    ''' <summary>
    ''' Merges modell.txt, one "model,type" line per row, into TelModell_Table. A known model gets
    ''' its Type updated when it differs, and an unknown model is inserted. The info message appears
    ''' only when at least one model was inserted, not for updates alone.
    ''' </summary>
    Public Sub AddTelModell()
        Dim doReturn As Boolean = False
        Dim Modell As String = ""
        Dim aOneLine() As String = Nothing
        Dim Type As String = ""
        Dim iLines As Integer = 0
        Dim aktLine As Integer = 0
        Dim i As Integer
        Try
            If System.IO.File.Exists(LocalPath + "\modell.txt") = True Then
                Dim FileContents() As String = System.IO.File.ReadAllLines(LocalPath + "\modell.txt")

                iLines = FileContents.Length

                For aktLine = 0 To iLines - 1
                    Dim oneLine As String = FileContents(aktLine)
                    aOneLine = oneLine.Split(",")

                    ' The model and type are used untrimmed, so spaces around the comma become
                    ' part of the stored values and of the lookup key.
                    Modell = aOneLine(0)
                    Type = aOneLine(1)

                    TelModell = New ADODB.Recordset
                    SQL = "select * from TelModell_Table"
                    ' Single quotes are doubled so that a model name containing one stays inside
                    ' the SQL literal; O'X becomes 'O''X'.
                    SQL += " Where Modell = '" & Replace(Modell, "'", "''") & "'"
                    TelModell.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    If TelModell.EOF <> True Then
                        ' Writes only when the type differs, so an unchanged line causes no
                        ' database write.
                        If Type <> TelModell.Fields("Type").Value.ToString Then
                            TelModell.Fields("Type").Value = Type
                            TelModell.Update()
                        End If
                    Else
                        TelModell.AddNew()
                        TelModell.Fields("Modell").Value = Modell
                        TelModell.Fields("Type").Value = Type
                        TelModell.Update()
                        ' Only inserts set the flag; updated types alone do not trigger the
                        ' message.
                        doReturn = True
                    End If
                Next
                aOneLine = Nothing
                If doReturn = True Then
                    m = "Tel Modells updatet"
                    MsgBox(m, , "Info")
                    doReturn = False
                End If
            Else
                m = "Cannot find File (modell.txt)"
                MsgBox(m, , "Info")
            End If



        Catch ex As Exception
            ' The error text is shown in a message box. oConn is
            ' closed, so later use needs a reopened connection, as AddWeekDays does.
            m = ex.ToString
            MsgBox(m, , "Info")
            oConn.Close()
            Check_TelModell_Table("True")
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Opens a new connection to pbx.pck and stores it in the shared oConn that the other routines
    ''' use. It then makes sure WeekDays_Table holds one row of day names for each of four
    ''' languages. Each language row is inserted only when none exists for it, so calling this again
    ''' changes nothing.
    ''' </summary>
    Public Sub AddWeekDays()
        Dim strPath As String = LocalPath + "\pbx.pck"


        oConn = New ADODB.Connection
        ' The file is opened through the Jet 4.0 OLE DB provider, so it is read as a Jet database
        ' whatever its extension.
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + strPath + ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER")

        AllDaysOfTheWeek = New ADODB.Recordset
        SQL = "select * from WeekDays_Table"
        ' Rows are matched only by this exact AktLang text, so "Spanish", "Deutsch", "English" and
        ' "Francaise" act as the keys.
        SQL += " Where AktLang = 'Spanish'"
        AllDaysOfTheWeek.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' EOF right after Open means no row exists for this language yet.
        If AllDaysOfTheWeek.EOF = True Then


            AllDaysOfTheWeek.AddNew()
            AllDaysOfTheWeek.Fields("AktLang").Value = "Spanish"
            AllDaysOfTheWeek.Fields("ChooseDay").Value = "<< elige día >>"
            AllDaysOfTheWeek.Fields("Monday").Value = "Lunes"
            AllDaysOfTheWeek.Fields("Tuesday").Value = "Martes"
            AllDaysOfTheWeek.Fields("Wednesday").Value = "Miércoles"
            AllDaysOfTheWeek.Fields("Thursday").Value = "Jueves"
            AllDaysOfTheWeek.Fields("Friday").Value = "Viernes"
            AllDaysOfTheWeek.Fields("Saturday").Value = "Sabado"
            AllDaysOfTheWeek.Fields("Sunday").Value = "Domingo"


            AllDaysOfTheWeek.Update()
        End If
        ' A fresh recordset is used for each language query.
        AllDaysOfTheWeek = New ADODB.Recordset

        SQL = "select * from WeekDays_Table"
        SQL += " Where AktLang =  'Deutsch'"
        AllDaysOfTheWeek.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If AllDaysOfTheWeek.EOF = True Then


            AllDaysOfTheWeek.AddNew()
            AllDaysOfTheWeek.Fields("AktLang").Value = "Deutsch"
            AllDaysOfTheWeek.Fields("ChooseDay").Value = "<< Tag wählen >>"
            AllDaysOfTheWeek.Fields("Monday").Value = "Montag"
            AllDaysOfTheWeek.Fields("Tuesday").Value = "Dienstag"
            AllDaysOfTheWeek.Fields("Wednesday").Value = "Mittwoch"
            AllDaysOfTheWeek.Fields("Thursday").Value = "Donnerstag"
            AllDaysOfTheWeek.Fields("Friday").Value = "Freitag"
            AllDaysOfTheWeek.Fields("Saturday").Value = "Samstag"
            AllDaysOfTheWeek.Fields("Sunday").Value = "Sonntag"

            AllDaysOfTheWeek.Update()
        End If
        AllDaysOfTheWeek = New ADODB.Recordset

        SQL = "select * from WeekDays_Table"
        SQL += " Where AktLang =  'English'"
        AllDaysOfTheWeek.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If AllDaysOfTheWeek.EOF = True Then


            AllDaysOfTheWeek.AddNew()
            AllDaysOfTheWeek.Fields("AktLang").Value = "English"
            AllDaysOfTheWeek.Fields("ChooseDay").Value = "<< choose day >>"
            AllDaysOfTheWeek.Fields("Monday").Value = "Monday"
            AllDaysOfTheWeek.Fields("Tuesday").Value = "Tuesday"
            AllDaysOfTheWeek.Fields("Wednesday").Value = "Wednesday"
            AllDaysOfTheWeek.Fields("Thursday").Value = "Thursday"
            AllDaysOfTheWeek.Fields("Friday").Value = "Friday"
            AllDaysOfTheWeek.Fields("Saturday").Value = "Saturday"
            AllDaysOfTheWeek.Fields("Sunday").Value = "Sunday"

            AllDaysOfTheWeek.Update()
        End If

        AllDaysOfTheWeek = New ADODB.Recordset

        SQL = "select * from WeekDays_Table"
        SQL += " Where AktLang =  'Francaise'"
        AllDaysOfTheWeek.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' As with the other languages, an existing "Francaise" row is left unchanged even if its
        ' texts differ from these.
        If AllDaysOfTheWeek.EOF = True Then


            AllDaysOfTheWeek.AddNew()
            AllDaysOfTheWeek.Fields("AktLang").Value = "Francaise"
            AllDaysOfTheWeek.Fields("ChooseDay").Value = "<<Choisissez jours>>"
            AllDaysOfTheWeek.Fields("Monday").Value = "Lundi"
            AllDaysOfTheWeek.Fields("Tuesday").Value = "Mardi"
            AllDaysOfTheWeek.Fields("Wednesday").Value = "Mercredi"
            AllDaysOfTheWeek.Fields("Thursday").Value = "Jeudi"
            AllDaysOfTheWeek.Fields("Friday").Value = "Vendredi"
            AllDaysOfTheWeek.Fields("Saturday").Value = "Samedi"
            AllDaysOfTheWeek.Fields("Sunday").Value = "Dimanche"

            AllDaysOfTheWeek.Update()
        End If

    End Sub
End Module
