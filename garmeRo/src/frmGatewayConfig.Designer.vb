<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGatewayConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGatewayConfig))
        Me.grpConfGateway = New System.Windows.Forms.GroupBox()
        Me.ListDigitDTMF = New System.Windows.Forms.ListView()
        Me.lstMembers = New System.Windows.Forms.ListView()
        Me.cmbRingGroup = New System.Windows.Forms.ComboBox()
        Me.cmbQueue = New System.Windows.Forms.ComboBox()
        Me.RadioRingAllTelephones = New System.Windows.Forms.RadioButton()
        Me.RadioAutomaticOperator = New System.Windows.Forms.RadioButton()
        Me.cmbConnectToUser = New System.Windows.Forms.ComboBox()
        Me.cmbAutOperator = New System.Windows.Forms.ComboBox()
        Me.RadioPutInQueue = New System.Windows.Forms.RadioButton()
        Me.RadioConnectToUser = New System.Windows.Forms.RadioButton()
        Me.RadioRejectCall = New System.Windows.Forms.RadioButton()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpConfGateway.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpConfGateway
        '
        Me.grpConfGateway.Controls.Add(Me.ListDigitDTMF)
        Me.grpConfGateway.Controls.Add(Me.lstMembers)
        Me.grpConfGateway.Controls.Add(Me.cmbRingGroup)
        Me.grpConfGateway.Controls.Add(Me.cmbQueue)
        Me.grpConfGateway.Controls.Add(Me.RadioRingAllTelephones)
        Me.grpConfGateway.Controls.Add(Me.RadioAutomaticOperator)
        Me.grpConfGateway.Controls.Add(Me.cmbConnectToUser)
        Me.grpConfGateway.Controls.Add(Me.cmbAutOperator)
        Me.grpConfGateway.Controls.Add(Me.RadioPutInQueue)
        Me.grpConfGateway.Controls.Add(Me.RadioConnectToUser)
        Me.grpConfGateway.Controls.Add(Me.RadioRejectCall)
        Me.grpConfGateway.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConfGateway.ForeColor = System.Drawing.Color.White
        Me.grpConfGateway.Location = New System.Drawing.Point(12, 50)
        Me.grpConfGateway.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpConfGateway.Name = "grpConfGateway"
        Me.grpConfGateway.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpConfGateway.Size = New System.Drawing.Size(842, 450)
        Me.grpConfGateway.TabIndex = 6
        Me.grpConfGateway.TabStop = False
        Me.grpConfGateway.Text = "Configuración de entrada de llamadas"
        '
        'ListDigitDTMF
        '
        Me.ListDigitDTMF.FullRowSelect = True
        Me.ListDigitDTMF.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListDigitDTMF.Location = New System.Drawing.Point(442, 185)
        Me.ListDigitDTMF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListDigitDTMF.Name = "ListDigitDTMF"
        Me.ListDigitDTMF.Size = New System.Drawing.Size(338, 148)
        Me.ListDigitDTMF.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListDigitDTMF.TabIndex = 125
        Me.ListDigitDTMF.UseCompatibleStateImageBehavior = False
        Me.ListDigitDTMF.View = System.Windows.Forms.View.Details
        Me.ListDigitDTMF.Visible = False
        '
        'lstMembers
        '
        Me.lstMembers.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMembers.FullRowSelect = True
        Me.lstMembers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMembers.HideSelection = False
        Me.lstMembers.Location = New System.Drawing.Point(442, 24)
        Me.lstMembers.Margin = New System.Windows.Forms.Padding(4)
        Me.lstMembers.MultiSelect = False
        Me.lstMembers.Name = "lstMembers"
        Me.lstMembers.Size = New System.Drawing.Size(180, 222)
        Me.lstMembers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstMembers.TabIndex = 124
        Me.lstMembers.UseCompatibleStateImageBehavior = False
        Me.lstMembers.View = System.Windows.Forms.View.Details
        Me.lstMembers.Visible = False
        '
        'cmbRingGroup
        '
        Me.cmbRingGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRingGroup.FormattingEnabled = True
        Me.cmbRingGroup.Location = New System.Drawing.Point(280, 112)
        Me.cmbRingGroup.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbRingGroup.MaxLength = 20
        Me.cmbRingGroup.Name = "cmbRingGroup"
        Me.cmbRingGroup.Size = New System.Drawing.Size(145, 24)
        Me.cmbRingGroup.TabIndex = 16
        '
        'cmbQueue
        '
        Me.cmbQueue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQueue.FormattingEnabled = True
        Me.cmbQueue.Location = New System.Drawing.Point(280, 182)
        Me.cmbQueue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbQueue.MaxLength = 20
        Me.cmbQueue.Name = "cmbQueue"
        Me.cmbQueue.Size = New System.Drawing.Size(145, 24)
        Me.cmbQueue.TabIndex = 7
        '
        'RadioRingAllTelephones
        '
        Me.RadioRingAllTelephones.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioRingAllTelephones.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioRingAllTelephones.ForeColor = System.Drawing.Color.White
        Me.RadioRingAllTelephones.Location = New System.Drawing.Point(20, 116)
        Me.RadioRingAllTelephones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioRingAllTelephones.Name = "RadioRingAllTelephones"
        Me.RadioRingAllTelephones.Size = New System.Drawing.Size(242, 17)
        Me.RadioRingAllTelephones.TabIndex = 3
        Me.RadioRingAllTelephones.Text = "Todos los Telefonos"
        Me.RadioRingAllTelephones.UseVisualStyleBackColor = True
        '
        'RadioAutomaticOperator
        '
        Me.RadioAutomaticOperator.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioAutomaticOperator.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioAutomaticOperator.ForeColor = System.Drawing.Color.White
        Me.RadioAutomaticOperator.Location = New System.Drawing.Point(20, 151)
        Me.RadioAutomaticOperator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioAutomaticOperator.Name = "RadioAutomaticOperator"
        Me.RadioAutomaticOperator.Size = New System.Drawing.Size(242, 17)
        Me.RadioAutomaticOperator.TabIndex = 8
        Me.RadioAutomaticOperator.Text = "Operadora automaticá"
        Me.RadioAutomaticOperator.UseVisualStyleBackColor = True
        '
        'cmbConnectToUser
        '
        Me.cmbConnectToUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConnectToUser.FormattingEnabled = True
        Me.cmbConnectToUser.Location = New System.Drawing.Point(280, 76)
        Me.cmbConnectToUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbConnectToUser.MaxLength = 20
        Me.cmbConnectToUser.Name = "cmbConnectToUser"
        Me.cmbConnectToUser.Size = New System.Drawing.Size(145, 24)
        Me.cmbConnectToUser.TabIndex = 2
        '
        'cmbAutOperator
        '
        Me.cmbAutOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutOperator.FormattingEnabled = True
        Me.cmbAutOperator.Location = New System.Drawing.Point(280, 148)
        Me.cmbAutOperator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbAutOperator.MaxLength = 20
        Me.cmbAutOperator.Name = "cmbAutOperator"
        Me.cmbAutOperator.Size = New System.Drawing.Size(145, 24)
        Me.cmbAutOperator.TabIndex = 9
        '
        'RadioPutInQueue
        '
        Me.RadioPutInQueue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioPutInQueue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioPutInQueue.ForeColor = System.Drawing.Color.White
        Me.RadioPutInQueue.Location = New System.Drawing.Point(20, 185)
        Me.RadioPutInQueue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioPutInQueue.Name = "RadioPutInQueue"
        Me.RadioPutInQueue.Size = New System.Drawing.Size(242, 17)
        Me.RadioPutInQueue.TabIndex = 6
        Me.RadioPutInQueue.Text = "Poner en la cola"
        Me.RadioPutInQueue.UseVisualStyleBackColor = True
        '
        'RadioConnectToUser
        '
        Me.RadioConnectToUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioConnectToUser.Checked = True
        Me.RadioConnectToUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioConnectToUser.ForeColor = System.Drawing.Color.White
        Me.RadioConnectToUser.Location = New System.Drawing.Point(20, 79)
        Me.RadioConnectToUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioConnectToUser.Name = "RadioConnectToUser"
        Me.RadioConnectToUser.Size = New System.Drawing.Size(242, 17)
        Me.RadioConnectToUser.TabIndex = 1
        Me.RadioConnectToUser.TabStop = True
        Me.RadioConnectToUser.Text = "Conectar con el usuario"
        Me.RadioConnectToUser.UseVisualStyleBackColor = True
        '
        'RadioRejectCall
        '
        Me.RadioRejectCall.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioRejectCall.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioRejectCall.ForeColor = System.Drawing.Color.White
        Me.RadioRejectCall.Location = New System.Drawing.Point(20, 48)
        Me.RadioRejectCall.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioRejectCall.Name = "RadioRejectCall"
        Me.RadioRejectCall.Size = New System.Drawing.Size(242, 17)
        Me.RadioRejectCall.TabIndex = 0
        Me.RadioRejectCall.Text = "Rechazar la llamada."
        Me.RadioRejectCall.UseVisualStyleBackColor = True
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
        Me.cmdSave.TabIndex = 185
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.FlatAppearance.BorderSize = 0
        Me.cmdDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Location = New System.Drawing.Point(58, 5)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(40, 38)
        Me.cmdDelete.TabIndex = 184
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'frmGatewayConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 522)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.grpConfGateway)
        Me.Name = "frmGatewayConfig"
        Me.Text = "Gateway Config"
        Me.grpConfGateway.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpConfGateway As System.Windows.Forms.GroupBox
    Friend WithEvents ListDigitDTMF As System.Windows.Forms.ListView
    Friend WithEvents lstMembers As System.Windows.Forms.ListView
    Friend WithEvents cmbRingGroup As System.Windows.Forms.ComboBox
    Friend WithEvents cmbQueue As System.Windows.Forms.ComboBox
    Friend WithEvents RadioRingAllTelephones As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAutomaticOperator As System.Windows.Forms.RadioButton
    Friend WithEvents cmbConnectToUser As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAutOperator As System.Windows.Forms.ComboBox
    Friend WithEvents RadioPutInQueue As System.Windows.Forms.RadioButton
    Friend WithEvents RadioConnectToUser As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRejectCall As System.Windows.Forms.RadioButton
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
