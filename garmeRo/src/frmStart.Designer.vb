<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStart))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdWebsite = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.cmdInfo = New System.Windows.Forms.Button()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.BtnStop = New System.Windows.Forms.Button()
        Me.BtnStart = New System.Windows.Forms.Button()
        Me.bezServerInfo = New System.Windows.Forms.Label()
        Me.bezDLL_Version = New System.Windows.Forms.Label()
        Me.bezTime = New System.Windows.Forms.Label()
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.bezUsageMEM = New System.Windows.Forms.Label()
        Me.bezAvailableMemory = New System.Windows.Forms.Label()
        Me.bezUsageCPU = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTelnetPort = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRTPEndPort = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtRTPStartPort = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPublicIP = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.bezMaxExtensions = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodecs = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSipPort = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRealm = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtListenIP = New System.Windows.Forms.TextBox()
        Me.bezTotalCalls = New System.Windows.Forms.Label()
        Me.bezTotalCallsText = New System.Windows.Forms.Label()
        Me.bezRegisteredUser = New System.Windows.Forms.Label()
        Me.bezUserConnected = New System.Windows.Forms.Label()
        Me.grdUser = New System.Windows.Forms.DataGridView()
        Me.lstLogstatus = New System.Windows.Forms.ListBox()
        Me.grdLines = New System.Windows.Forms.DataGridView()
        Me.cmdSaveLogStatus = New System.Windows.Forms.Button()
        Me.cmdClearLogStatus = New System.Windows.Forms.Button()
        Me.bezServerStatus = New System.Windows.Forms.Label()
        Me.grdCalls = New System.Windows.Forms.DataGridView()
        Me.chkCallSession = New System.Windows.Forms.CheckBox()
        Me.cmdClearListCalls = New System.Windows.Forms.Button()
        Me.lstSystemMessages = New System.Windows.Forms.ListBox()
        Me.btnClearClientStatus = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerGeneral = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCallSession = New System.Windows.Forms.Timer(Me.components)
        Me.tmrReregisterLine = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.bezLanguage = New System.Windows.Forms.Label()
        Me.bezHTTPStatus = New System.Windows.Forms.Label()
        Me.cmdQueueList = New System.Windows.Forms.Button()
        CType(Me.grdUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCalls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdWebsite
        '
        Me.cmdWebsite.Image = CType(resources.GetObject("cmdWebsite.Image"), System.Drawing.Image)
        Me.cmdWebsite.Location = New System.Drawing.Point(391, 3)
        Me.cmdWebsite.Name = "cmdWebsite"
        Me.cmdWebsite.Size = New System.Drawing.Size(55, 46)
        Me.cmdWebsite.TabIndex = 235
        Me.cmdWebsite.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Image = CType(resources.GetObject("btnUpdate.Image"), System.Drawing.Image)
        Me.btnUpdate.Location = New System.Drawing.Point(269, 3)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(55, 46)
        Me.btnUpdate.TabIndex = 234
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'cmdInfo
        '
        Me.cmdInfo.Image = CType(resources.GetObject("cmdInfo.Image"), System.Drawing.Image)
        Me.cmdInfo.Location = New System.Drawing.Point(330, 3)
        Me.cmdInfo.Name = "cmdInfo"
        Me.cmdInfo.Size = New System.Drawing.Size(55, 46)
        Me.cmdInfo.TabIndex = 233
        Me.cmdInfo.UseVisualStyleBackColor = True
        '
        'btnSettings
        '
        Me.btnSettings.Image = CType(resources.GetObject("btnSettings.Image"), System.Drawing.Image)
        Me.btnSettings.Location = New System.Drawing.Point(206, 3)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(55, 46)
        Me.btnSettings.TabIndex = 232
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(12, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(55, 46)
        Me.btnExit.TabIndex = 231
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'BtnStop
        '
        Me.BtnStop.Enabled = False
        Me.BtnStop.Image = CType(resources.GetObject("BtnStop.Image"), System.Drawing.Image)
        Me.BtnStop.Location = New System.Drawing.Point(147, 3)
        Me.BtnStop.Name = "BtnStop"
        Me.BtnStop.Size = New System.Drawing.Size(55, 46)
        Me.BtnStop.TabIndex = 230
        Me.BtnStop.UseVisualStyleBackColor = True
        '
        'BtnStart
        '
        Me.BtnStart.Image = CType(resources.GetObject("BtnStart.Image"), System.Drawing.Image)
        Me.BtnStart.Location = New System.Drawing.Point(86, 3)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(55, 46)
        Me.BtnStart.TabIndex = 229
        Me.BtnStart.UseVisualStyleBackColor = True
        '
        'bezServerInfo
        '
        Me.bezServerInfo.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezServerInfo.ForeColor = System.Drawing.Color.White
        Me.bezServerInfo.Location = New System.Drawing.Point(696, 0)
        Me.bezServerInfo.Name = "bezServerInfo"
        Me.bezServerInfo.Size = New System.Drawing.Size(169, 18)
        Me.bezServerInfo.TabIndex = 240
        Me.bezServerInfo.Text = "solmevik PBX Sip Server"
        Me.bezServerInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezDLL_Version
        '
        Me.bezDLL_Version.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezDLL_Version.ForeColor = System.Drawing.Color.White
        Me.bezDLL_Version.Location = New System.Drawing.Point(698, 18)
        Me.bezDLL_Version.Name = "bezDLL_Version"
        Me.bezDLL_Version.Size = New System.Drawing.Size(167, 18)
        Me.bezDLL_Version.TabIndex = 241
        Me.bezDLL_Version.Text = "DLL Version"
        Me.bezDLL_Version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezTime
        '
        Me.bezTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.bezTime.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezTime.ForeColor = System.Drawing.Color.White
        Me.bezTime.Location = New System.Drawing.Point(779, 36)
        Me.bezTime.Name = "bezTime"
        Me.bezTime.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.bezTime.Size = New System.Drawing.Size(89, 19)
        Me.bezTime.TabIndex = 242
        Me.bezTime.Text = "00:00:00"
        Me.bezTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Location = New System.Drawing.Point(750, 58)
        Me.cmbLanguage.MaxDropDownItems = 10
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(121, 21)
        Me.cmbLanguage.Sorted = True
        Me.cmbLanguage.TabIndex = 243
        '
        'bezUsageMEM
        '
        Me.bezUsageMEM.ForeColor = System.Drawing.Color.White
        Me.bezUsageMEM.Location = New System.Drawing.Point(610, 19)
        Me.bezUsageMEM.Name = "bezUsageMEM"
        Me.bezUsageMEM.Size = New System.Drawing.Size(69, 16)
        Me.bezUsageMEM.TabIndex = 245
        Me.bezUsageMEM.Text = "0"
        '
        'bezAvailableMemory
        '
        Me.bezAvailableMemory.AutoSize = True
        Me.bezAvailableMemory.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezAvailableMemory.ForeColor = System.Drawing.Color.White
        Me.bezAvailableMemory.Location = New System.Drawing.Point(452, 18)
        Me.bezAvailableMemory.Name = "bezAvailableMemory"
        Me.bezAvailableMemory.Size = New System.Drawing.Size(140, 13)
        Me.bezAvailableMemory.TabIndex = 244
        Me.bezAvailableMemory.Text = "Available Memory (K) :"
        Me.bezAvailableMemory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezUsageCPU
        '
        Me.bezUsageCPU.ForeColor = System.Drawing.Color.White
        Me.bezUsageCPU.Location = New System.Drawing.Point(578, 36)
        Me.bezUsageCPU.Name = "bezUsageCPU"
        Me.bezUsageCPU.Size = New System.Drawing.Size(26, 16)
        Me.bezUsageCPU.TabIndex = 247
        Me.bezUsageCPU.Text = "0"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(452, 34)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(108, 16)
        Me.Label14.TabIndex = 246
        Me.Label14.Text = "CPU Usage (%) :"
        '
        'txtTelnetPort
        '
        Me.txtTelnetPort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelnetPort.Location = New System.Drawing.Point(447, 112)
        Me.txtTelnetPort.MaxLength = 5
        Me.txtTelnetPort.Name = "txtTelnetPort"
        Me.txtTelnetPort.ReadOnly = True
        Me.txtTelnetPort.Size = New System.Drawing.Size(52, 21)
        Me.txtTelnetPort.TabIndex = 265
        Me.txtTelnetPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(353, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 264
        Me.Label4.Text = "Remote Port:"
        '
        'txtRTPEndPort
        '
        Me.txtRTPEndPort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRTPEndPort.Location = New System.Drawing.Point(278, 112)
        Me.txtRTPEndPort.MaxLength = 5
        Me.txtRTPEndPort.Name = "txtRTPEndPort"
        Me.txtRTPEndPort.ReadOnly = True
        Me.txtRTPEndPort.Size = New System.Drawing.Size(52, 21)
        Me.txtRTPEndPort.TabIndex = 263
        Me.txtRTPEndPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(187, 116)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 13)
        Me.Label17.TabIndex = 262
        Me.Label17.Text = "RTP End Port:"
        '
        'txtRTPStartPort
        '
        Me.txtRTPStartPort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRTPStartPort.Location = New System.Drawing.Point(122, 112)
        Me.txtRTPStartPort.MaxLength = 5
        Me.txtRTPStartPort.Name = "txtRTPStartPort"
        Me.txtRTPStartPort.ReadOnly = True
        Me.txtRTPStartPort.Size = New System.Drawing.Size(52, 21)
        Me.txtRTPStartPort.TabIndex = 261
        Me.txtRTPStartPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(12, 116)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 13)
        Me.Label16.TabIndex = 260
        Me.Label16.Text = "RTP Start Port:"
        '
        'txtPublicIP
        '
        Me.txtPublicIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPublicIP.Location = New System.Drawing.Point(330, 46)
        Me.txtPublicIP.MaxLength = 15
        Me.txtPublicIP.Name = "txtPublicIP"
        Me.txtPublicIP.ReadOnly = True
        Me.txtPublicIP.Size = New System.Drawing.Size(104, 21)
        Me.txtPublicIP.TabIndex = 258
        Me.txtPublicIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPublicIP.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(243, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 259
        Me.Label11.Text = "Public IP:"
        Me.Label11.Visible = False
        '
        'bezMaxExtensions
        '
        Me.bezMaxExtensions.AutoSize = True
        Me.bezMaxExtensions.ForeColor = System.Drawing.Color.White
        Me.bezMaxExtensions.Location = New System.Drawing.Point(710, 88)
        Me.bezMaxExtensions.Name = "bezMaxExtensions"
        Me.bezMaxExtensions.Size = New System.Drawing.Size(13, 13)
        Me.bezMaxExtensions.TabIndex = 257
        Me.bezMaxExtensions.Text = "0"
        Me.bezMaxExtensions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(641, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 256
        Me.Label8.Text = "Max Ext:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(387, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 255
        Me.Label7.Text = "Codecs:"
        '
        'txtCodecs
        '
        Me.txtCodecs.Location = New System.Drawing.Point(447, 86)
        Me.txtCodecs.Name = "txtCodecs"
        Me.txtCodecs.ReadOnly = True
        Me.txtCodecs.Size = New System.Drawing.Size(52, 20)
        Me.txtCodecs.TabIndex = 254
        Me.txtCodecs.TabStop = False
        Me.txtCodecs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(221, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 253
        Me.Label3.Text = "Sip Port:"
        '
        'txtSipPort
        '
        Me.txtSipPort.Location = New System.Drawing.Point(278, 86)
        Me.txtSipPort.Name = "txtSipPort"
        Me.txtSipPort.ReadOnly = True
        Me.txtSipPort.Size = New System.Drawing.Size(42, 20)
        Me.txtSipPort.TabIndex = 252
        Me.txtSipPort.TabStop = False
        Me.txtSipPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(18, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 251
        Me.Label2.Text = "Proxy:"
        Me.Label2.Visible = False
        '
        'txtRealm
        '
        Me.txtRealm.Location = New System.Drawing.Point(72, 55)
        Me.txtRealm.Name = "txtRealm"
        Me.txtRealm.ReadOnly = True
        Me.txtRealm.Size = New System.Drawing.Size(87, 20)
        Me.txtRealm.TabIndex = 250
        Me.txtRealm.TabStop = False
        Me.txtRealm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRealm.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 249
        Me.Label1.Text = "garmeRo IP:"
        '
        'txtListenIP
        '
        Me.txtListenIP.Location = New System.Drawing.Point(102, 85)
        Me.txtListenIP.Name = "txtListenIP"
        Me.txtListenIP.ReadOnly = True
        Me.txtListenIP.Size = New System.Drawing.Size(104, 20)
        Me.txtListenIP.TabIndex = 248
        Me.txtListenIP.TabStop = False
        Me.txtListenIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bezTotalCalls
        '
        Me.bezTotalCalls.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezTotalCalls.ForeColor = System.Drawing.Color.White
        Me.bezTotalCalls.Location = New System.Drawing.Point(269, 156)
        Me.bezTotalCalls.Name = "bezTotalCalls"
        Me.bezTotalCalls.Size = New System.Drawing.Size(27, 13)
        Me.bezTotalCalls.TabIndex = 269
        Me.bezTotalCalls.Text = "0"
        '
        'bezTotalCallsText
        '
        Me.bezTotalCallsText.AutoSize = True
        Me.bezTotalCallsText.ForeColor = System.Drawing.Color.White
        Me.bezTotalCallsText.Location = New System.Drawing.Point(167, 156)
        Me.bezTotalCallsText.Name = "bezTotalCallsText"
        Me.bezTotalCallsText.Size = New System.Drawing.Size(75, 13)
        Me.bezTotalCallsText.TabIndex = 268
        Me.bezTotalCallsText.Text = "Llamadas total"
        '
        'bezRegisteredUser
        '
        Me.bezRegisteredUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezRegisteredUser.ForeColor = System.Drawing.Color.White
        Me.bezRegisteredUser.Location = New System.Drawing.Point(133, 156)
        Me.bezRegisteredUser.Name = "bezRegisteredUser"
        Me.bezRegisteredUser.Size = New System.Drawing.Size(26, 13)
        Me.bezRegisteredUser.TabIndex = 267
        Me.bezRegisteredUser.Text = "0"
        '
        'bezUserConnected
        '
        Me.bezUserConnected.AutoSize = True
        Me.bezUserConnected.ForeColor = System.Drawing.Color.White
        Me.bezUserConnected.Location = New System.Drawing.Point(12, 156)
        Me.bezUserConnected.Name = "bezUserConnected"
        Me.bezUserConnected.Size = New System.Drawing.Size(102, 13)
        Me.bezUserConnected.TabIndex = 266
        Me.bezUserConnected.Text = "Usuarios conectado"
        '
        'grdUser
        '
        Me.grdUser.AllowUserToOrderColumns = True
        Me.grdUser.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdUser.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdUser.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdUser.Location = New System.Drawing.Point(14, 181)
        Me.grdUser.MultiSelect = False
        Me.grdUser.Name = "grdUser"
        Me.grdUser.Size = New System.Drawing.Size(310, 165)
        Me.grdUser.TabIndex = 270
        Me.grdUser.TabStop = False
        '
        'lstLogstatus
        '
        Me.lstLogstatus.BackColor = System.Drawing.Color.White
        Me.lstLogstatus.ForeColor = System.Drawing.Color.Blue
        Me.lstLogstatus.FormattingEnabled = True
        Me.lstLogstatus.HorizontalScrollbar = True
        Me.lstLogstatus.Location = New System.Drawing.Point(13, 465)
        Me.lstLogstatus.Name = "lstLogstatus"
        Me.lstLogstatus.Size = New System.Drawing.Size(310, 173)
        Me.lstLogstatus.TabIndex = 272
        '
        'grdLines
        '
        Me.grdLines.AllowUserToOrderColumns = True
        Me.grdLines.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdLines.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdLines.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdLines.Location = New System.Drawing.Point(14, 353)
        Me.grdLines.MultiSelect = False
        Me.grdLines.Name = "grdLines"
        Me.grdLines.Size = New System.Drawing.Size(307, 106)
        Me.grdLines.TabIndex = 271
        Me.grdLines.TabStop = False
        '
        'cmdSaveLogStatus
        '
        Me.cmdSaveLogStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.Sound
        Me.cmdSaveLogStatus.ForeColor = System.Drawing.Color.Navy
        Me.cmdSaveLogStatus.Location = New System.Drawing.Point(12, 644)
        Me.cmdSaveLogStatus.Name = "cmdSaveLogStatus"
        Me.cmdSaveLogStatus.Size = New System.Drawing.Size(128, 22)
        Me.cmdSaveLogStatus.TabIndex = 274
        Me.cmdSaveLogStatus.TabStop = False
        Me.cmdSaveLogStatus.Text = "Save sysLog"
        Me.cmdSaveLogStatus.UseVisualStyleBackColor = True
        '
        'cmdClearLogStatus
        '
        Me.cmdClearLogStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.Sound
        Me.cmdClearLogStatus.ForeColor = System.Drawing.Color.Navy
        Me.cmdClearLogStatus.Location = New System.Drawing.Point(223, 645)
        Me.cmdClearLogStatus.Name = "cmdClearLogStatus"
        Me.cmdClearLogStatus.Size = New System.Drawing.Size(100, 22)
        Me.cmdClearLogStatus.TabIndex = 273
        Me.cmdClearLogStatus.TabStop = False
        Me.cmdClearLogStatus.Text = "Clear"
        Me.cmdClearLogStatus.UseVisualStyleBackColor = True
        '
        'bezServerStatus
        '
        Me.bezServerStatus.BackColor = System.Drawing.Color.OrangeRed
        Me.bezServerStatus.ForeColor = System.Drawing.Color.White
        Me.bezServerStatus.Location = New System.Drawing.Point(334, 151)
        Me.bezServerStatus.Name = "bezServerStatus"
        Me.bezServerStatus.Size = New System.Drawing.Size(528, 22)
        Me.bezServerStatus.TabIndex = 275
        Me.bezServerStatus.Text = "garmeRo Sip Server está detenido"
        Me.bezServerStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdCalls
        '
        Me.grdCalls.AllowUserToOrderColumns = True
        Me.grdCalls.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdCalls.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdCalls.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdCalls.Location = New System.Drawing.Point(337, 181)
        Me.grdCalls.MultiSelect = False
        Me.grdCalls.Name = "grdCalls"
        Me.grdCalls.Size = New System.Drawing.Size(525, 244)
        Me.grdCalls.TabIndex = 276
        Me.grdCalls.TabStop = False
        '
        'chkCallSession
        '
        Me.chkCallSession.AutoSize = True
        Me.chkCallSession.ForeColor = System.Drawing.Color.White
        Me.chkCallSession.Location = New System.Drawing.Point(334, 431)
        Me.chkCallSession.Name = "chkCallSession"
        Me.chkCallSession.Size = New System.Drawing.Size(80, 17)
        Me.chkCallSession.TabIndex = 278
        Me.chkCallSession.Text = "CallSession"
        Me.chkCallSession.UseVisualStyleBackColor = True
        Me.chkCallSession.Visible = False
        '
        'cmdClearListCalls
        '
        Me.cmdClearListCalls.AccessibleRole = System.Windows.Forms.AccessibleRole.Sound
        Me.cmdClearListCalls.ForeColor = System.Drawing.Color.Navy
        Me.cmdClearListCalls.Location = New System.Drawing.Point(762, 431)
        Me.cmdClearListCalls.Name = "cmdClearListCalls"
        Me.cmdClearListCalls.Size = New System.Drawing.Size(100, 22)
        Me.cmdClearListCalls.TabIndex = 277
        Me.cmdClearListCalls.TabStop = False
        Me.cmdClearListCalls.Text = "Clear"
        Me.cmdClearListCalls.UseVisualStyleBackColor = True
        '
        'lstSystemMessages
        '
        Me.lstSystemMessages.ForeColor = System.Drawing.Color.Blue
        Me.lstSystemMessages.FormattingEnabled = True
        Me.lstSystemMessages.HorizontalScrollbar = True
        Me.lstSystemMessages.Location = New System.Drawing.Point(334, 465)
        Me.lstSystemMessages.Name = "lstSystemMessages"
        Me.lstSystemMessages.Size = New System.Drawing.Size(531, 173)
        Me.lstSystemMessages.TabIndex = 279
        '
        'btnClearClientStatus
        '
        Me.btnClearClientStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.Sound
        Me.btnClearClientStatus.ForeColor = System.Drawing.Color.Navy
        Me.btnClearClientStatus.Location = New System.Drawing.Point(765, 644)
        Me.btnClearClientStatus.Name = "btnClearClientStatus"
        Me.btnClearClientStatus.Size = New System.Drawing.Size(100, 22)
        Me.btnClearClientStatus.TabIndex = 280
        Me.btnClearClientStatus.TabStop = False
        Me.btnClearClientStatus.Text = "Clear"
        Me.btnClearClientStatus.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'TimerGeneral
        '
        Me.TimerGeneral.Interval = 2000
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'tmrCallSession
        '
        Me.tmrCallSession.Interval = 10000
        '
        'tmrReregisterLine
        '
        Me.tmrReregisterLine.Interval = 20000
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'bezLanguage
        '
        Me.bezLanguage.AutoSize = True
        Me.bezLanguage.BackColor = System.Drawing.Color.Red
        Me.bezLanguage.Location = New System.Drawing.Point(830, 82)
        Me.bezLanguage.Name = "bezLanguage"
        Me.bezLanguage.Size = New System.Drawing.Size(41, 13)
        Me.bezLanguage.TabIndex = 281
        Me.bezLanguage.Text = "English"
        Me.bezLanguage.Visible = False
        '
        'bezHTTPStatus
        '
        Me.bezHTTPStatus.BackColor = System.Drawing.Color.OrangeRed
        Me.bezHTTPStatus.ForeColor = System.Drawing.Color.White
        Me.bezHTTPStatus.Location = New System.Drawing.Point(722, 111)
        Me.bezHTTPStatus.Name = "bezHTTPStatus"
        Me.bezHTTPStatus.Size = New System.Drawing.Size(140, 22)
        Me.bezHTTPStatus.TabIndex = 282
        Me.bezHTTPStatus.Text = "Provisioning detenido"
        Me.bezHTTPStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdQueueList
        '
        Me.cmdQueueList.AccessibleRole = System.Windows.Forms.AccessibleRole.Sound
        Me.cmdQueueList.ForeColor = System.Drawing.Color.Navy
        Me.cmdQueueList.Location = New System.Drawing.Point(337, 644)
        Me.cmdQueueList.Name = "cmdQueueList"
        Me.cmdQueueList.Size = New System.Drawing.Size(100, 22)
        Me.cmdQueueList.TabIndex = 283
        Me.cmdQueueList.TabStop = False
        Me.cmdQueueList.Text = "Queue List"
        Me.cmdQueueList.UseVisualStyleBackColor = True
        Me.cmdQueueList.Visible = False
        '
        'frmStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(874, 672)
        Me.Controls.Add(Me.cmdQueueList)
        Me.Controls.Add(Me.bezHTTPStatus)
        Me.Controls.Add(Me.bezLanguage)
        Me.Controls.Add(Me.btnClearClientStatus)
        Me.Controls.Add(Me.lstSystemMessages)
        Me.Controls.Add(Me.chkCallSession)
        Me.Controls.Add(Me.cmdClearListCalls)
        Me.Controls.Add(Me.grdCalls)
        Me.Controls.Add(Me.bezServerStatus)
        Me.Controls.Add(Me.cmdSaveLogStatus)
        Me.Controls.Add(Me.cmdClearLogStatus)
        Me.Controls.Add(Me.lstLogstatus)
        Me.Controls.Add(Me.grdLines)
        Me.Controls.Add(Me.grdUser)
        Me.Controls.Add(Me.bezTotalCalls)
        Me.Controls.Add(Me.bezTotalCallsText)
        Me.Controls.Add(Me.bezRegisteredUser)
        Me.Controls.Add(Me.bezUserConnected)
        Me.Controls.Add(Me.txtTelnetPort)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRTPEndPort)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtRTPStartPort)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtPublicIP)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.bezMaxExtensions)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCodecs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSipPort)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRealm)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtListenIP)
        Me.Controls.Add(Me.bezUsageCPU)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.bezUsageMEM)
        Me.Controls.Add(Me.bezAvailableMemory)
        Me.Controls.Add(Me.cmbLanguage)
        Me.Controls.Add(Me.bezTime)
        Me.Controls.Add(Me.bezDLL_Version)
        Me.Controls.Add(Me.bezServerInfo)
        Me.Controls.Add(Me.cmdWebsite)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.cmdInfo)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.BtnStop)
        Me.Controls.Add(Me.BtnStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "garmeRo"
        CType(Me.grdUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCalls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdWebsite As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdInfo As System.Windows.Forms.Button
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents BtnStop As System.Windows.Forms.Button
    Friend WithEvents BtnStart As System.Windows.Forms.Button
    Friend WithEvents bezServerInfo As System.Windows.Forms.Label
    Friend WithEvents bezDLL_Version As System.Windows.Forms.Label
    Friend WithEvents bezTime As System.Windows.Forms.Label
    Friend WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents bezUsageMEM As System.Windows.Forms.Label
    Friend WithEvents bezAvailableMemory As System.Windows.Forms.Label
    Friend WithEvents bezUsageCPU As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTelnetPort As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRTPEndPort As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtRTPStartPort As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPublicIP As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents bezMaxExtensions As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCodecs As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSipPort As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRealm As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtListenIP As System.Windows.Forms.TextBox
    Friend WithEvents bezTotalCalls As System.Windows.Forms.Label
    Friend WithEvents bezTotalCallsText As System.Windows.Forms.Label
    Friend WithEvents bezRegisteredUser As System.Windows.Forms.Label
    Friend WithEvents bezUserConnected As System.Windows.Forms.Label
    Friend WithEvents grdUser As System.Windows.Forms.DataGridView
    Friend WithEvents lstLogstatus As System.Windows.Forms.ListBox
    Friend WithEvents grdLines As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSaveLogStatus As System.Windows.Forms.Button
    Friend WithEvents cmdClearLogStatus As System.Windows.Forms.Button
    Friend WithEvents bezServerStatus As System.Windows.Forms.Label
    Friend WithEvents grdCalls As System.Windows.Forms.DataGridView
    Friend WithEvents chkCallSession As System.Windows.Forms.CheckBox
    Friend WithEvents cmdClearListCalls As System.Windows.Forms.Button
    Friend WithEvents lstSystemMessages As System.Windows.Forms.ListBox
    Friend WithEvents btnClearClientStatus As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TimerGeneral As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tmrCallSession As System.Windows.Forms.Timer
    Friend WithEvents tmrReregisterLine As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bezLanguage As System.Windows.Forms.Label
    Friend WithEvents bezHTTPStatus As System.Windows.Forms.Label
    Friend WithEvents cmdQueueList As System.Windows.Forms.Button
End Class
