<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdate
    Inherits System.Windows.Forms.Form

    'Form ueberschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdate))
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.lbSaveTo = New System.Windows.Forms.Label()
        Me.lblDownload = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblAktVersion = New System.Windows.Forms.Label()
        Me.lblVersionServer = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(24, 153)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(120, 23)
        Me.btnDownload.TabIndex = 10
        Me.btnDownload.Text = "Descargar"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'lbSaveTo
        '
        Me.lbSaveTo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbSaveTo.Location = New System.Drawing.Point(21, 89)
        Me.lbSaveTo.Name = "lbSaveTo"
        Me.lbSaveTo.Size = New System.Drawing.Size(383, 16)
        Me.lbSaveTo.TabIndex = 15
        Me.lbSaveTo.Text = "Save to:"
        Me.lbSaveTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDownload
        '
        Me.lblDownload.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDownload.Location = New System.Drawing.Point(21, 65)
        Me.lblDownload.Name = "lblDownload"
        Me.lblDownload.Size = New System.Drawing.Size(436, 15)
        Me.lblDownload.TabIndex = 14
        Me.lblDownload.Text = "Downloading:"
        Me.lblDownload.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(332, 154)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(68, 22)
        Me.btnExit.TabIndex = 18
        Me.btnExit.Text = "Salir"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblAktVersion
        '
        Me.lblAktVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAktVersion.Location = New System.Drawing.Point(21, 9)
        Me.lblAktVersion.Name = "lblAktVersion"
        Me.lblAktVersion.Size = New System.Drawing.Size(209, 15)
        Me.lblAktVersion.TabIndex = 19
        Me.lblAktVersion.Text = "Version instalado"
        Me.lblAktVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersionServer
        '
        Me.lblVersionServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblVersionServer.Location = New System.Drawing.Point(21, 31)
        Me.lblVersionServer.Name = "lblVersionServer"
        Me.lblVersionServer.Size = New System.Drawing.Size(209, 15)
        Me.lblVersionServer.TabIndex = 20
        Me.lblVersionServer.Text = "Version update"
        Me.lblVersionServer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 191)
        Me.Controls.Add(Me.lblVersionServer)
        Me.Controls.Add(Me.lblAktVersion)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lbSaveTo)
        Me.Controls.Add(Me.lblDownload)
        Me.Controls.Add(Me.btnDownload)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Update"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents lbSaveTo As System.Windows.Forms.Label
    Friend WithEvents lblDownload As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblAktVersion As System.Windows.Forms.Label
    Friend WithEvents lblVersionServer As System.Windows.Forms.Label
End Class
