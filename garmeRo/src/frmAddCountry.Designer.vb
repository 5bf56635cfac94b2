<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddCountry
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
    'Das Bearbeiten ist mit dem Windows Form-Designer  möglich. Das  Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbContinent = New System.Windows.Forms.ComboBox()
        Me.lblContinent = New System.Windows.Forms.Label()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.txtPrefix = New System.Windows.Forms.TextBox()
        Me.lblPrefix = New System.Windows.Forms.Label()
        Me.btnAddCountries = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.grdCountry = New System.Windows.Forms.DataGridView()
        Me.bezID = New System.Windows.Forms.Label()
        Me.chkAllowCalls = New System.Windows.Forms.CheckBox()
        Me.btnNew = New System.Windows.Forms.Button()
        CType(Me.grdCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbContinent
        '
        Me.cmbContinent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbContinent.FormattingEnabled = True
        Me.cmbContinent.Location = New System.Drawing.Point(119, 30)
        Me.cmbContinent.Name = "cmbContinent"
        Me.cmbContinent.Size = New System.Drawing.Size(234, 21)
        Me.cmbContinent.TabIndex = 0
        '
        'lblContinent
        '
        Me.lblContinent.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContinent.ForeColor = System.Drawing.Color.White
        Me.lblContinent.Location = New System.Drawing.Point(28, 35)
        Me.lblContinent.Name = "lblContinent"
        Me.lblContinent.Size = New System.Drawing.Size(85, 13)
        Me.lblContinent.TabIndex = 63
        Me.lblContinent.Text = "Continente"
        Me.lblContinent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCountry
        '
        Me.lblCountry.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountry.ForeColor = System.Drawing.Color.White
        Me.lblCountry.Location = New System.Drawing.Point(28, 77)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(85, 13)
        Me.lblCountry.TabIndex = 64
        Me.lblCountry.Text = "País"
        Me.lblCountry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCountry
        '
        Me.txtCountry.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.Location = New System.Drawing.Point(119, 74)
        Me.txtCountry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCountry.MaxLength = 40
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(234, 20)
        Me.txtCountry.TabIndex = 65
        '
        'txtPrefix
        '
        Me.txtPrefix.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrefix.Location = New System.Drawing.Point(119, 114)
        Me.txtPrefix.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPrefix.MaxLength = 20
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(234, 20)
        Me.txtPrefix.TabIndex = 67
        '
        'lblPrefix
        '
        Me.lblPrefix.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrefix.ForeColor = System.Drawing.Color.White
        Me.lblPrefix.Location = New System.Drawing.Point(28, 117)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(85, 13)
        Me.lblPrefix.TabIndex = 66
        Me.lblPrefix.Text = "Prefijo"
        Me.lblPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAddCountries
        '
        Me.btnAddCountries.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddCountries.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAddCountries.Location = New System.Drawing.Point(119, 202)
        Me.btnAddCountries.Name = "btnAddCountries"
        Me.btnAddCountries.Size = New System.Drawing.Size(75, 23)
        Me.btnAddCountries.TabIndex = 70
        Me.btnAddCountries.Text = "Guadar"
        Me.btnAddCountries.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnExit.Location = New System.Drawing.Point(657, 234)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 23)
        Me.btnExit.TabIndex = 71
        Me.btnExit.Text = "Salir"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnDelete.Location = New System.Drawing.Point(278, 202)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 72
        Me.btnDelete.Text = "Borrar"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'grdCountry
        '
        Me.grdCountry.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCountry.Location = New System.Drawing.Point(384, 5)
        Me.grdCountry.Name = "grdCountry"
        Me.grdCountry.Size = New System.Drawing.Size(366, 220)
        Me.grdCountry.TabIndex = 73
        '
        'bezID
        '
        Me.bezID.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezID.ForeColor = System.Drawing.Color.White
        Me.bezID.Location = New System.Drawing.Point(134, 9)
        Me.bezID.Name = "bezID"
        Me.bezID.Size = New System.Drawing.Size(31, 13)
        Me.bezID.TabIndex = 74
        Me.bezID.Text = "xx"
        Me.bezID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bezID.Visible = False
        '
        'chkAllowCalls
        '
        Me.chkAllowCalls.AutoSize = True
        Me.chkAllowCalls.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowCalls.ForeColor = System.Drawing.Color.White
        Me.chkAllowCalls.Location = New System.Drawing.Point(26, 151)
        Me.chkAllowCalls.Name = "chkAllowCalls"
        Me.chkAllowCalls.Size = New System.Drawing.Size(168, 17)
        Me.chkAllowCalls.TabIndex = 75
        Me.chkAllowCalls.Text = "Permitir llamadas a este Prefijo"
        Me.chkAllowCalls.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnNew.Location = New System.Drawing.Point(200, 202)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(75, 23)
        Me.btnNew.TabIndex = 76
        Me.btnNew.Text = "Nuevo"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmAddCountry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(778, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.chkAllowCalls)
        Me.Controls.Add(Me.bezID)
        Me.Controls.Add(Me.grdCountry)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnAddCountries)
        Me.Controls.Add(Me.txtPrefix)
        Me.Controls.Add(Me.lblPrefix)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.lblContinent)
        Me.Controls.Add(Me.cmbContinent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmAddCountry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Añadir País"
        CType(Me.grdCountry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbContinent As System.Windows.Forms.ComboBox
    Friend WithEvents lblContinent As System.Windows.Forms.Label
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents txtPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblPrefix As System.Windows.Forms.Label
    Friend WithEvents btnAddCountries As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents grdCountry As System.Windows.Forms.DataGridView
    Friend WithEvents bezID As System.Windows.Forms.Label
    Friend WithEvents chkAllowCalls As System.Windows.Forms.CheckBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
End Class
