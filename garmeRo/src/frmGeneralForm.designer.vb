<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeneralForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeneralForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtRedirectPBXNumber = New System.Windows.Forms.TextBox
        Me.bezRedirectPBXNumber = New System.Windows.Forms.Label
        Me.chkHTTPServer = New System.Windows.Forms.CheckBox
        Me.txtCountryPrefix = New System.Windows.Forms.TextBox
        Me.bezCountryPrefix = New System.Windows.Forms.Label
        Me.chkRedirectPBX = New System.Windows.Forms.CheckBox
        Me.txtDNSIP = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtGatewayIP = New System.Windows.Forms.TextBox
        Me.chkRegOnStartup = New System.Windows.Forms.CheckBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtSubnetMask = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtRTPEndPort = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtRTPStartPort = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtCodec = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtRealm = New System.Windows.Forms.TextBox
        Me.txtListenPort = New System.Windows.Forms.TextBox
        Me.txtListenIP = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkRecordAllCalls = New System.Windows.Forms.CheckBox
        Me.chkProvisioning = New System.Windows.Forms.CheckBox
        Me.chkTelnet = New System.Windows.Forms.CheckBox
        Me.txtRedirectExtToNumberTimeout = New System.Windows.Forms.TextBox
        Me.lblRedirectExtTimout = New System.Windows.Forms.Label
        Me.txtDTMFTimeout = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdTransferWave = New System.Windows.Forms.Button
        Me.cmdForbiddenWave = New System.Windows.Forms.Button
        Me.txtPlayWaveTransferBlind = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.cmdDialToneWave = New System.Windows.Forms.Button
        Me.cmdHoldWave = New System.Windows.Forms.Button
        Me.txtPlayWaveExtForbidden = New System.Windows.Forms.TextBox
        Me.txtPlayWaveDialTone = New System.Windows.Forms.TextBox
        Me.txtPlayWaveHold = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpStatistics = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.bezUsageMEM = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.bezUsageCPU = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TimerGeneral = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtIncomingRingTimeout = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtTransferBlindTimeout = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpStatistics.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtRedirectPBXNumber)
        Me.GroupBox1.Controls.Add(Me.bezRedirectPBXNumber)
        Me.GroupBox1.Controls.Add(Me.chkHTTPServer)
        Me.GroupBox1.Controls.Add(Me.txtCountryPrefix)
        Me.GroupBox1.Controls.Add(Me.bezCountryPrefix)
        Me.GroupBox1.Controls.Add(Me.chkRedirectPBX)
        Me.GroupBox1.Controls.Add(Me.chkRegOnStartup)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtRTPEndPort)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtRTPStartPort)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtCodec)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtListenPort)
        Me.GroupBox1.Controls.Add(Me.txtListenIP)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(548, 328)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuración Servidor Sip"
        '
        'txtRedirectPBXNumber
        '
        Me.txtRedirectPBXNumber.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRedirectPBXNumber.Location = New System.Drawing.Point(185, 86)
        Me.txtRedirectPBXNumber.MaxLength = 20
        Me.txtRedirectPBXNumber.Name = "txtRedirectPBXNumber"
        Me.txtRedirectPBXNumber.Size = New System.Drawing.Size(128, 23)
        Me.txtRedirectPBXNumber.TabIndex = 6
        Me.txtRedirectPBXNumber.Text = "0034600123456"
        Me.txtRedirectPBXNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bezRedirectPBXNumber
        '
        Me.bezRedirectPBXNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezRedirectPBXNumber.ForeColor = System.Drawing.Color.White
        Me.bezRedirectPBXNumber.Location = New System.Drawing.Point(14, 89)
        Me.bezRedirectPBXNumber.Name = "bezRedirectPBXNumber"
        Me.bezRedirectPBXNumber.Size = New System.Drawing.Size(140, 16)
        Me.bezRedirectPBXNumber.TabIndex = 30
        Me.bezRedirectPBXNumber.Text = "Desviar PBX a Nº:"
        Me.bezRedirectPBXNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkHTTPServer
        '
        Me.chkHTTPServer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHTTPServer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHTTPServer.Location = New System.Drawing.Point(17, 269)
        Me.chkHTTPServer.Name = "chkHTTPServer"
        Me.chkHTTPServer.Size = New System.Drawing.Size(238, 17)
        Me.chkHTTPServer.TabIndex = 29
        Me.chkHTTPServer.Text = "Iniciar Servidor HTTP"
        Me.chkHTTPServer.UseVisualStyleBackColor = True
        '
        'txtCountryPrefix
        '
        Me.txtCountryPrefix.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountryPrefix.Location = New System.Drawing.Point(185, 57)
        Me.txtCountryPrefix.MaxLength = 5
        Me.txtCountryPrefix.Name = "txtCountryPrefix"
        Me.txtCountryPrefix.Size = New System.Drawing.Size(52, 23)
        Me.txtCountryPrefix.TabIndex = 5
        Me.txtCountryPrefix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bezCountryPrefix
        '
        Me.bezCountryPrefix.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezCountryPrefix.ForeColor = System.Drawing.Color.White
        Me.bezCountryPrefix.Location = New System.Drawing.Point(14, 62)
        Me.bezCountryPrefix.Name = "bezCountryPrefix"
        Me.bezCountryPrefix.Size = New System.Drawing.Size(140, 16)
        Me.bezCountryPrefix.TabIndex = 27
        Me.bezCountryPrefix.Text = "Prefijo País:"
        Me.bezCountryPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkRedirectPBX
        '
        Me.chkRedirectPBX.AutoSize = True
        Me.chkRedirectPBX.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRedirectPBX.Location = New System.Drawing.Point(160, 91)
        Me.chkRedirectPBX.Name = "chkRedirectPBX"
        Me.chkRedirectPBX.Size = New System.Drawing.Size(15, 14)
        Me.chkRedirectPBX.TabIndex = 27
        Me.chkRedirectPBX.UseVisualStyleBackColor = True
        '
        'txtDNSIP
        '
        Me.txtDNSIP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDNSIP.Location = New System.Drawing.Point(146, 131)
        Me.txtDNSIP.MaxLength = 15
        Me.txtDNSIP.Name = "txtDNSIP"
        Me.txtDNSIP.Size = New System.Drawing.Size(128, 23)
        Me.txtDNSIP.TabIndex = 4
        Me.txtDNSIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDNSIP.Visible = False
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(-7, 134)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(140, 16)
        Me.Label20.TabIndex = 26
        Me.Label20.Text = "DNS:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label20.Visible = False
        '
        'txtGatewayIP
        '
        Me.txtGatewayIP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGatewayIP.Location = New System.Drawing.Point(146, 102)
        Me.txtGatewayIP.MaxLength = 15
        Me.txtGatewayIP.Name = "txtGatewayIP"
        Me.txtGatewayIP.Size = New System.Drawing.Size(128, 23)
        Me.txtGatewayIP.TabIndex = 3
        Me.txtGatewayIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtGatewayIP.Visible = False
        '
        'chkRegOnStartup
        '
        Me.chkRegOnStartup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRegOnStartup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegOnStartup.Location = New System.Drawing.Point(17, 292)
        Me.chkRegOnStartup.Name = "chkRegOnStartup"
        Me.chkRegOnStartup.Size = New System.Drawing.Size(238, 17)
        Me.chkRegOnStartup.TabIndex = 5
        Me.chkRegOnStartup.Text = "Start garmeRo con Windows:"
        Me.chkRegOnStartup.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(-7, 105)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(140, 16)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "Gateway:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.Visible = False
        '
        'txtSubnetMask
        '
        Me.txtSubnetMask.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubnetMask.Location = New System.Drawing.Point(146, 74)
        Me.txtSubnetMask.MaxLength = 15
        Me.txtSubnetMask.Name = "txtSubnetMask"
        Me.txtSubnetMask.Size = New System.Drawing.Size(128, 23)
        Me.txtSubnetMask.TabIndex = 2
        Me.txtSubnetMask.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSubnetMask.Visible = False
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(-7, 77)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(140, 16)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Subnet Mask:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label18.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(333, 146)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(206, 26)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "0=GSM - 1=iLBC - 2=G711 A-Law " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3=G711 U-Law - 4=G729"
        '
        'txtRTPEndPort
        '
        Me.txtRTPEndPort.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRTPEndPort.Location = New System.Drawing.Point(458, 86)
        Me.txtRTPEndPort.MaxLength = 5
        Me.txtRTPEndPort.Name = "txtRTPEndPort"
        Me.txtRTPEndPort.Size = New System.Drawing.Size(52, 23)
        Me.txtRTPEndPort.TabIndex = 9
        Me.txtRTPEndPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(352, 89)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 13)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "RTP End Port:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRTPStartPort
        '
        Me.txtRTPStartPort.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRTPStartPort.Location = New System.Drawing.Point(458, 57)
        Me.txtRTPStartPort.MaxLength = 5
        Me.txtRTPStartPort.Name = "txtRTPStartPort"
        Me.txtRTPStartPort.Size = New System.Drawing.Size(52, 23)
        Me.txtRTPStartPort.TabIndex = 8
        Me.txtRTPStartPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(342, 61)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 13)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "RTP Start Port:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCodec
        '
        Me.txtCodec.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodec.Location = New System.Drawing.Point(458, 115)
        Me.txtCodec.MaxLength = 5
        Me.txtCodec.Name = "txtCodec"
        Me.txtCodec.Size = New System.Drawing.Size(52, 23)
        Me.txtCodec.TabIndex = 10
        Me.txtCodec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(352, 120)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Voice Codec:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRealm
        '
        Me.txtRealm.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRealm.Location = New System.Drawing.Point(146, 45)
        Me.txtRealm.MaxLength = 15
        Me.txtRealm.Name = "txtRealm"
        Me.txtRealm.Size = New System.Drawing.Size(128, 23)
        Me.txtRealm.TabIndex = 1
        Me.txtRealm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRealm.Visible = False
        '
        'txtListenPort
        '
        Me.txtListenPort.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListenPort.Location = New System.Drawing.Point(458, 28)
        Me.txtListenPort.MaxLength = 4
        Me.txtListenPort.Name = "txtListenPort"
        Me.txtListenPort.Size = New System.Drawing.Size(52, 23)
        Me.txtListenPort.TabIndex = 7
        Me.txtListenPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtListenIP
        '
        Me.txtListenIP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListenIP.Location = New System.Drawing.Point(185, 28)
        Me.txtListenIP.MaxLength = 15
        Me.txtListenIP.Name = "txtListenIP"
        Me.txtListenIP.Size = New System.Drawing.Size(128, 23)
        Me.txtListenIP.TabIndex = 0
        Me.txtListenIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(-7, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Domain/Realm:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(342, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Sip Listen Port:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(14, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Listen IP:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkRecordAllCalls
        '
        Me.chkRecordAllCalls.AutoSize = True
        Me.chkRecordAllCalls.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecordAllCalls.Location = New System.Drawing.Point(37, 22)
        Me.chkRecordAllCalls.Name = "chkRecordAllCalls"
        Me.chkRecordAllCalls.Size = New System.Drawing.Size(179, 17)
        Me.chkRecordAllCalls.TabIndex = 21
        Me.chkRecordAllCalls.Text = "Grabar todas las Llamadas"
        Me.chkRecordAllCalls.UseVisualStyleBackColor = True
        Me.chkRecordAllCalls.Visible = False
        '
        'chkProvisioning
        '
        Me.chkProvisioning.AutoSize = True
        Me.chkProvisioning.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkProvisioning.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProvisioning.Location = New System.Drawing.Point(16, 211)
        Me.chkProvisioning.Name = "chkProvisioning"
        Me.chkProvisioning.Size = New System.Drawing.Size(125, 17)
        Me.chkProvisioning.TabIndex = 4
        Me.chkProvisioning.Text = "Autoprovisioning "
        Me.chkProvisioning.UseVisualStyleBackColor = True
        Me.chkProvisioning.Visible = False
        '
        'chkTelnet
        '
        Me.chkTelnet.AutoSize = True
        Me.chkTelnet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTelnet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTelnet.Location = New System.Drawing.Point(16, 188)
        Me.chkTelnet.Name = "chkTelnet"
        Me.chkTelnet.Size = New System.Drawing.Size(111, 17)
        Me.chkTelnet.TabIndex = 3
        Me.chkTelnet.Text = "Acceso remoto"
        Me.chkTelnet.UseVisualStyleBackColor = True
        Me.chkTelnet.Visible = False
        '
        'txtRedirectExtToNumberTimeout
        '
        Me.txtRedirectExtToNumberTimeout.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRedirectExtToNumberTimeout.Location = New System.Drawing.Point(211, 82)
        Me.txtRedirectExtToNumberTimeout.MaxLength = 2
        Me.txtRedirectExtToNumberTimeout.Name = "txtRedirectExtToNumberTimeout"
        Me.txtRedirectExtToNumberTimeout.Size = New System.Drawing.Size(52, 23)
        Me.txtRedirectExtToNumberTimeout.TabIndex = 12
        Me.txtRedirectExtToNumberTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRedirectExtTimout
        '
        Me.lblRedirectExtTimout.AutoSize = True
        Me.lblRedirectExtTimout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRedirectExtTimout.ForeColor = System.Drawing.Color.White
        Me.lblRedirectExtTimout.Location = New System.Drawing.Point(12, 87)
        Me.lblRedirectExtTimout.Name = "lblRedirectExtTimout"
        Me.lblRedirectExtTimout.Size = New System.Drawing.Size(109, 13)
        Me.lblRedirectExtTimout.TabIndex = 28
        Me.lblRedirectExtTimout.Text = "Redirect Timeout:"
        Me.lblRedirectExtTimout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDTMFTimeout
        '
        Me.txtDTMFTimeout.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDTMFTimeout.Location = New System.Drawing.Point(211, 54)
        Me.txtDTMFTimeout.MaxLength = 1
        Me.txtDTMFTimeout.Name = "txtDTMFTimeout"
        Me.txtDTMFTimeout.Size = New System.Drawing.Size(52, 23)
        Me.txtDTMFTimeout.TabIndex = 11
        Me.txtDTMFTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(12, 59)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(93, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "DTMF Timeout:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdTransferWave)
        Me.GroupBox2.Controls.Add(Me.cmdForbiddenWave)
        Me.GroupBox2.Controls.Add(Me.txtPlayWaveTransferBlind)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.cmdDialToneWave)
        Me.GroupBox2.Controls.Add(Me.cmdHoldWave)
        Me.GroupBox2.Controls.Add(Me.txtPlayWaveExtForbidden)
        Me.GroupBox2.Controls.Add(Me.txtPlayWaveDialTone)
        Me.GroupBox2.Controls.Add(Me.txtPlayWaveHold)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(12, 382)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(546, 151)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Reproducir un archivo (*.wav)"
        '
        'cmdTransferWave
        '
        Me.cmdTransferWave.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTransferWave.ForeColor = System.Drawing.Color.Blue
        Me.cmdTransferWave.ImageKey = "normal_folder.ico"
        Me.cmdTransferWave.Location = New System.Drawing.Point(465, 118)
        Me.cmdTransferWave.Name = "cmdTransferWave"
        Me.cmdTransferWave.Size = New System.Drawing.Size(68, 22)
        Me.cmdTransferWave.TabIndex = 173
        Me.cmdTransferWave.Text = "Buscar"
        Me.cmdTransferWave.UseVisualStyleBackColor = True
        '
        'cmdForbiddenWave
        '
        Me.cmdForbiddenWave.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdForbiddenWave.ForeColor = System.Drawing.Color.Blue
        Me.cmdForbiddenWave.ImageKey = "normal_folder.ico"
        Me.cmdForbiddenWave.Location = New System.Drawing.Point(465, 89)
        Me.cmdForbiddenWave.Name = "cmdForbiddenWave"
        Me.cmdForbiddenWave.Size = New System.Drawing.Size(68, 22)
        Me.cmdForbiddenWave.TabIndex = 16
        Me.cmdForbiddenWave.Text = "Buscar"
        Me.cmdForbiddenWave.UseVisualStyleBackColor = True
        '
        'txtPlayWaveTransferBlind
        '
        Me.txtPlayWaveTransferBlind.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlayWaveTransferBlind.Location = New System.Drawing.Point(218, 117)
        Me.txtPlayWaveTransferBlind.MaxLength = 255
        Me.txtPlayWaveTransferBlind.Name = "txtPlayWaveTransferBlind"
        Me.txtPlayWaveTransferBlind.Size = New System.Drawing.Size(241, 23)
        Me.txtPlayWaveTransferBlind.TabIndex = 172
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(14, 121)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(195, 16)
        Me.Label22.TabIndex = 174
        Me.Label22.Text = "Transfer (*.wav):"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDialToneWave
        '
        Me.cmdDialToneWave.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDialToneWave.ForeColor = System.Drawing.Color.Blue
        Me.cmdDialToneWave.ImageKey = "normal_folder.ico"
        Me.cmdDialToneWave.Location = New System.Drawing.Point(465, 57)
        Me.cmdDialToneWave.Name = "cmdDialToneWave"
        Me.cmdDialToneWave.Size = New System.Drawing.Size(68, 22)
        Me.cmdDialToneWave.TabIndex = 14
        Me.cmdDialToneWave.Text = "Buscar"
        Me.cmdDialToneWave.UseVisualStyleBackColor = True
        '
        'cmdHoldWave
        '
        Me.cmdHoldWave.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHoldWave.ForeColor = System.Drawing.Color.Blue
        Me.cmdHoldWave.ImageKey = "normal_folder.ico"
        Me.cmdHoldWave.Location = New System.Drawing.Point(465, 28)
        Me.cmdHoldWave.Name = "cmdHoldWave"
        Me.cmdHoldWave.Size = New System.Drawing.Size(68, 22)
        Me.cmdHoldWave.TabIndex = 12
        Me.cmdHoldWave.Text = "Buscar"
        Me.cmdHoldWave.UseVisualStyleBackColor = True
        '
        'txtPlayWaveExtForbidden
        '
        Me.txtPlayWaveExtForbidden.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlayWaveExtForbidden.Location = New System.Drawing.Point(218, 88)
        Me.txtPlayWaveExtForbidden.MaxLength = 255
        Me.txtPlayWaveExtForbidden.Name = "txtPlayWaveExtForbidden"
        Me.txtPlayWaveExtForbidden.Size = New System.Drawing.Size(241, 23)
        Me.txtPlayWaveExtForbidden.TabIndex = 15
        '
        'txtPlayWaveDialTone
        '
        Me.txtPlayWaveDialTone.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlayWaveDialTone.Location = New System.Drawing.Point(218, 57)
        Me.txtPlayWaveDialTone.MaxLength = 255
        Me.txtPlayWaveDialTone.Name = "txtPlayWaveDialTone"
        Me.txtPlayWaveDialTone.Size = New System.Drawing.Size(241, 23)
        Me.txtPlayWaveDialTone.TabIndex = 13
        '
        'txtPlayWaveHold
        '
        Me.txtPlayWaveHold.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlayWaveHold.Location = New System.Drawing.Point(218, 28)
        Me.txtPlayWaveHold.MaxLength = 255
        Me.txtPlayWaveHold.Name = "txtPlayWaveHold"
        Me.txtPlayWaveHold.Size = New System.Drawing.Size(241, 23)
        Me.txtPlayWaveHold.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(11, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(198, 16)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Tono de marcación (*.wav):"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(14, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(195, 16)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Nº prohibido (*.wav):"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(14, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(195, 16)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Reproducir wave en espera:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpStatistics
        '
        Me.grpStatistics.Controls.Add(Me.Label14)
        Me.grpStatistics.Controls.Add(Me.bezUsageMEM)
        Me.grpStatistics.Controls.Add(Me.Label13)
        Me.grpStatistics.Controls.Add(Me.bezUsageCPU)
        Me.grpStatistics.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpStatistics.ForeColor = System.Drawing.Color.White
        Me.grpStatistics.Location = New System.Drawing.Point(581, 48)
        Me.grpStatistics.Name = "grpStatistics"
        Me.grpStatistics.Size = New System.Drawing.Size(280, 77)
        Me.grpStatistics.TabIndex = 35
        Me.grpStatistics.TabStop = False
        Me.grpStatistics.Text = "Estatisticas"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(49, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 16)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "CPU Usage (%) :"
        '
        'bezUsageMEM
        '
        Me.bezUsageMEM.ForeColor = System.Drawing.Color.White
        Me.bezUsageMEM.Location = New System.Drawing.Point(175, 48)
        Me.bezUsageMEM.Name = "bezUsageMEM"
        Me.bezUsageMEM.Size = New System.Drawing.Size(71, 16)
        Me.bezUsageMEM.TabIndex = 36
        Me.bezUsageMEM.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(11, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(158, 16)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Available Memory (K) :"
        '
        'bezUsageCPU
        '
        Me.bezUsageCPU.ForeColor = System.Drawing.Color.White
        Me.bezUsageCPU.Location = New System.Drawing.Point(175, 24)
        Me.bezUsageCPU.Name = "bezUsageCPU"
        Me.bezUsageCPU.Size = New System.Drawing.Size(71, 16)
        Me.bezUsageCPU.TabIndex = 35
        Me.bezUsageCPU.Text = "0"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkRecordAllCalls)
        Me.GroupBox3.Controls.Add(Me.txtRealm)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txtSubnetMask)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.txtGatewayIP)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.txtDNSIP)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(581, 382)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(280, 151)
        Me.GroupBox3.TabIndex = 38
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Varios"
        Me.GroupBox3.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(12, 5)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(40, 38)
        Me.cmdSave.TabIndex = 170
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Wave (*.wav)| *.wav"
        '
        'TimerGeneral
        '
        Me.TimerGeneral.Enabled = True
        Me.TimerGeneral.Interval = 3000
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkProvisioning)
        Me.GroupBox4.Controls.Add(Me.chkTelnet)
        Me.GroupBox4.Controls.Add(Me.txtIncomingRingTimeout)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.txtTransferBlindTimeout)
        Me.GroupBox4.Controls.Add(Me.txtRedirectExtToNumberTimeout)
        Me.GroupBox4.Controls.Add(Me.lblRedirectExtTimout)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txtDTMFTimeout)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.White
        Me.GroupBox4.Location = New System.Drawing.Point(580, 129)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(281, 247)
        Me.GroupBox4.TabIndex = 171
        Me.GroupBox4.TabStop = False
        '
        'txtIncomingRingTimeout
        '
        Me.txtIncomingRingTimeout.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingRingTimeout.Location = New System.Drawing.Point(211, 25)
        Me.txtIncomingRingTimeout.MaxLength = 2
        Me.txtIncomingRingTimeout.Name = "txtIncomingRingTimeout"
        Me.txtIncomingRingTimeout.Size = New System.Drawing.Size(52, 23)
        Me.txtIncomingRingTimeout.TabIndex = 10
        Me.txtIncomingRingTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(12, 30)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(154, 13)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "Llamada entrante timeout"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTransferBlindTimeout
        '
        Me.txtTransferBlindTimeout.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransferBlindTimeout.Location = New System.Drawing.Point(211, 111)
        Me.txtTransferBlindTimeout.MaxLength = 2
        Me.txtTransferBlindTimeout.Name = "txtTransferBlindTimeout"
        Me.txtTransferBlindTimeout.Size = New System.Drawing.Size(52, 23)
        Me.txtTransferBlindTimeout.TabIndex = 13
        Me.txtTransferBlindTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(13, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(142, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Transfer Blind Timeout:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmGeneralForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 592)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpStatistics)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmGeneralForm"
        Me.Text = "Genral"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpStatistics.ResumeLayout(False)
        Me.grpStatistics.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkProvisioning As System.Windows.Forms.CheckBox
    Friend WithEvents chkTelnet As System.Windows.Forms.CheckBox
    Friend WithEvents txtDNSIP As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtGatewayIP As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtSubnetMask As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRTPEndPort As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtRTPStartPort As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtDTMFTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkRegOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents txtCodec As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtRealm As System.Windows.Forms.TextBox
    Friend WithEvents txtListenPort As System.Windows.Forms.TextBox
    Friend WithEvents txtListenIP As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdForbiddenWave As System.Windows.Forms.Button
    Friend WithEvents cmdDialToneWave As System.Windows.Forms.Button
    Friend WithEvents cmdHoldWave As System.Windows.Forms.Button
    Friend WithEvents txtPlayWaveExtForbidden As System.Windows.Forms.TextBox
    Friend WithEvents txtPlayWaveDialTone As System.Windows.Forms.TextBox
    Friend WithEvents txtPlayWaveHold As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpStatistics As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents bezUsageMEM As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents bezUsageCPU As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRedirectPBX As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecordAllCalls As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TimerGeneral As System.Windows.Forms.Timer
    Friend WithEvents txtRedirectExtToNumberTimeout As System.Windows.Forms.TextBox
    Friend WithEvents lblRedirectExtTimout As System.Windows.Forms.Label
    Friend WithEvents chkHTTPServer As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTransferBlindTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtIncomingRingTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmdTransferWave As System.Windows.Forms.Button
    Friend WithEvents txtPlayWaveTransferBlind As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtCountryPrefix As System.Windows.Forms.TextBox
    Friend WithEvents bezCountryPrefix As System.Windows.Forms.Label
    Friend WithEvents txtRedirectPBXNumber As System.Windows.Forms.TextBox
    Friend WithEvents bezRedirectPBXNumber As System.Windows.Forms.Label
End Class
