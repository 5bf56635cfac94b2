' Four Subs build an XML provisioning file for one phone model each. Each loads a model template
' from LocalPath\Templates and looks up elements under /gs_provision by XPath. It overwrites their
' text with the MAC, static or DHCP addressing, account, phonebook, firmware, tone and language
' values read from frmProvisioning, frmGeneralForm and frmAddEditLogin. It then replaces
' cfg<MAC>.xml under LocalPath\Provisioning and shows a confirmation. The Subs share no state with
' each other beyond those forms, LocalPath and m, so the form controls must already hold the
' phone's values when one is called.
Imports System.Xml
Imports System.IO

Module mCreateXML

    ''' <summary>
    ''' Builds the GXP280 file from gxp280.xml. Unlike the other three Subs it sets no dial pattern,
    ''' tone or language elements, and it is the only one that writes P399.
    ''' </summary>
    Public Sub Create_GXP280(ByVal sTelType As String)
        Dim mac As String
        ' The MAC is used exactly as typed, with no format check; the same text becomes both part
        ' of the file name and the content of the mac element.
        mac = frmProvisioning.txtMAC.Text

        ' Example: MAC text "AABBCCDDEEFF" gives LocalPath & "\Provisioning\cfgAABBCCDDEEFF.xml".
        ' An empty MAC box gives "cfg.xml".
        Dim fileName As String = LocalPath & "\Provisioning\" & "cfg" & mac & ".xml"

        ' Cargar el documento desde un archivo

        Dim doc As New XmlDocument()
        Dim settings As New XmlWriterSettings()
        ' Load throws if the template is missing or is not well-formed XML. Nothing under
        ' Provisioning has been touched at that point, so an existing file survives.
        doc.Load(LocalPath & "\Templates\gxp280.xml")



        ' These variables hold references into doc, so assigning their InnerText later edits the
        ' loaded document in place rather than a copy.
        Dim nodo1, nodo8, nodo9, nodo10, nodo11, nodo12, nodo13, nodo14, nodo15, nodo16, nodo17, nodo18, nodo19, nodo20, nodo21, nodo22, nodo23, nodo24 As Xml.XmlNode
        ' SelectSingleNode returns Nothing when the template lacks the element, and the InnerText
        ' assignment further down then throws NullReferenceException. Every path looked up in this
        ' Sub must therefore exist in gxp280.xml.
        nodo1 = doc.SelectSingleNode("/gs_provision/mac")
        ' P8 through P24 are fetched as one block because both branches of the static/DHCP test
        ' below write all seventeen of them.
        nodo8 = doc.SelectSingleNode("/gs_provision/config/P8") 'addressing method 
        nodo9 = doc.SelectSingleNode("/gs_provision/config/P9")
        nodo10 = doc.SelectSingleNode("/gs_provision/config/P10")
        nodo11 = doc.SelectSingleNode("/gs_provision/config/P11")
        nodo12 = doc.SelectSingleNode("/gs_provision/config/P12")
        nodo13 = doc.SelectSingleNode("/gs_provision/config/P13")
        nodo14 = doc.SelectSingleNode("/gs_provision/config/P14")
        nodo15 = doc.SelectSingleNode("/gs_provision/config/P15")
        nodo16 = doc.SelectSingleNode("/gs_provision/config/P16")
        nodo17 = doc.SelectSingleNode("/gs_provision/config/P17")
        nodo18 = doc.SelectSingleNode("/gs_provision/config/P18")
        nodo19 = doc.SelectSingleNode("/gs_provision/config/P19")
        nodo20 = doc.SelectSingleNode("/gs_provision/config/P20")
        nodo21 = doc.SelectSingleNode("/gs_provision/config/P21")
        nodo22 = doc.SelectSingleNode("/gs_provision/config/P22")
        nodo23 = doc.SelectSingleNode("/gs_provision/config/P23")
        nodo24 = doc.SelectSingleNode("/gs_provision/config/P24")

        ' telIP and TelArray are scratch values reused in turn for the phone IP, mask, gateway and
        ' DNS strings.
        Dim telIP As String = ""
        Dim TelArray() As String = Nothing

        ' The sixteen octet strings start empty and are only filled in static mode. The DHCP
        ' branch below writes its own empty strings rather than reading these.
        Dim ip1 As String = ""
        Dim ip2 As String = ""
        Dim ip3 As String = ""
        Dim ip4 As String = ""

        Dim sm1 As String = ""
        Dim sm2 As String = ""
        Dim sm3 As String = ""
        Dim sm4 As String = ""

        Dim gw1 As String = ""
        Dim gw2 As String = ""
        Dim gw3 As String = ""
        Dim gw4 As String = ""

        Dim dns1 As String = ""
        Dim dns2 As String = ""
        Dim dns3 As String = ""
        Dim dns4 As String = ""

        ' Addresses are split only in static mode, and before any node is written. A malformed
        ' entry therefore throws here, and the old file for this MAC stays untouched.
        If (frmProvisioning.rdbStaticIP.Checked = True) Then

            telIP = frmProvisioning.txtTelIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            ip1 = TelArray(0) : ip2 = TelArray(1) : ip3 = TelArray(2) : ip4 = TelArray(3)

            ' Mask, gateway and DNS come from frmGeneralForm and are the same for every phone;
            ' only the phone's own address comes from frmProvisioning.
            telIP = frmGeneralForm.txtSubnetMask.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            sm1 = TelArray(0) : sm2 = TelArray(1) : sm3 = TelArray(2) : sm4 = TelArray(3)

            telIP = frmGeneralForm.txtGatewayIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            gw1 = TelArray(0) : gw2 = TelArray(1) : gw3 = TelArray(2) : gw4 = TelArray(3)

            telIP = frmGeneralForm.txtDNSIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            dns1 = TelArray(0) : dns2 = TelArray(1) : dns3 = TelArray(2) : dns4 = TelArray(3)

        End If
        With frmProvisioning
            ' nodo1 is /gs_provision/mac, a sibling of config rather than a child of it. It
            ' receives the same MAC text that names the file.
            nodo1.InnerText = .txtMAC.Text

            If (.rdbStaticIP.Checked = True) Then

                ' Static mode pairs P8 = "1" with four octets per address: P9–P12 the phone IP,
                ' P13–P16 the mask, P17–P20 the gateway and P21–P24 the DNS, one octet per
                ' element.
                nodo8.InnerText = "1"                 'Fijamos la IP a la IP de la central.
                nodo9.InnerText = ip1
                nodo10.InnerText = ip2
                nodo11.InnerText = ip3
                nodo12.InnerText = ip4
                nodo13.InnerText = sm1
                nodo14.InnerText = sm2
                nodo15.InnerText = sm3
                nodo16.InnerText = sm4
                nodo17.InnerText = gw1
                nodo18.InnerText = gw2
                nodo19.InnerText = gw3
                nodo20.InnerText = gw4
                nodo21.InnerText = dns1
                nodo22.InnerText = dns2
                nodo23.InnerText = dns3
                nodo24.InnerText = dns4

            Else
                nodo8.InnerText = "0"               'Si no se fija la ip pasamos el parametro P8 = 0.
                ' Trim("") is just an empty string. Clearing P9–P24 keeps any octets stored in the
                ' template from ending up in a DHCP phone's file.
                nodo9.InnerText = Trim("")
                nodo10.InnerText = Trim("")
                nodo11.InnerText = Trim("")
                nodo12.InnerText = Trim("")
                nodo13.InnerText = Trim("")
                nodo14.InnerText = Trim("")
                nodo15.InnerText = Trim("")
                nodo16.InnerText = Trim("")
                nodo17.InnerText = Trim("")
                nodo18.InnerText = Trim("")
                nodo19.InnerText = Trim("")
                nodo20.InnerText = Trim("")
                nodo21.InnerText = Trim("")
                nodo22.InnerText = Trim("")
                nodo23.InnerText = Trim("")
                nodo24.InnerText = Trim("")
            End If


            'Buscamos el path del dispositivo hacia la nube


            Dim firmPath As String = "provisioning.example/firmware/gxp280"
            Dim nodo192 As Xml.XmlNode
            nodo192 = doc.SelectSingleNode("/gs_provision/config/P192")
            ' P192 receives a fixed literal per model that no form value affects, so moving the
            ' firmware means editing this string in each Sub.
            nodo192.InnerText = firmPath

            ' The listen IP from frmGeneralForm is written to P237 here and to P47 below, and with
            ' "/PhoneBook" appended to P331.
            Dim sIP As String = frmGeneralForm.txtListenIP.Text
            Dim nodo237 As Xml.XmlNode
            nodo237 = doc.SelectSingleNode("/gs_provision/config/P237")
            nodo237.InnerText = sIP

            Dim nodo270 As Xml.XmlNode
            nodo270 = doc.SelectSingleNode("/gs_provision/config/P270")
            ' In this Sub P270 and P3 both receive the display name from frmAddEditLogin.
            nodo270.InnerText = frmAddEditLogin.txtName.Text

            Dim nodo47 As Xml.XmlNode
            nodo47 = doc.SelectSingleNode("/gs_provision/config/P47")
            nodo47.InnerText = frmGeneralForm.txtListenIP.Text

            Dim nodo36 As Xml.XmlNode
            ' The variable named nodo36 selects P35. P35 and the P36 element selected next both
            ' receive the same login text.
            nodo36 = doc.SelectSingleNode("/gs_provision/config/P35")
            nodo36.InnerText = frmAddEditLogin.txtLogin.Text

            Dim nodo360 As Xml.XmlNode
            nodo360 = doc.SelectSingleNode("/gs_provision/config/P36")
            nodo360.InnerText = frmAddEditLogin.txtLogin.Text

            Dim nodo34 As Xml.XmlNode
            nodo34 = doc.SelectSingleNode("/gs_provision/config/P34")
            ' The password text is copied unchanged into the element and is therefore stored in
            ' the saved file.
            nodo34.InnerText = frmAddEditLogin.txtPassword.Text

            Dim nodo3 As Xml.XmlNode
            nodo3 = doc.SelectSingleNode("/gs_provision/config/P3")
            nodo3.InnerText = frmAddEditLogin.txtName.Text

            Dim nodo330 As Xml.XmlNode
            nodo330 = doc.SelectSingleNode("/gs_provision/config/P330")
            ' P330 = "1", P332 = "30" and P333 = "1" are fixed values, written identically by all
            ' four Subs.
            nodo330.InnerText = "1"

            Dim nodo331 As Xml.XmlNode
            nodo331 = doc.SelectSingleNode("/gs_provision/config/P331")
            nodo331.InnerText = frmGeneralForm.txtListenIP.Text & "/PhoneBook"

            Dim nodo332 As Xml.XmlNode
            nodo332 = doc.SelectSingleNode("/gs_provision/config/P332")
            nodo332.InnerText = "30"

            Dim nodo333 As Xml.XmlNode
            nodo333 = doc.SelectSingleNode("/gs_provision/config/P333")
            nodo333.InnerText = "1"


            Dim nodo399 As Xml.XmlNode
            nodo399 = doc.SelectSingleNode("/gs_provision/config/P399")
            ' Only this Sub writes P399, always with the fixed value "ES".
            nodo399.InnerText = "ES"


        End With

        ' Kill throws when the file does not exist, which is why the check comes first. The old
        ' file is removed only once the new document is complete.
        If File.Exists(fileName) Then
            Kill(fileName)
        End If
        ' This save uses the same LocalPath file name as the delete above.
        doc.Save(fileName)
        m = "Archivo de configuration creado"
        ' The message is reached only after Save returns. Any exception earlier in the Sub
        ' propagates to the caller without it, so seeing it means the file was written.
        MsgBox(m, MsgBoxStyle.OkOnly, "Info")

    End Sub


    ''' <summary>
    ''' Builds the GXP1405 file from gxp1405.xml. Compared with Create_GXP280 it adds the P290
    ''' pattern, the tone elements P104/P1488/P1489 and the language elements P64/P1362, writes no
    ''' P399, and sets the elements in a different order.
    ''' </summary>
    Public Sub Create_GXP1405(ByVal sTelType As String)
        Dim mac As String
        mac = frmProvisioning.txtMAC.Text

        ' The file name depends only on the MAC, not on the model. Provisioning the same MAC
        ' through another Sub therefore replaces the earlier file.
        Dim fileName As String = LocalPath & "\Provisioning\" & "cfg" & mac & ".xml"

        ' Cargar el documento desde un archivo

        Dim doc As New XmlDocument()
        Dim settings As New XmlWriterSettings()
        ' The template must contain every path selected below, including P290, P104, P1488, P1489,
        ' P64 and P1362. Otherwise the matching InnerText assignment throws.
        doc.Load(LocalPath & "\Templates\gxp1405.xml")


        Dim nodo1 As Xml.XmlNode
        Dim nodo8, nodo9, nodo10, nodo11, nodo12, nodo13, nodo14, nodo15, nodo16, nodo17, nodo18, nodo19, nodo20, nodo21, nodo22, nodo23, nodo24 As Xml.XmlNode
        ' The lookup rule is as in Create_GXP280: a missing element yields Nothing and the later
        ' assignment throws NullReferenceException.
        nodo1 = doc.SelectSingleNode("/gs_provision/mac")
        nodo8 = doc.SelectSingleNode("/gs_provision/config/P8") 'addressing method 
        nodo9 = doc.SelectSingleNode("/gs_provision/config/P9")
        nodo10 = doc.SelectSingleNode("/gs_provision/config/P10")
        nodo11 = doc.SelectSingleNode("/gs_provision/config/P11")
        nodo12 = doc.SelectSingleNode("/gs_provision/config/P12")
        nodo13 = doc.SelectSingleNode("/gs_provision/config/P13")
        nodo14 = doc.SelectSingleNode("/gs_provision/config/P14")
        nodo15 = doc.SelectSingleNode("/gs_provision/config/P15")
        nodo16 = doc.SelectSingleNode("/gs_provision/config/P16")
        nodo17 = doc.SelectSingleNode("/gs_provision/config/P17")
        nodo18 = doc.SelectSingleNode("/gs_provision/config/P18")
        nodo19 = doc.SelectSingleNode("/gs_provision/config/P19")
        nodo20 = doc.SelectSingleNode("/gs_provision/config/P20")
        nodo21 = doc.SelectSingleNode("/gs_provision/config/P21")
        nodo22 = doc.SelectSingleNode("/gs_provision/config/P22")
        nodo23 = doc.SelectSingleNode("/gs_provision/config/P23")
        nodo24 = doc.SelectSingleNode("/gs_provision/config/P24")

        Dim telIP As String = ""
        Dim TelArray() As String = Nothing

        Dim ip1 As String = ""
        Dim ip2 As String = ""
        Dim ip3 As String = ""
        Dim ip4 As String = ""

        Dim sm1 As String = ""
        Dim sm2 As String = ""
        Dim sm3 As String = ""
        Dim sm4 As String = ""

        Dim gw1 As String = ""
        Dim gw2 As String = ""
        Dim gw3 As String = ""
        Dim gw4 As String = ""

        Dim dns1 As String = ""
        Dim dns2 As String = ""
        Dim dns3 As String = ""
        Dim dns4 As String = ""


        ' Here the addresses are split inside the With block, but still before any node is
        ' written, so a bad address leaves the existing file in place.
        With frmProvisioning

            If (.rdbStaticIP.Checked = True) Then

                telIP = .txtTelIP.Text
                ' Same split rule as in Create_GXP280: exactly the first four dot-separated parts
                ' are used, and fewer than four throws.
                TelArray = telIP.Split(".") 'dividimos la ip por puntos.
                ip1 = TelArray(0) : ip2 = TelArray(1) : ip3 = TelArray(2) : ip4 = TelArray(3)

                telIP = frmGeneralForm.txtSubnetMask.Text
                TelArray = telIP.Split(".") 'dividimos la ip por puntos.
                sm1 = TelArray(0) : sm2 = TelArray(1) : sm3 = TelArray(2) : sm4 = TelArray(3)

                telIP = frmGeneralForm.txtGatewayIP.Text
                TelArray = telIP.Split(".") 'dividimos la ip por puntos.
                gw1 = TelArray(0) : gw2 = TelArray(1) : gw3 = TelArray(2) : gw4 = TelArray(3)

                telIP = frmGeneralForm.txtDNSIP.Text
                TelArray = telIP.Split(".") 'dividimos la ip por puntos.
                dns1 = TelArray(0) : dns2 = TelArray(1) : dns3 = TelArray(2) : dns4 = TelArray(3)

            End If

            nodo1.InnerText = .txtMAC.Text


            Dim nodo270 As Xml.XmlNode
            nodo270 = doc.SelectSingleNode("/gs_provision/config/P270")
            ' As in Create_GXP280, P270 and P3 both receive the display name in this Sub.
            nodo270.InnerText = frmAddEditLogin.txtName.Text

            Dim nodo47 As Xml.XmlNode
            nodo47 = doc.SelectSingleNode("/gs_provision/config/P47")
            nodo47.InnerText = frmGeneralForm.txtListenIP.Text


            Dim nodo35 As Xml.XmlNode
            nodo35 = doc.SelectSingleNode("/gs_provision/config/P35")
            nodo35.InnerText = frmAddEditLogin.txtLogin.Text

            Dim nodo36 As Xml.XmlNode
            nodo36 = doc.SelectSingleNode("/gs_provision/config/P36")
            nodo36.InnerText = frmAddEditLogin.txtLogin.Text

            Dim nodo34 As Xml.XmlNode
            nodo34 = doc.SelectSingleNode("/gs_provision/config/P34")
            nodo34.InnerText = frmAddEditLogin.txtPassword.Text

            Dim nodo3 As Xml.XmlNode
            nodo3 = doc.SelectSingleNode("/gs_provision/config/P3")
            nodo3.InnerText = frmAddEditLogin.txtName.Text

            Dim nodo290 As Xml.XmlNode
            nodo290 = doc.SelectSingleNode("/gs_provision/config/P290")
            ' P290 gets the same fixed pattern string in this Sub and the two that follow. No form
            ' value changes it.
            nodo290.InnerText = "{ x+ | *x+ | *xx*x+ }"


            'TONES
            Dim nodo104 As Xml.XmlNode
            nodo104 = doc.SelectSingleNode("/gs_provision/config/P104")
            ' P104 receives whatever text bezExtToneIndex shows, unchecked. An empty box writes an
            ' empty element.
            nodo104.InnerText = .bezExtToneIndex.Text


            Dim nodo1488 As Xml.XmlNode
            nodo1488 = doc.SelectSingleNode("/gs_provision/config/P1488")
            ' Substring(0, 1) keeps only the first character of the login, so login "2001" gives
            ' "[2]xx". An empty login throws ArgumentOutOfRangeException before the old file is
            ' touched.
            nodo1488.InnerText = "[" & frmAddEditLogin.txtLogin.Text.Substring(0, 1) & "]xx"

            Dim nodo1489 As Xml.XmlNode
            nodo1489 = doc.SelectSingleNode("/gs_provision/config/P1489")
            nodo1489.InnerText = .bezInternToneIndex.Text


            ' Writing the addressing after the tone elements does not change the output, since
            ' each assignment targets a separate element.
            If (.rdbStaticIP.Checked = True) Then

                nodo8.InnerText = "1"                 'Fijamos la IP a la IP de la central.
                nodo9.InnerText = ip1
                nodo10.InnerText = ip2
                nodo11.InnerText = ip3
                nodo12.InnerText = ip4
                nodo13.InnerText = sm1
                nodo14.InnerText = sm2
                nodo15.InnerText = sm3
                nodo16.InnerText = sm4
                nodo17.InnerText = gw1
                nodo18.InnerText = gw2
                nodo19.InnerText = gw3
                nodo20.InnerText = gw4
                nodo21.InnerText = dns1
                nodo22.InnerText = dns2
                nodo23.InnerText = dns3
                nodo24.InnerText = dns4

            Else
                ' As in Create_GXP280, the empty strings overwrite any octets the template already
                ' holds for P9–P24.
                nodo8.InnerText = "0"               'Si no se fija la ip pasamos el parametro P8 = 0.
                nodo9.InnerText = Trim("")
                nodo10.InnerText = Trim("")
                nodo11.InnerText = Trim("")
                nodo12.InnerText = Trim("")
                nodo13.InnerText = Trim("")
                nodo14.InnerText = Trim("")
                nodo15.InnerText = Trim("")
                nodo16.InnerText = Trim("")
                nodo17.InnerText = Trim("")
                nodo18.InnerText = Trim("")
                nodo19.InnerText = Trim("")
                nodo20.InnerText = Trim("")
                nodo21.InnerText = Trim("")
                nodo22.InnerText = Trim("")
                nodo23.InnerText = Trim("")
                nodo24.InnerText = Trim("")
            End If

            'Es obligatorio definir el parametro P330 (Inicia busqueda de download en modo idle)
            Dim nodo330 As Xml.XmlNode
            nodo330 = doc.SelectSingleNode("/gs_provision/config/P330")
            nodo330.InnerText = "1"

            Dim nodo331 As Xml.XmlNode
            nodo331 = doc.SelectSingleNode("/gs_provision/config/P331")
            nodo331.InnerText = frmGeneralForm.txtListenIP.Text & "/PhoneBook"

            'Es obligatorio definir el parametro P332 (Con un valor menor a 65 segundos)
            Dim nodo332 As Xml.XmlNode
            nodo332 = doc.SelectSingleNode("/gs_provision/config/P332")
            ' "30" keeps within the under-65-seconds requirement stated above. The same value is
            ' used in every Sub.
            nodo332.InnerText = "30"

            Dim nodo333 As Xml.XmlNode
            nodo333 = doc.SelectSingleNode("/gs_provision/config/P333")
            nodo333.InnerText = "1"

            'Definimos el path al firmware.

            Dim firmPath As String = "provisioning.example/firmware/gxp1405"
            Dim nodo192 As Xml.XmlNode
            nodo192 = doc.SelectSingleNode("/gs_provision/config/P192")
            ' Each model gets its own fixed firmware literal; this one differs from the others
            ' only in its last path segment.
            nodo192.InnerText = firmPath

            Dim sIP As String = frmGeneralForm.txtListenIP.Text
            Dim nodo237 As Xml.XmlNode
            nodo237 = doc.SelectSingleNode("/gs_provision/config/P237")
            nodo237.InnerText = sIP

            'Definimos el language
            Dim nodopindex64 As Xml.XmlNode
            nodopindex64 = doc.SelectSingleNode("/gs_provision/config/P64")
            ' P64 is set to the fixed text "auto" here and in Create_GXP2100. Create_GXP2130_40_60
            ' writes a time-zone rule to P64 instead.
            nodopindex64.InnerText = "auto"


            Dim nodo1362 As Xml.XmlNode
            nodo1362 = doc.SelectSingleNode("/gs_provision/config/P1362")
            ' The language element takes the bezLanguageID text unchecked, so its format must
            ' already match what the template expects.
            nodo1362.InnerText = .bezLanguageID.Text

        End With

        ' The old file is deleted only after the document is complete, so an exception above
        ' leaves the existing file for this MAC.
        If File.Exists(fileName) Then
            Kill(fileName)
        End If
        ' The save uses the same LocalPath file name as the delete above.
        doc.Save(fileName)
        m = "Archivo de configuration creado"
        ' Shown only once Save has completed without an exception.
        MsgBox(m, MsgBoxStyle.OkOnly, "Info")

    End Sub


    ''' <summary>
    ''' Builds the GXP2100 file from gxp2100.xml. It writes the same elements as Create_GXP1405,
    ''' without a With block, except that P3 gets the login rather than the display name.
    ''' </summary>
    Public Sub Create_GXP2100(ByVal sTelType As String)
        Dim mac As String
        mac = frmProvisioning.txtMAC.Text

        ' Same per-MAC naming as the other Subs, so a file written by another model's Sub for this
        ' MAC gets replaced.
        Dim fileName As String = LocalPath & "\Provisioning\" & "cfg" & mac & ".xml"

        ' Cargar el documento desde un archivo

        Dim doc As New XmlDocument()
        Dim settings As New XmlWriterSettings()
        ' A missing or malformed template throws here, before any file under Provisioning is
        ' changed.
        doc.Load(LocalPath & "\Templates\gxp2100.xml")


        Dim nodo1, nodo8, nodo9, nodo10, nodo11, nodo12, nodo13, nodo14, nodo15, nodo16, nodo17, nodo18, nodo19, nodo20, nodo21, nodo22, nodo23, nodo24 As Xml.XmlNode
        nodo1 = doc.SelectSingleNode("/gs_provision/mac")
        nodo8 = doc.SelectSingleNode("/gs_provision/config/P8") 'addressing method 
        nodo9 = doc.SelectSingleNode("/gs_provision/config/P9")
        nodo10 = doc.SelectSingleNode("/gs_provision/config/P10")
        nodo11 = doc.SelectSingleNode("/gs_provision/config/P11")
        nodo12 = doc.SelectSingleNode("/gs_provision/config/P12")
        nodo13 = doc.SelectSingleNode("/gs_provision/config/P13")
        nodo14 = doc.SelectSingleNode("/gs_provision/config/P14")
        nodo15 = doc.SelectSingleNode("/gs_provision/config/P15")
        nodo16 = doc.SelectSingleNode("/gs_provision/config/P16")
        nodo17 = doc.SelectSingleNode("/gs_provision/config/P17")
        nodo18 = doc.SelectSingleNode("/gs_provision/config/P18")
        nodo19 = doc.SelectSingleNode("/gs_provision/config/P19")
        nodo20 = doc.SelectSingleNode("/gs_provision/config/P20")
        nodo21 = doc.SelectSingleNode("/gs_provision/config/P21")
        nodo22 = doc.SelectSingleNode("/gs_provision/config/P22")
        nodo23 = doc.SelectSingleNode("/gs_provision/config/P23")
        nodo24 = doc.SelectSingleNode("/gs_provision/config/P24")

        Dim telIP As String = ""
        Dim TelArray() As String = Nothing

        Dim ip1 As String = ""
        Dim ip2 As String = ""
        Dim ip3 As String = ""
        Dim ip4 As String = ""

        Dim sm1 As String = ""
        Dim sm2 As String = ""
        Dim sm3 As String = ""
        Dim sm4 As String = ""

        Dim gw1 As String = ""
        Dim gw2 As String = ""
        Dim gw3 As String = ""
        Dim gw4 As String = ""

        Dim dns1 As String = ""
        Dim dns2 As String = ""
        Dim dns3 As String = ""
        Dim dns4 As String = ""

        ' Parsing happens before any node is written. Without the static option, the octet
        ' variables stay empty and are never read.
        If (frmProvisioning.rdbStaticIP.Checked = True) Then

            telIP = frmProvisioning.txtTelIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            ip1 = TelArray(0) : ip2 = TelArray(1) : ip3 = TelArray(2) : ip4 = TelArray(3)

            telIP = frmGeneralForm.txtSubnetMask.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            sm1 = TelArray(0) : sm2 = TelArray(1) : sm3 = TelArray(2) : sm4 = TelArray(3)

            telIP = frmGeneralForm.txtGatewayIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            gw1 = TelArray(0) : gw2 = TelArray(1) : gw3 = TelArray(2) : gw4 = TelArray(3)

            telIP = frmGeneralForm.txtDNSIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            dns1 = TelArray(0) : dns2 = TelArray(1) : dns3 = TelArray(2) : dns4 = TelArray(3)

        End If

        ' Without a With block, every control is qualified with frmProvisioning explicitly.
        nodo1.InnerText = frmProvisioning.txtMAC.Text
        Dim nodo270 As Xml.XmlNode
        nodo270 = doc.SelectSingleNode("/gs_provision/config/P270")
        ' P270 receives the display name, while P3 further down receives the login in this Sub.
        nodo270.InnerText = frmAddEditLogin.txtName.Text

        Dim nodo47 As Xml.XmlNode
        nodo47 = doc.SelectSingleNode("/gs_provision/config/P47")
        nodo47.InnerText = frmGeneralForm.txtListenIP.Text

        Dim nodo35 As Xml.XmlNode
        nodo35 = doc.SelectSingleNode("/gs_provision/config/P35")
        nodo35.InnerText = frmAddEditLogin.txtLogin.Text

        Dim nodo36 As Xml.XmlNode
        nodo36 = doc.SelectSingleNode("/gs_provision/config/P36")
        nodo36.InnerText = frmAddEditLogin.txtLogin.Text

        Dim nodo34 As Xml.XmlNode
        nodo34 = doc.SelectSingleNode("/gs_provision/config/P34")
        nodo34.InnerText = frmAddEditLogin.txtPassword.Text

        Dim nodo3 As Xml.XmlNode
        nodo3 = doc.SelectSingleNode("/gs_provision/config/P3")
        ' Here P3 takes txtLogin, not txtName as in Create_GXP280 and Create_GXP1405.
        nodo3.InnerText = frmAddEditLogin.txtLogin.Text

        Dim nodo290 As Xml.XmlNode
        nodo290 = doc.SelectSingleNode("/gs_provision/config/P290")
        nodo290.InnerText = "{ x+ | *x+ | *xx*x+ }"

        'TONES
        Dim nodo104 As Xml.XmlNode
        nodo104 = doc.SelectSingleNode("/gs_provision/config/P104")
        nodo104.InnerText = frmProvisioning.bezExtToneIndex.Text

        Dim nodo1488 As Xml.XmlNode
        nodo1488 = doc.SelectSingleNode("/gs_provision/config/P1488")
        ' Example: login "2001" gives "[2]xx". An empty login makes Substring throw before the
        ' delete and save below run.
        nodo1488.InnerText = "[" & frmAddEditLogin.txtLogin.Text.Substring(0, 1) & "]xx"

        Dim nodo1489 As Xml.XmlNode
        nodo1489 = doc.SelectSingleNode("/gs_provision/config/P1489")
        nodo1489.InnerText = frmProvisioning.bezInternToneIndex.Text

        If (frmProvisioning.rdbStaticIP.Checked = True) Then

            ' The octet layout matches the other Subs: four elements each for IP, mask, gateway
            ' and DNS, in that order.
            nodo8.InnerText = "1"                 'Fijamos la IP a la IP de la central.
            nodo9.InnerText = ip1
            nodo10.InnerText = ip2
            nodo11.InnerText = ip3
            nodo12.InnerText = ip4
            nodo13.InnerText = sm1
            nodo14.InnerText = sm2
            nodo15.InnerText = sm3
            nodo16.InnerText = sm4
            nodo17.InnerText = gw1
            nodo18.InnerText = gw2
            nodo19.InnerText = gw3
            nodo20.InnerText = gw4
            nodo21.InnerText = dns1
            nodo22.InnerText = dns2
            nodo23.InnerText = dns3
            nodo24.InnerText = dns4

        Else
            ' The empty strings in P9–P24 replace whatever octets the template holds, so no stale
            ' static address carries over.
            nodo8.InnerText = "0"               'Si no se fija la ip pasamos el parametro P8 = 0.
            nodo9.InnerText = Trim("")
            nodo10.InnerText = Trim("")
            nodo11.InnerText = Trim("")
            nodo12.InnerText = Trim("")
            nodo13.InnerText = Trim("")
            nodo14.InnerText = Trim("")
            nodo15.InnerText = Trim("")
            nodo16.InnerText = Trim("")
            nodo17.InnerText = Trim("")
            nodo18.InnerText = Trim("")
            nodo19.InnerText = Trim("")
            nodo20.InnerText = Trim("")
            nodo21.InnerText = Trim("")
            nodo22.InnerText = Trim("")
            nodo23.InnerText = Trim("")
            nodo24.InnerText = Trim("")
        End If

        'Es obligatorio definir el parametro P330 (Inicia busqueda de download en modo idle)
        Dim nodo330 As Xml.XmlNode
        nodo330 = doc.SelectSingleNode("/gs_provision/config/P330")
        nodo330.InnerText = "1"

        Dim nodo331 As Xml.XmlNode
        nodo331 = doc.SelectSingleNode("/gs_provision/config/P331")
        nodo331.InnerText = frmGeneralForm.txtListenIP.Text & "/PhoneBook"

        'Es obligatorio definir el parametro P332 (Con un valor menor a 65 segundos)
        Dim nodo332 As Xml.XmlNode
        nodo332 = doc.SelectSingleNode("/gs_provision/config/P332")
        nodo332.InnerText = "30"

        Dim nodo333 As Xml.XmlNode
        nodo333 = doc.SelectSingleNode("/gs_provision/config/P333")
        nodo333.InnerText = "1"

        'Definimos el path al firmware.
        Dim firmPath As String = "provisioning.example/firmware/gxp2100"
        Dim nodo192 As Xml.XmlNode
        nodo192 = doc.SelectSingleNode("/gs_provision/config/P192")
        ' P192 takes a fixed literal that is not built from the listen IP or any other form value.
        nodo192.InnerText = firmPath

        Dim sIP As String = frmGeneralForm.txtListenIP.Text
        Dim nodo237 As Xml.XmlNode
        nodo237 = doc.SelectSingleNode("/gs_provision/config/P237")
        nodo237.InnerText = sIP

        'Definimos el language
        Dim nodopindex64 As Xml.XmlNode
        nodopindex64 = doc.SelectSingleNode("/gs_provision/config/P64")
        ' The fixed "auto" is the same text Create_GXP1405 writes to P64.
        nodopindex64.InnerText = "auto"


        Dim nodo1362 As Xml.XmlNode
        nodo1362 = doc.SelectSingleNode("/gs_provision/config/P1362")
        nodo1362.InnerText = frmProvisioning.bezLanguageID.Text

        ' The old file is removed only once the document is complete, so an exception above leaves
        ' it in place.
        If File.Exists(fileName) Then
            Kill(fileName)
        End If
        ' The save uses the same LocalPath file name as the delete above.
        doc.Save(fileName)
        ' The confirmation runs only after Save has completed.
        m = "Archivo de configuration creado para GXP2130/40/60"
        MsgBox(m, MsgBoxStyle.OkOnly, "Info")

    End Sub


    ''' <summary>
    ''' Builds the file from gxp2130_40_60.xml with the same elements as Create_GXP2100. It adds a
    ''' time-zone rule in P64 instead of "auto", a wallpaper path in P2917 and P1402 = "1", and
    ''' saves the document twice.
    ''' </summary>
    Public Sub Create_GXP2130_40_60(ByVal sTelType As String)
        Dim mac As String
        mac = frmProvisioning.txtMAC.Text

        Dim fileName As String = LocalPath & "\Provisioning\" & "cfg" & mac & ".xml"

        ' Cargar el documento desde un archivo

        Dim doc As New XmlDocument()
        Dim settings As New XmlWriterSettings()
        ' Every path selected below, including P2917 and P1402, must exist in this template.
        ' Otherwise the matching assignment throws NullReferenceException.
        doc.Load(LocalPath & "\Templates\gxp2130_40_60.xml")


        Dim nodo1, nodo8, nodo9, nodo10, nodo11, nodo12, nodo13, nodo14, nodo15, nodo16, nodo17, nodo18, nodo19, nodo20, nodo21, nodo22, nodo23, nodo24 As Xml.XmlNode
        nodo1 = doc.SelectSingleNode("/gs_provision/mac")
        nodo8 = doc.SelectSingleNode("/gs_provision/config/P8") 'addressing method 
        nodo9 = doc.SelectSingleNode("/gs_provision/config/P9")
        nodo10 = doc.SelectSingleNode("/gs_provision/config/P10")
        nodo11 = doc.SelectSingleNode("/gs_provision/config/P11")
        nodo12 = doc.SelectSingleNode("/gs_provision/config/P12")
        nodo13 = doc.SelectSingleNode("/gs_provision/config/P13")
        nodo14 = doc.SelectSingleNode("/gs_provision/config/P14")
        nodo15 = doc.SelectSingleNode("/gs_provision/config/P15")
        nodo16 = doc.SelectSingleNode("/gs_provision/config/P16")
        nodo17 = doc.SelectSingleNode("/gs_provision/config/P17")
        nodo18 = doc.SelectSingleNode("/gs_provision/config/P18")
        nodo19 = doc.SelectSingleNode("/gs_provision/config/P19")
        nodo20 = doc.SelectSingleNode("/gs_provision/config/P20")
        nodo21 = doc.SelectSingleNode("/gs_provision/config/P21")
        nodo22 = doc.SelectSingleNode("/gs_provision/config/P22")
        nodo23 = doc.SelectSingleNode("/gs_provision/config/P23")
        nodo24 = doc.SelectSingleNode("/gs_provision/config/P24")

        Dim telIP As String = ""
        Dim TelArray() As String = Nothing

        Dim ip1 As String = ""
        Dim ip2 As String = ""
        Dim ip3 As String = ""
        Dim ip4 As String = ""

        Dim sm1 As String = ""
        Dim sm2 As String = ""
        Dim sm3 As String = ""
        Dim sm4 As String = ""

        Dim gw1 As String = ""
        Dim gw2 As String = ""
        Dim gw3 As String = ""
        Dim gw4 As String = ""

        Dim dns1 As String = ""
        Dim dns2 As String = ""
        Dim dns3 As String = ""
        Dim dns4 As String = ""

        If (frmProvisioning.rdbStaticIP.Checked = True) Then

            telIP = frmProvisioning.txtTelIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            ' The same four-part rule applies to every address box: the IP, mask, gateway and DNS
            ' must each contain at least four dot-separated parts.
            ip1 = TelArray(0) : ip2 = TelArray(1) : ip3 = TelArray(2) : ip4 = TelArray(3)

            telIP = frmGeneralForm.txtSubnetMask.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            sm1 = TelArray(0) : sm2 = TelArray(1) : sm3 = TelArray(2) : sm4 = TelArray(3)

            telIP = frmGeneralForm.txtGatewayIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            gw1 = TelArray(0) : gw2 = TelArray(1) : gw3 = TelArray(2) : gw4 = TelArray(3)

            telIP = frmGeneralForm.txtDNSIP.Text
            TelArray = telIP.Split(".") 'dividimos la ip por puntos.
            dns1 = TelArray(0) : dns2 = TelArray(1) : dns3 = TelArray(2) : dns4 = TelArray(3)

        End If

        nodo1.InnerText = frmProvisioning.txtMAC.Text

        Dim nodo270 As Xml.XmlNode
        nodo270 = doc.SelectSingleNode("/gs_provision/config/P270")
        nodo270.InnerText = frmAddEditLogin.txtName.Text

        Dim nodo47 As Xml.XmlNode
        nodo47 = doc.SelectSingleNode("/gs_provision/config/P47")
        nodo47.InnerText = frmGeneralForm.txtListenIP.Text

        Dim nodo35 As Xml.XmlNode
        nodo35 = doc.SelectSingleNode("/gs_provision/config/P35")
        nodo35.InnerText = frmAddEditLogin.txtLogin.Text

        Dim nodo36 As Xml.XmlNode
        nodo36 = doc.SelectSingleNode("/gs_provision/config/P36")
        nodo36.InnerText = frmAddEditLogin.txtLogin.Text

        Dim nodo34 As Xml.XmlNode
        nodo34 = doc.SelectSingleNode("/gs_provision/config/P34")
        nodo34.InnerText = frmAddEditLogin.txtPassword.Text

        Dim nodo3 As Xml.XmlNode
        nodo3 = doc.SelectSingleNode("/gs_provision/config/P3")
        ' As in Create_GXP2100, P3 takes the login while P270 takes the display name.
        nodo3.InnerText = frmAddEditLogin.txtLogin.Text

        Dim nodo290 As Xml.XmlNode
        nodo290 = doc.SelectSingleNode("/gs_provision/config/P290")
        nodo290.InnerText = "{ x+ | *x+ | *xx*x+ }"

        'TONES
        Dim nodo104 As Xml.XmlNode
        nodo104 = doc.SelectSingleNode("/gs_provision/config/P104")
        nodo104.InnerText = frmProvisioning.bezExtToneIndex.Text

        Dim nodo1488 As Xml.XmlNode
        nodo1488 = doc.SelectSingleNode("/gs_provision/config/P1488")
        ' First character of the login between brackets followed by "xx". An empty login throws
        ' here, and no file is changed.
        nodo1488.InnerText = "[" & frmAddEditLogin.txtLogin.Text.Substring(0, 1) & "]xx"

        Dim nodo1489 As Xml.XmlNode
        nodo1489 = doc.SelectSingleNode("/gs_provision/config/P1489")
        nodo1489.InnerText = frmProvisioning.bezInternToneIndex.Text

        If (frmProvisioning.rdbStaticIP.Checked = True) Then

            ' In static mode all sixteen octet elements are filled from the values split above.
            nodo8.InnerText = "1"                 'Fijamos la IP a la IP de la central.
            nodo9.InnerText = ip1
            nodo10.InnerText = ip2
            nodo11.InnerText = ip3
            nodo12.InnerText = ip4
            nodo13.InnerText = sm1
            nodo14.InnerText = sm2
            nodo15.InnerText = sm3
            nodo16.InnerText = sm4
            nodo17.InnerText = gw1
            nodo18.InnerText = gw2
            nodo19.InnerText = gw3
            nodo20.InnerText = gw4
            nodo21.InnerText = dns1
            nodo22.InnerText = dns2
            nodo23.InnerText = dns3
            nodo24.InnerText = dns4

        Else
            ' DHCP mode clears the sixteen octet elements with empty strings.
            nodo8.InnerText = "0"               'Si no se fija la ip pasamos el parametro P8 = 0.
            nodo9.InnerText = Trim("")
            nodo10.InnerText = Trim("")
            nodo11.InnerText = Trim("")
            nodo12.InnerText = Trim("")
            nodo13.InnerText = Trim("")
            nodo14.InnerText = Trim("")
            nodo15.InnerText = Trim("")
            nodo16.InnerText = Trim("")
            nodo17.InnerText = Trim("")
            nodo18.InnerText = Trim("")
            nodo19.InnerText = Trim("")
            nodo20.InnerText = Trim("")
            nodo21.InnerText = Trim("")
            nodo22.InnerText = Trim("")
            nodo23.InnerText = Trim("")
            nodo24.InnerText = Trim("")
        End If

        'Es obligatorio definir el parametro P330 (Inicia busqueda de download en modo idle)
        Dim nodo330 As Xml.XmlNode
        nodo330 = doc.SelectSingleNode("/gs_provision/config/P330")
        nodo330.InnerText = "1"

        Dim nodo331 As Xml.XmlNode
        nodo331 = doc.SelectSingleNode("/gs_provision/config/P331")
        nodo331.InnerText = frmGeneralForm.txtListenIP.Text & "/PhoneBook"

        'Es obligatorio definir el parametro P332 (Con un valor menor a 65 segundos)
        Dim nodo332 As Xml.XmlNode
        nodo332 = doc.SelectSingleNode("/gs_provision/config/P332")
        ' Fixed at "30", as in the other three Subs.
        nodo332.InnerText = "30"

        Dim nodo333 As Xml.XmlNode
        nodo333 = doc.SelectSingleNode("/gs_provision/config/P333")
        nodo333.InnerText = "1"

        'Definimos el path al firmware.

        Dim firmPath As String = "provisioning.example/firmware/gxp2130"
        Dim nodo192 As Xml.XmlNode
        nodo192 = doc.SelectSingleNode("/gs_provision/config/P192")
        ' This model's firmware literal ends in "gxp2130", not the full template name.
        nodo192.InnerText = firmPath

        Dim sIP As String = frmGeneralForm.txtListenIP.Text
        Dim nodo237 As Xml.XmlNode
        nodo237 = doc.SelectSingleNode("/gs_provision/config/P237")
        nodo237.InnerText = sIP

        'Definimos el date-time
        Dim nodopindex64 As Xml.XmlNode
        nodopindex64 = doc.SelectSingleNode("/gs_provision/config/P64")
        ' This is a POSIX TZ rule: standard time named CET, daylight time named CEST. The switch
        ' to daylight time is on Sunday of the last week of month 3 at 02:00 (M3.5.0/02:00:00),
        ' and the switch back is on the last Sunday of month 10 at 03:00 (M10.5.0/03:00:00).
        nodopindex64.InnerText = "CET-1CEST-2,M3.5.0/02:00:00,M10.5.0/03:00:00"

        'Definimos el language
        Dim nodo1362 As Xml.XmlNode
        nodo1362 = doc.SelectSingleNode("/gs_provision/config/P1362")
        nodo1362.InnerText = frmProvisioning.bezLanguageID.Text

        'Definimos el wallpaper
        Dim nodo2917 As Xml.XmlNode
        nodo2917 = doc.SelectSingleNode("/gs_provision/config/P2917")
        ' The wallpaper location is a fixed literal, not derived from the listen IP or the
        ' firmware path variable.
        nodo2917.InnerText = "provisioning.example/Firmware/wallpaper.jpg"

        'Definimos el background color
        Dim nodo1402 As Xml.XmlNode
        nodo1402 = doc.SelectSingleNode("/gs_provision/config/P1402")
        nodo1402.InnerText = "1" 'If screensaver does not exists you'll see standard bg color.

        ' Deleting only after the document is built means an exception above leaves the old .xml
        ' file for this MAC. The extensionless copy written below is not deleted here.
        If File.Exists(fileName) Then
            ' Only the .xml name is checked and deleted here.
            Kill(fileName)
        End If
        ' The save uses the same LocalPath file name as the delete above.
        doc.Save(fileName)
        ' The same document is saved a second time under cfg<MAC> with no extension, e.g.
        ' "cfgAABBCCDDEEFF", so both files have identical content. Save replaces an existing file
        ' of that name.
        doc.Save(LocalPath & "\Provisioning\cfg" & mac)
        m = "Archivo de configuration creado para GXP2130/40/60"
        ' Reached only after both saves have succeeded. If the second save fails, the .xml file
        ' has already been written.
        MsgBox(m, MsgBoxStyle.OkOnly, "Info")

    End Sub

End Module
