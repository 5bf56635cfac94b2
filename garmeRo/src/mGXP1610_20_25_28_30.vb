' Builds a phone provisioning XML file for the phone whose MAC is typed on frmProvisioning. It
' loads a template, overwrites selected nodes under /gs_provision/config and saves the result
' twice in the Provisioning folder. Values come from three forms: frmProvisioning for the MAC,
' address mode, tone and language indexes; frmGeneralForm for network and server addresses; and
' frmAddEditLogin for the SIP name, login and password. Those forms must already hold their
' values, and the template must contain every node looked up. In static mode each dotted address
' is split into four octets, one per node; otherwise those nodes are cleared.
Imports System.Xml
Imports System.IO

Module mGXP1610_20_25_28_30

    ''' <summary>
    ''' Every lookup uses SelectSingleNode, which returns Nothing when no node matches. A template
    ''' missing any of these nodes therefore makes the next InnerText assignment throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub Create_gxp1610_20_25_28_30(ByVal sTelType As String)
        Dim sMac As String = frmProvisioning.txtMAC.Text
        ' The MAC text is used as typed, e.g. MAC 000B82123456 gives cfg000B82123456.xml.
        Dim fileName As String = mMain.LocalPath & "\Provisioning\cfg" & sMac & ".xml"
        Dim sBez As String = ""
        Dim sTelIP() As String
        Dim sTelIP_a As String = ""
        Dim sTelIP_b As String = ""
        Dim sTelIP_c As String = ""
        Dim sTelIP_d As String = ""
        Dim sTelSMIP_a As String = ""
        Dim sTelSMIP_b As String = ""
        Dim sTelSMIP_c As String = ""
        Dim sTelSMIP_d As String = ""
        Dim sTelGWIP_a As String = ""
        Dim sTelGWIP_b As String = ""
        Dim sTelGWIP_c As String = ""
        Dim sTelGWIP_d As String = ""
        Dim sTelDNSSv_a As String = ""
        Dim sTelDNSSv_b As String = ""
        Dim sTelDNSSv_c As String = ""
        Dim sTelDNSSv_d As String = ""

        Dim XML_Doc As New XmlDocument
        Dim XML_Set As New XmlWriterSettings

        'Load the template
        XML_Doc.Load(mMain.LocalPath & "\Templates\gxp1610_20_25_28_30.xml")

        Dim mac As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/mac")

        Dim P8 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P8") 'Internet Protocol 1=Static 0=DHCP
        Dim P9 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P9")
        Dim P10 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P10")
        Dim P11 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P11")
        Dim P12 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P12")
        Dim P13 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P13")
        Dim P14 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P14")
        Dim P15 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P15")
        Dim P16 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P16")
        Dim P17 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P17")
        Dim P18 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P18")
        Dim P19 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P19")
        Dim P20 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P20")
        Dim P21 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P21")
        Dim P22 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P22")
        Dim P23 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P23")
        Dim P24 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P24")

        'Misc values
        Dim P47 As XmlNode
        Dim P498 As XmlNode
        Dim P270 As XmlNode
        Dim P3 As XmlNode
        Dim P35 As XmlNode
        Dim P36 As XmlNode
        Dim P34 As XmlNode
        Dim P290 As XmlNode

        ' Resets the working variables before the static-address branch fills them; in DHCP mode
        ' they stay empty and are not written.
        sBez = ""
        sTelIP = Nothing

        sTelIP_a = ""
        sTelIP_b = ""
        sTelIP_c = ""
        sTelIP_d = ""

        sTelSMIP_a = ""
        sTelSMIP_b = ""
        sTelSMIP_c = ""
        sTelSMIP_d = ""

        sTelGWIP_a = ""
        sTelGWIP_b = ""
        sTelGWIP_c = ""
        sTelGWIP_d = ""

        sTelDNSSv_a = ""
        sTelDNSSv_b = ""
        sTelDNSSv_c = ""
        sTelDNSSv_d = ""

        'Phone IP
        If frmProvisioning.rdbStaticIP.Checked = True Then
            sBez = frmProvisioning.txtTelIP.Text
            sTelIP = sBez.Split("."c)

            sTelIP_a = sTelIP(0)
            sTelIP_b = sTelIP(1)
            sTelIP_c = sTelIP(2)
            sTelIP_d = sTelIP(3)

            'subnetmask
            sBez = frmGeneralForm.txtSubnetMask.Text
            sTelIP = sBez.Split("."c)

            sTelSMIP_a = sTelIP(0)
            sTelSMIP_b = sTelIP(1)
            sTelSMIP_c = sTelIP(2)
            sTelSMIP_d = sTelIP(3)

            'gateway
            sBez = frmGeneralForm.txtGatewayIP.Text
            sTelIP = sBez.Split("."c)

            sTelGWIP_a = sTelIP(0)
            sTelGWIP_b = sTelIP(1)
            sTelGWIP_c = sTelIP(2)
            sTelGWIP_d = sTelIP(3)

            'DNS
            sBez = frmGeneralForm.txtDNSIP.Text
            sTelIP = sBez.Split("."c)

            sTelDNSSv_a = sTelIP(0)
            sTelDNSSv_b = sTelIP(1)
            sTelDNSSv_c = sTelIP(2)
            sTelDNSSv_d = sTelIP(3)
        End If

        'Set the node value Phone configuration 
        mac.InnerText = frmProvisioning.txtMAC.Text

        'Voice -> SIP
        'SIP user friendly name
        P270 = XML_Doc.SelectSingleNode("/gs_provision/config/P270")
        P270.InnerText = frmAddEditLogin.txtName.Text

        'NAT traversal
        P47 = XML_Doc.SelectSingleNode("/gs_provision/config/P47")
        ' This listen IP is reused below as the phone book host and as the upgrade server.
        P47.InnerText = frmGeneralForm.txtListenIP.Text 'SIP Server

        P35 = XML_Doc.SelectSingleNode("/gs_provision/config/P35") 'SIP User ID
        P35.InnerText = frmAddEditLogin.txtLogin.Text

        P36 = XML_Doc.SelectSingleNode("/gs_provision/config/P36") 'Authenticate ID
        P36.InnerText = frmAddEditLogin.txtLogin.Text

        P34 = XML_Doc.SelectSingleNode("/gs_provision/config/P34") 'Password
        P34.InnerText = frmAddEditLogin.txtPassword.Text

        'SIP proxy and registration server
        P3 = XML_Doc.SelectSingleNode("/gs_provision/config/P3") 'Display name
        P3.InnerText = frmAddEditLogin.txtName.Text

        P290 = XML_Doc.SelectSingleNode("/gs_provision/config/P290") 'Dial Plan Rules
        P290.InnerText = "{ x+ | *x+ | *xx*x+ }"

        'Advanced Network Settings
        P498 = XML_Doc.SelectSingleNode("/gs_provision/config/P104")
        P498.InnerText = frmProvisioning.bezExtToneIndex.Text

        Dim P1488 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P1488")
        ' The prefix is the login's first character in brackets followed by xx, e.g. login 205
        ' gives [2]xx. An empty login makes Substring throw ArgumentOutOfRangeException.
        P1488.InnerText = "[" & frmAddEditLogin.txtLogin.Text.Substring(0, 1) & "]xx"  'Special Condition Prefix

        Dim P1489 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P1489")
        P1489.InnerText = frmProvisioning.bezInternToneIndex.Text

        'Configuration
        If frmProvisioning.rdbStaticIP.Checked = True Then
            ' Selects static addressing as noted on P8 above, and the sixteen octet nodes take the
            ' values split earlier.
            P8.InnerText = "1"
            P9.InnerText = sTelIP_a 'IP address 1
            P10.InnerText = sTelIP_b 'IP address 2
            P11.InnerText = sTelIP_c 'IP address 3
            P12.InnerText = sTelIP_d 'IP address 4
            P13.InnerText = sTelSMIP_a 'Subnet Mask 1
            P14.InnerText = sTelSMIP_b 'Subnet Mask 2
            P15.InnerText = sTelSMIP_c 'Subnet Mask 3
            P16.InnerText = sTelSMIP_d 'Subnet Mask 4
            P17.InnerText = sTelGWIP_a 'Gateway 1
            P18.InnerText = sTelGWIP_b 'Gateway 2
            P19.InnerText = sTelGWIP_c 'Gateway 3
            P20.InnerText = sTelGWIP_d 'Gateway 4
            P21.InnerText = sTelDNSSv_a  'DNS Server 1
            P22.InnerText = sTelDNSSv_b  'DNS Server 2
            P23.InnerText = sTelDNSSv_c  'DNS Server 3
            P24.InnerText = sTelDNSSv_d  'DNS Server 4
        Else
            ' In DHCP mode all sixteen address nodes are emptied, so no address left in the
            ' template is kept.
            P8.InnerText = "0"
            P9.InnerText = Trim("") 'IP address 1
            P10.InnerText = Trim("") 'IP address 2
            P11.InnerText = Trim("") 'IP address 3
            P12.InnerText = Trim("") 'IP address 4
            P13.InnerText = Trim("") 'Subnet Mask 1
            P14.InnerText = Trim("") 'Subnet Mask 2
            P15.InnerText = Trim("") 'Subnet Mask 3
            P16.InnerText = Trim("") 'Subnet Mask 4
            P17.InnerText = Trim("")
            P18.InnerText = Trim("")
            P19.InnerText = Trim("")
            P20.InnerText = Trim("")
            P21.InnerText = Trim("")
            P22.InnerText = Trim("")
            P23.InnerText = Trim("")
            P24.InnerText = Trim("")
        End If

        'Phone Book
        Dim P330 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P330")
        P330.InnerText = "1"

        Dim P331 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P331")
        P331.InnerText = frmGeneralForm.txtListenIP.Text & "/PhoneBook"

        Dim P332 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P332")
        P332.InnerText = "30"

        Dim P333 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P333")
        P333.InnerText = "1"

        'Upgrade and provisioning
        Dim sVal As String = "firmware.grandstream.com"

        Dim P192 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P192")
        P192.InnerText = sVal

        ' The same listen IP text as P47 and P331, here written as the upgrade server.
        Dim LocalSrvIP As String = frmGeneralForm.txtListenIP.Text

        Dim P237 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P237")
        P237.InnerText = LocalSrvIP 'Upgrade Server

        'Time zone
        Dim P64 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P64")
        P64.InnerText = "CET-1CEST-2,M3.5.0/02:00:00,M10.5.0/03:00:00"

        'Sprache wählen
        Dim P1362 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P1362")
        P1362.InnerText = frmProvisioning.bezLanguageID.Text

        ' P1402
        Dim P1402 As XmlNode = XML_Doc.SelectSingleNode("/gs_provision/config/P1402")
        P1402.InnerText = "1"

        'delete file when file already exist
        If System.IO.File.Exists(fileName) Then
            Kill(fileName)
        End If
        ' Both saves use LocalPath, like the delete above.
        ' The same document is written twice, once as cfg<MAC>.xml and once without an extension.
        XML_Doc.Save(fileName)
        ' The extensionless copy is not deleted first; XmlDocument.Save overwrites an existing
        ' file at that path.
        XML_Doc.Save(mMain.LocalPath & "\Provisioning\cfg" & sMac)

        ' The confirmation names the model chosen in cmbModell and appears only after both saves
        ' succeed; an exception anywhere above prevents it.
        m = "Archivo de configuration creado para " & frmProvisioning.cmbModell.Text

        MsgBox(m, MsgBoxStyle.OkOnly, "Info")
    End Sub

End Module
