<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblInstallDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblAddress2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdActivate = New System.Windows.Forms.Button()
        Me.lblLicenseKey = New System.Windows.Forms.Label()
        Me.lblLicenseType = New System.Windows.Forms.Label()
        Me.lblSimCalls = New System.Windows.Forms.Label()
        Me.lblZipTown = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblClientCode = New System.Windows.Forms.Label()
        Me.bezLicenseKey = New System.Windows.Forms.Label()
        Me.bezLicenseType = New System.Windows.Forms.Label()
        Me.bezSimCalls = New System.Windows.Forms.Label()
        Me.bezZipTown = New System.Windows.Forms.Label()
        Me.bezAddress = New System.Windows.Forms.Label()
        Me.bezName = New System.Windows.Forms.Label()
        Me.bezClientCode = New System.Windows.Forms.Label()
        Me.lblExpireDate = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblInstallDate)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblAddress2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmdActivate)
        Me.GroupBox1.Controls.Add(Me.lblLicenseKey)
        Me.GroupBox1.Controls.Add(Me.lblLicenseType)
        Me.GroupBox1.Controls.Add(Me.lblSimCalls)
        Me.GroupBox1.Controls.Add(Me.lblZipTown)
        Me.GroupBox1.Controls.Add(Me.lblAddress)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.Controls.Add(Me.lblClientCode)
        Me.GroupBox1.Controls.Add(Me.bezLicenseKey)
        Me.GroupBox1.Controls.Add(Me.bezLicenseType)
        Me.GroupBox1.Controls.Add(Me.bezSimCalls)
        Me.GroupBox1.Controls.Add(Me.bezZipTown)
        Me.GroupBox1.Controls.Add(Me.bezAddress)
        Me.GroupBox1.Controls.Add(Me.bezName)
        Me.GroupBox1.Controls.Add(Me.bezClientCode)
        Me.GroupBox1.Controls.Add(Me.lblExpireDate)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(842, 450)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "garmeRo Licencia"
        '
        'lblInstallDate
        '
        Me.lblInstallDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallDate.ForeColor = System.Drawing.Color.White
        Me.lblInstallDate.Location = New System.Drawing.Point(434, 219)
        Me.lblInstallDate.Name = "lblInstallDate"
        Me.lblInstallDate.Size = New System.Drawing.Size(121, 16)
        Me.lblInstallDate.TabIndex = 54
        Me.lblInstallDate.Text = "21/08/2015"
        Me.lblInstallDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(143, 219)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(265, 16)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Fecha instalación"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAddress2
        '
        Me.lblAddress2.BackColor = System.Drawing.Color.Transparent
        Me.lblAddress2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress2.ForeColor = System.Drawing.Color.White
        Me.lblAddress2.Location = New System.Drawing.Point(434, 111)
        Me.lblAddress2.Name = "lblAddress2"
        Me.lblAddress2.Size = New System.Drawing.Size(207, 16)
        Me.lblAddress2.TabIndex = 52
        Me.lblAddress2.Text = "xxxx"
        Me.lblAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(262, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 16)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Dirección"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdActivate
        '
        Me.cmdActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivate.ForeColor = System.Drawing.Color.Black
        Me.cmdActivate.Location = New System.Drawing.Point(381, 376)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.Size = New System.Drawing.Size(75, 23)
        Me.cmdActivate.TabIndex = 50
        Me.cmdActivate.Text = "Activar"
        Me.cmdActivate.UseVisualStyleBackColor = True
        '
        'lblLicenseKey
        '
        Me.lblLicenseKey.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenseKey.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseKey.ForeColor = System.Drawing.Color.White
        Me.lblLicenseKey.Location = New System.Drawing.Point(241, 341)
        Me.lblLicenseKey.Name = "lblLicenseKey"
        Me.lblLicenseKey.Size = New System.Drawing.Size(359, 21)
        Me.lblLicenseKey.TabIndex = 49
        Me.lblLicenseKey.Text = "xxxxx-xxxxx-xxxxx-xxxxx"
        Me.lblLicenseKey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLicenseType
        '
        Me.lblLicenseType.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenseType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseType.ForeColor = System.Drawing.Color.White
        Me.lblLicenseType.Location = New System.Drawing.Point(434, 193)
        Me.lblLicenseType.Name = "lblLicenseType"
        Me.lblLicenseType.Size = New System.Drawing.Size(207, 16)
        Me.lblLicenseType.TabIndex = 48
        Me.lblLicenseType.Text = "xxxx"
        Me.lblLicenseType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSimCalls
        '
        Me.lblSimCalls.BackColor = System.Drawing.Color.Transparent
        Me.lblSimCalls.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimCalls.ForeColor = System.Drawing.Color.White
        Me.lblSimCalls.Location = New System.Drawing.Point(434, 166)
        Me.lblSimCalls.Name = "lblSimCalls"
        Me.lblSimCalls.Size = New System.Drawing.Size(207, 16)
        Me.lblSimCalls.TabIndex = 47
        Me.lblSimCalls.Text = "xxxx"
        Me.lblSimCalls.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZipTown
        '
        Me.lblZipTown.BackColor = System.Drawing.Color.Transparent
        Me.lblZipTown.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZipTown.ForeColor = System.Drawing.Color.White
        Me.lblZipTown.Location = New System.Drawing.Point(434, 138)
        Me.lblZipTown.Name = "lblZipTown"
        Me.lblZipTown.Size = New System.Drawing.Size(207, 16)
        Me.lblZipTown.TabIndex = 46
        Me.lblZipTown.Text = "xxxx"
        Me.lblZipTown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAddress
        '
        Me.lblAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.ForeColor = System.Drawing.Color.White
        Me.lblAddress.Location = New System.Drawing.Point(434, 85)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(207, 16)
        Me.lblAddress.TabIndex = 45
        Me.lblAddress.Text = "xxxx"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.White
        Me.lblName.Location = New System.Drawing.Point(434, 56)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(207, 16)
        Me.lblName.TabIndex = 44
        Me.lblName.Text = "xxxx"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClientCode
        '
        Me.lblClientCode.BackColor = System.Drawing.Color.Transparent
        Me.lblClientCode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientCode.ForeColor = System.Drawing.Color.White
        Me.lblClientCode.Location = New System.Drawing.Point(434, 29)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(207, 16)
        Me.lblClientCode.TabIndex = 43
        Me.lblClientCode.Text = "xxxx"
        Me.lblClientCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bezLicenseKey
        '
        Me.bezLicenseKey.BackColor = System.Drawing.Color.Transparent
        Me.bezLicenseKey.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezLicenseKey.ForeColor = System.Drawing.Color.White
        Me.bezLicenseKey.Location = New System.Drawing.Point(241, 311)
        Me.bezLicenseKey.Name = "bezLicenseKey"
        Me.bezLicenseKey.Size = New System.Drawing.Size(359, 16)
        Me.bezLicenseKey.TabIndex = 42
        Me.bezLicenseKey.Text = "Codigo Licencia"
        Me.bezLicenseKey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bezLicenseType
        '
        Me.bezLicenseType.BackColor = System.Drawing.Color.Transparent
        Me.bezLicenseType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezLicenseType.ForeColor = System.Drawing.Color.White
        Me.bezLicenseType.Location = New System.Drawing.Point(262, 193)
        Me.bezLicenseType.Name = "bezLicenseType"
        Me.bezLicenseType.Size = New System.Drawing.Size(146, 16)
        Me.bezLicenseType.TabIndex = 41
        Me.bezLicenseType.Text = "Tipo Licencia"
        Me.bezLicenseType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezSimCalls
        '
        Me.bezSimCalls.BackColor = System.Drawing.Color.Transparent
        Me.bezSimCalls.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezSimCalls.ForeColor = System.Drawing.Color.White
        Me.bezSimCalls.Location = New System.Drawing.Point(262, 166)
        Me.bezSimCalls.Name = "bezSimCalls"
        Me.bezSimCalls.Size = New System.Drawing.Size(146, 16)
        Me.bezSimCalls.TabIndex = 40
        Me.bezSimCalls.Text = "Llamadas simultaneos"
        Me.bezSimCalls.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezZipTown
        '
        Me.bezZipTown.BackColor = System.Drawing.Color.Transparent
        Me.bezZipTown.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezZipTown.ForeColor = System.Drawing.Color.White
        Me.bezZipTown.Location = New System.Drawing.Point(262, 138)
        Me.bezZipTown.Name = "bezZipTown"
        Me.bezZipTown.Size = New System.Drawing.Size(146, 16)
        Me.bezZipTown.TabIndex = 39
        Me.bezZipTown.Text = "CP / Población"
        Me.bezZipTown.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezAddress
        '
        Me.bezAddress.BackColor = System.Drawing.Color.Transparent
        Me.bezAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezAddress.ForeColor = System.Drawing.Color.White
        Me.bezAddress.Location = New System.Drawing.Point(262, 85)
        Me.bezAddress.Name = "bezAddress"
        Me.bezAddress.Size = New System.Drawing.Size(146, 16)
        Me.bezAddress.TabIndex = 38
        Me.bezAddress.Text = "Dirección"
        Me.bezAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezName
        '
        Me.bezName.BackColor = System.Drawing.Color.Transparent
        Me.bezName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezName.ForeColor = System.Drawing.Color.White
        Me.bezName.Location = New System.Drawing.Point(262, 56)
        Me.bezName.Name = "bezName"
        Me.bezName.Size = New System.Drawing.Size(146, 16)
        Me.bezName.TabIndex = 37
        Me.bezName.Text = "Nombre"
        Me.bezName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezClientCode
        '
        Me.bezClientCode.BackColor = System.Drawing.Color.Transparent
        Me.bezClientCode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezClientCode.ForeColor = System.Drawing.Color.White
        Me.bezClientCode.Location = New System.Drawing.Point(262, 29)
        Me.bezClientCode.Name = "bezClientCode"
        Me.bezClientCode.Size = New System.Drawing.Size(146, 16)
        Me.bezClientCode.TabIndex = 36
        Me.bezClientCode.Text = "Codigo"
        Me.bezClientCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblExpireDate
        '
        Me.lblExpireDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpireDate.ForeColor = System.Drawing.Color.White
        Me.lblExpireDate.Location = New System.Drawing.Point(434, 246)
        Me.lblExpireDate.Name = "lblExpireDate"
        Me.lblExpireDate.Size = New System.Drawing.Size(121, 16)
        Me.lblExpireDate.TabIndex = 35
        Me.lblExpireDate.Text = "21/08/2015"
        Me.lblExpireDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(143, 246)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(265, 16)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Mantemiento caduca:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 522)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmLicense"
        Me.Text = "License"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblExpireDate As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents bezSimCalls As System.Windows.Forms.Label
    Friend WithEvents bezZipTown As System.Windows.Forms.Label
    Friend WithEvents bezAddress As System.Windows.Forms.Label
    Friend WithEvents bezName As System.Windows.Forms.Label
    Friend WithEvents bezClientCode As System.Windows.Forms.Label
    Friend WithEvents bezLicenseType As System.Windows.Forms.Label
    Friend WithEvents bezLicenseKey As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents lblSimCalls As System.Windows.Forms.Label
    Friend WithEvents lblZipTown As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblLicenseType As System.Windows.Forms.Label
    Friend WithEvents lblLicenseKey As System.Windows.Forms.Label
    Friend WithEvents cmdActivate As System.Windows.Forms.Button
    Friend WithEvents lblAddress2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblInstallDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
