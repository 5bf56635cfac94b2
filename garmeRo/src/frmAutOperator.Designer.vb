<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutOperator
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
        Me.components = New System.ComponentModel.Container()
        Me.grpAutOperator = New System.Windows.Forms.GroupBox()
        Me.txtInboundTelNb = New System.Windows.Forms.TextBox()
        Me.lblInboundTelNb = New System.Windows.Forms.Label()
        Me.cmdDigitPlayWave = New System.Windows.Forms.Button()
        Me.txtDigitPlayWave = New System.Windows.Forms.TextBox()
        Me.lblDigitPlayWave = New System.Windows.Forms.Label()
        Me.txtAutOperatorName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblActiveAutOperators = New System.Windows.Forms.Label()
        Me.grdAutOperatorList = New System.Windows.Forms.DataGridView()
        Me.lblDigit = New System.Windows.Forms.Label()
        Me.txtDigit = New System.Windows.Forms.TextBox()
        Me.lblDigitUser = New System.Windows.Forms.Label()
        Me.cmbDigitUser = New System.Windows.Forms.ComboBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.cmdAddDigit = New System.Windows.Forms.Button()
        Me.cmdRemoveDigit = New System.Windows.Forms.Button()
        Me.lstDigits = New System.Windows.Forms.ListView()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpAutOperator.SuspendLayout()
        CType(Me.grdAutOperatorList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpAutOperator
        '
        Me.grpAutOperator.Controls.Add(Me.txtInboundTelNb)
        Me.grpAutOperator.Controls.Add(Me.lblInboundTelNb)
        Me.grpAutOperator.Controls.Add(Me.cmdDigitPlayWave)
        Me.grpAutOperator.Controls.Add(Me.txtDigitPlayWave)
        Me.grpAutOperator.Controls.Add(Me.lblDigitPlayWave)
        Me.grpAutOperator.Controls.Add(Me.txtAutOperatorName)
        Me.grpAutOperator.Controls.Add(Me.lblName)
        Me.grpAutOperator.Controls.Add(Me.lblActiveAutOperators)
        Me.grpAutOperator.Controls.Add(Me.grdAutOperatorList)
        Me.grpAutOperator.Controls.Add(Me.lblDigit)
        Me.grpAutOperator.Controls.Add(Me.txtDigit)
        Me.grpAutOperator.Controls.Add(Me.lblDigitUser)
        Me.grpAutOperator.Controls.Add(Me.cmbDigitUser)
        Me.grpAutOperator.Controls.Add(Me.lblDescription)
        Me.grpAutOperator.Controls.Add(Me.txtDescription)
        Me.grpAutOperator.Controls.Add(Me.cmdAddDigit)
        Me.grpAutOperator.Controls.Add(Me.cmdRemoveDigit)
        Me.grpAutOperator.Controls.Add(Me.lstDigits)
        Me.grpAutOperator.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAutOperator.ForeColor = System.Drawing.Color.White
        Me.grpAutOperator.Location = New System.Drawing.Point(12, 50)
        Me.grpAutOperator.Name = "grpAutOperator"
        Me.grpAutOperator.Size = New System.Drawing.Size(842, 450)
        Me.grpAutOperator.TabIndex = 0
        Me.grpAutOperator.TabStop = False
        Me.grpAutOperator.Text = "Operadora automática"
        '
        'txtInboundTelNb
        '
        Me.txtInboundTelNb.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInboundTelNb.Location = New System.Drawing.Point(172, 90)
        Me.txtInboundTelNb.MaxLength = 15
        Me.txtInboundTelNb.Name = "txtInboundTelNb"
        Me.txtInboundTelNb.Size = New System.Drawing.Size(204, 23)
        Me.txtInboundTelNb.TabIndex = 3
        '
        'lblInboundTelNb
        '
        Me.lblInboundTelNb.AutoSize = True
        Me.lblInboundTelNb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInboundTelNb.Location = New System.Drawing.Point(14, 95)
        Me.lblInboundTelNb.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInboundTelNb.Name = "lblInboundTelNb"
        Me.lblInboundTelNb.Size = New System.Drawing.Size(126, 13)
        Me.lblInboundTelNb.TabIndex = 148
        Me.lblInboundTelNb.Text = "Nº Teléfono entrante"
        '
        'cmdDigitPlayWave
        '
        Me.cmdDigitPlayWave.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDigitPlayWave.ForeColor = System.Drawing.Color.Blue
        Me.cmdDigitPlayWave.Location = New System.Drawing.Point(555, 59)
        Me.cmdDigitPlayWave.Name = "cmdDigitPlayWave"
        Me.cmdDigitPlayWave.Size = New System.Drawing.Size(80, 27)
        Me.cmdDigitPlayWave.TabIndex = 2
        Me.cmdDigitPlayWave.Text = "Buscar"
        Me.cmdDigitPlayWave.UseVisualStyleBackColor = True
        '
        'txtDigitPlayWave
        '
        Me.txtDigitPlayWave.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDigitPlayWave.Location = New System.Drawing.Point(172, 61)
        Me.txtDigitPlayWave.MaxLength = 255
        Me.txtDigitPlayWave.Name = "txtDigitPlayWave"
        Me.txtDigitPlayWave.Size = New System.Drawing.Size(368, 23)
        Me.txtDigitPlayWave.TabIndex = 1
        '
        'lblDigitPlayWave
        '
        Me.lblDigitPlayWave.AutoSize = True
        Me.lblDigitPlayWave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDigitPlayWave.Location = New System.Drawing.Point(16, 66)
        Me.lblDigitPlayWave.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDigitPlayWave.Name = "lblDigitPlayWave"
        Me.lblDigitPlayWave.Size = New System.Drawing.Size(102, 13)
        Me.lblDigitPlayWave.TabIndex = 141
        Me.lblDigitPlayWave.Text = "Mensaje (wav)"
        '
        'txtAutOperatorName
        '
        Me.txtAutOperatorName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutOperatorName.Location = New System.Drawing.Point(172, 32)
        Me.txtAutOperatorName.MaxLength = 20
        Me.txtAutOperatorName.Name = "txtAutOperatorName"
        Me.txtAutOperatorName.Size = New System.Drawing.Size(204, 23)
        Me.txtAutOperatorName.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(14, 41)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(45, 13)
        Me.lblName.TabIndex = 127
        Me.lblName.Text = "Name:"
        '
        'lblActiveAutOperators
        '
        Me.lblActiveAutOperators.AutoSize = True
        Me.lblActiveAutOperators.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActiveAutOperators.Location = New System.Drawing.Point(16, 180)
        Me.lblActiveAutOperators.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblActiveAutOperators.Name = "lblActiveAutOperators"
        Me.lblActiveAutOperators.Size = New System.Drawing.Size(148, 13)
        Me.lblActiveAutOperators.TabIndex = 131
        Me.lblActiveAutOperators.Text = "Automatic operators"
        '
        'grdAutOperatorList
        '
        Me.grdAutOperatorList.AllowUserToDeleteRows = False
        Me.grdAutOperatorList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdAutOperatorList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAutOperatorList.Location = New System.Drawing.Point(19, 202)
        Me.grdAutOperatorList.MultiSelect = False
        Me.grdAutOperatorList.Name = "grdAutOperatorList"
        Me.grdAutOperatorList.Size = New System.Drawing.Size(300, 214)
        Me.grdAutOperatorList.TabIndex = 132
        '
        'lblDigit
        '
        Me.lblDigit.AutoSize = True
        Me.lblDigit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDigit.Location = New System.Drawing.Point(362, 130)
        Me.lblDigit.Name = "lblDigit"
        Me.lblDigit.Size = New System.Drawing.Size(40, 13)
        Me.lblDigit.TabIndex = 150
        Me.lblDigit.Text = "Digit"
        '
        'txtDigit
        '
        Me.txtDigit.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDigit.Location = New System.Drawing.Point(365, 150)
        Me.txtDigit.MaxLength = 6
        Me.txtDigit.Name = "txtDigit"
        Me.txtDigit.Size = New System.Drawing.Size(50, 23)
        Me.txtDigit.TabIndex = 4
        '
        'lblDigitUser
        '
        Me.lblDigitUser.AutoSize = True
        Me.lblDigitUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDigitUser.Location = New System.Drawing.Point(422, 130)
        Me.lblDigitUser.Name = "lblDigitUser"
        Me.lblDigitUser.Size = New System.Drawing.Size(60, 13)
        Me.lblDigitUser.TabIndex = 151
        Me.lblDigitUser.Text = "Extension"
        '
        'cmbDigitUser
        '
        Me.cmbDigitUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDigitUser.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDigitUser.FormattingEnabled = True
        Me.cmbDigitUser.Location = New System.Drawing.Point(425, 150)
        Me.cmbDigitUser.Name = "cmbDigitUser"
        Me.cmbDigitUser.Size = New System.Drawing.Size(100, 24)
        Me.cmbDigitUser.TabIndex = 5
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(532, 130)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(70, 13)
        Me.lblDescription.TabIndex = 152
        Me.lblDescription.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(535, 150)
        Me.txtDescription.MaxLength = 20
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(150, 23)
        Me.txtDescription.TabIndex = 6
        '
        'cmdAddDigit
        '
        Me.cmdAddDigit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdAddDigit.Location = New System.Drawing.Point(695, 149)
        Me.cmdAddDigit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddDigit.Name = "cmdAddDigit"
        Me.cmdAddDigit.Size = New System.Drawing.Size(66, 24)
        Me.cmdAddDigit.TabIndex = 7
        Me.cmdAddDigit.Text = "+"
        Me.ToolTip1.SetToolTip(Me.cmdAddDigit, "Add / replace digit")
        Me.cmdAddDigit.UseVisualStyleBackColor = True
        '
        'cmdRemoveDigit
        '
        Me.cmdRemoveDigit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdRemoveDigit.Location = New System.Drawing.Point(767, 149)
        Me.cmdRemoveDigit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemoveDigit.Name = "cmdRemoveDigit"
        Me.cmdRemoveDigit.Size = New System.Drawing.Size(66, 24)
        Me.cmdRemoveDigit.TabIndex = 8
        Me.cmdRemoveDigit.Text = "-"
        Me.ToolTip1.SetToolTip(Me.cmdRemoveDigit, "Remove digit")
        Me.cmdRemoveDigit.UseVisualStyleBackColor = True
        '
        'lstDigits
        '
        Me.lstDigits.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDigits.ForeColor = System.Drawing.Color.Black
        Me.lstDigits.FullRowSelect = True
        Me.lstDigits.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstDigits.HideSelection = False
        Me.lstDigits.Location = New System.Drawing.Point(365, 202)
        Me.lstDigits.Margin = New System.Windows.Forms.Padding(4)
        Me.lstDigits.MultiSelect = False
        Me.lstDigits.Name = "lstDigits"
        Me.lstDigits.Size = New System.Drawing.Size(462, 214)
        Me.lstDigits.TabIndex = 138
        Me.lstDigits.UseCompatibleStateImageBehavior = False
        Me.lstDigits.View = System.Windows.Forms.View.Details
        '
        'cmdDelete
        '
        Me.cmdDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Location = New System.Drawing.Point(104, 5)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(40, 38)
        Me.cmdDelete.TabIndex = 189
        Me.cmdDelete.Text = "Del"
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Delete automatic operator")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNew.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNew.ForeColor = System.Drawing.Color.White
        Me.cmdNew.Location = New System.Drawing.Point(58, 5)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(40, 38)
        Me.cmdNew.TabIndex = 188
        Me.cmdNew.Text = "New"
        Me.ToolTip1.SetToolTip(Me.cmdNew, "New automatic operator")
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(12, 5)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(40, 38)
        Me.cmdSave.TabIndex = 187
        Me.cmdSave.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save automatic operator")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Wave (*.wav)|*.wav"
        '
        'frmAutOperator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 522)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grpAutOperator)
        Me.Name = "frmAutOperator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AutOperator"
        Me.grpAutOperator.ResumeLayout(False)
        Me.grpAutOperator.PerformLayout()
        CType(Me.grdAutOperatorList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAutOperator As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtAutOperatorName As System.Windows.Forms.TextBox
    Private WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtDigitPlayWave As System.Windows.Forms.TextBox
    Private WithEvents lblDigitPlayWave As System.Windows.Forms.Label
    Friend WithEvents cmdDigitPlayWave As System.Windows.Forms.Button
    Friend WithEvents txtInboundTelNb As System.Windows.Forms.TextBox
    Private WithEvents lblInboundTelNb As System.Windows.Forms.Label
    Private WithEvents lblActiveAutOperators As System.Windows.Forms.Label
    Friend WithEvents grdAutOperatorList As System.Windows.Forms.DataGridView
    Private WithEvents lblDigit As System.Windows.Forms.Label
    Friend WithEvents txtDigit As System.Windows.Forms.TextBox
    Private WithEvents lblDigitUser As System.Windows.Forms.Label
    Friend WithEvents cmbDigitUser As System.Windows.Forms.ComboBox
    Private WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddDigit As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveDigit As System.Windows.Forms.Button
    Friend WithEvents lstDigits As System.Windows.Forms.ListView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
