<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRingGroups
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRingGroups))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbProcessMode = New System.Windows.Forms.ComboBox()
        Me.txtRingGroupName = New System.Windows.Forms.TextBox()
        Me.lstMembers = New System.Windows.Forms.ListView()
        Me.lstAllAvailable = New System.Windows.Forms.ListView()
        Me.lblMembers = New System.Windows.Forms.Label()
        Me.lblAvailable = New System.Windows.Forms.Label()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.lblActiveGrups = New System.Windows.Forms.Label()
        Me.grdRingGroupList = New System.Windows.Forms.DataGridView()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.lblProcessMode = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDeleteRingGroup = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdRingGroupList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbProcessMode)
        Me.GroupBox1.Controls.Add(Me.txtRingGroupName)
        Me.GroupBox1.Controls.Add(Me.lstMembers)
        Me.GroupBox1.Controls.Add(Me.lstAllAvailable)
        Me.GroupBox1.Controls.Add(Me.lblMembers)
        Me.GroupBox1.Controls.Add(Me.lblAvailable)
        Me.GroupBox1.Controls.Add(Me.cmdDelete)
        Me.GroupBox1.Controls.Add(Me.cmdAdd)
        Me.GroupBox1.Controls.Add(Me.lblActiveGrups)
        Me.GroupBox1.Controls.Add(Me.grdRingGroupList)
        Me.GroupBox1.Controls.Add(Me.cmdDown)
        Me.GroupBox1.Controls.Add(Me.cmdUp)
        Me.GroupBox1.Controls.Add(Me.lblProcessMode)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(842, 450)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anruf Gruppen"
        '
        'cmbProcessMode
        '
        Me.cmbProcessMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProcessMode.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProcessMode.FormattingEnabled = True
        Me.cmbProcessMode.Location = New System.Drawing.Point(143, 101)
        Me.cmbProcessMode.Name = "cmbProcessMode"
        Me.cmbProcessMode.Size = New System.Drawing.Size(204, 24)
        Me.cmbProcessMode.TabIndex = 126
        Me.cmbProcessMode.Visible = False
        '
        'txtRingGroupName
        '
        Me.txtRingGroupName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRingGroupName.Location = New System.Drawing.Point(143, 69)
        Me.txtRingGroupName.MaxLength = 25
        Me.txtRingGroupName.Name = "txtRingGroupName"
        Me.txtRingGroupName.Size = New System.Drawing.Size(204, 23)
        Me.txtRingGroupName.TabIndex = 125
        '
        'lstMembers
        '
        Me.lstMembers.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMembers.ForeColor = System.Drawing.Color.Black
        Me.lstMembers.FullRowSelect = True
        Me.lstMembers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMembers.HideSelection = False
        Me.lstMembers.Location = New System.Drawing.Point(651, 68)
        Me.lstMembers.Margin = New System.Windows.Forms.Padding(4)
        Me.lstMembers.MultiSelect = False
        Me.lstMembers.Name = "lstMembers"
        Me.lstMembers.Size = New System.Drawing.Size(180, 332)
        Me.lstMembers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstMembers.TabIndex = 124
        Me.lstMembers.UseCompatibleStateImageBehavior = False
        Me.lstMembers.View = System.Windows.Forms.View.Details
        '
        'lstAllAvailable
        '
        Me.lstAllAvailable.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAllAvailable.FullRowSelect = True
        Me.lstAllAvailable.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstAllAvailable.HideSelection = False
        Me.lstAllAvailable.Location = New System.Drawing.Point(369, 68)
        Me.lstAllAvailable.Margin = New System.Windows.Forms.Padding(4)
        Me.lstAllAvailable.MultiSelect = False
        Me.lstAllAvailable.Name = "lstAllAvailable"
        Me.lstAllAvailable.Size = New System.Drawing.Size(180, 332)
        Me.lstAllAvailable.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstAllAvailable.TabIndex = 123
        Me.lstAllAvailable.UseCompatibleStateImageBehavior = False
        Me.lstAllAvailable.View = System.Windows.Forms.View.Details
        '
        'lblMembers
        '
        Me.lblMembers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMembers.ForeColor = System.Drawing.Color.White
        Me.lblMembers.Location = New System.Drawing.Point(651, 51)
        Me.lblMembers.Name = "lblMembers"
        Me.lblMembers.Size = New System.Drawing.Size(99, 13)
        Me.lblMembers.TabIndex = 121
        Me.lblMembers.Text = "Members"
        Me.lblMembers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAvailable
        '
        Me.lblAvailable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailable.ForeColor = System.Drawing.Color.White
        Me.lblAvailable.Location = New System.Drawing.Point(366, 51)
        Me.lblAvailable.Name = "lblAvailable"
        Me.lblAvailable.Size = New System.Drawing.Size(100, 13)
        Me.lblAvailable.TabIndex = 120
        Me.lblAvailable.Text = "Available"
        Me.lblAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdDelete.Location = New System.Drawing.Point(565, 121)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(66, 24)
        Me.cmdDelete.TabIndex = 119
        Me.cmdDelete.TabStop = False
        Me.cmdDelete.Text = "<<"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdAdd.Location = New System.Drawing.Point(565, 78)
        Me.cmdAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(66, 24)
        Me.cmdAdd.TabIndex = 118
        Me.cmdAdd.TabStop = False
        Me.cmdAdd.Text = ">>"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'lblActiveGrups
        '
        Me.lblActiveGrups.AutoSize = True
        Me.lblActiveGrups.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActiveGrups.Location = New System.Drawing.Point(16, 177)
        Me.lblActiveGrups.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblActiveGrups.Name = "lblActiveGrups"
        Me.lblActiveGrups.Size = New System.Drawing.Size(148, 13)
        Me.lblActiveGrups.TabIndex = 63
        Me.lblActiveGrups.Text = "Aktivierte  Anrufgruppen"
        '
        'grdRingGroupList
        '
        Me.grdRingGroupList.AllowUserToDeleteRows = False
        Me.grdRingGroupList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdRingGroupList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdRingGroupList.Location = New System.Drawing.Point(19, 193)
        Me.grdRingGroupList.MultiSelect = False
        Me.grdRingGroupList.Name = "grdRingGroupList"
        Me.grdRingGroupList.Size = New System.Drawing.Size(328, 207)
        Me.grdRingGroupList.TabIndex = 61
        '
        'cmdDown
        '
        Me.cmdDown.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.ForeColor = System.Drawing.Color.Black
        Me.cmdDown.Location = New System.Drawing.Point(758, 408)
        Me.cmdDown.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(73, 27)
        Me.cmdDown.TabIndex = 20
        Me.cmdDown.Text = "down"
        Me.cmdDown.UseVisualStyleBackColor = True
        Me.cmdDown.Visible = False
        '
        'cmdUp
        '
        Me.cmdUp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUp.ForeColor = System.Drawing.Color.Black
        Me.cmdUp.Location = New System.Drawing.Point(651, 408)
        Me.cmdUp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(73, 27)
        Me.cmdUp.TabIndex = 19
        Me.cmdUp.Text = "up"
        Me.cmdUp.UseVisualStyleBackColor = True
        Me.cmdUp.Visible = False
        '
        'lblProcessMode
        '
        Me.lblProcessMode.AutoSize = True
        Me.lblProcessMode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessMode.Location = New System.Drawing.Point(16, 106)
        Me.lblProcessMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProcessMode.Name = "lblProcessMode"
        Me.lblProcessMode.Size = New System.Drawing.Size(90, 13)
        Me.lblProcessMode.TabIndex = 12
        Me.lblProcessMode.Text = "Process Mode:"
        Me.lblProcessMode.Visible = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(16, 74)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(45, 13)
        Me.lblName.TabIndex = 10
        Me.lblName.Text = "Name:"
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
        Me.cmdSave.TabIndex = 184
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdDeleteRingGroup
        '
        Me.cmdDeleteRingGroup.FlatAppearance.BorderSize = 0
        Me.cmdDeleteRingGroup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDeleteRingGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteRingGroup.Image = CType(resources.GetObject("cmdDeleteRingGroup.Image"), System.Drawing.Image)
        Me.cmdDeleteRingGroup.Location = New System.Drawing.Point(104, 6)
        Me.cmdDeleteRingGroup.Name = "cmdDeleteRingGroup"
        Me.cmdDeleteRingGroup.Size = New System.Drawing.Size(40, 38)
        Me.cmdDeleteRingGroup.TabIndex = 186
        Me.cmdDeleteRingGroup.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.FlatAppearance.BorderSize = 0
        Me.cmdNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.Location = New System.Drawing.Point(58, 6)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(40, 38)
        Me.cmdNew.TabIndex = 185
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmRingGroups
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 522)
        Me.Controls.Add(Me.cmdDeleteRingGroup)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmRingGroups"
        Me.Text = "RingGroups"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdRingGroupList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents lblProcessMode As System.Windows.Forms.Label
    Private WithEvents lblName As System.Windows.Forms.Label
    Private WithEvents cmdDown As System.Windows.Forms.Button
    Private WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents grdRingGroupList As System.Windows.Forms.DataGridView
    Private WithEvents lblActiveGrups As System.Windows.Forms.Label
    Friend WithEvents lblMembers As System.Windows.Forms.Label
    Friend WithEvents lblAvailable As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents lstMembers As System.Windows.Forms.ListView
    Friend WithEvents lstAllAvailable As System.Windows.Forms.ListView
    Friend WithEvents txtRingGroupName As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmbProcessMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDeleteRingGroup As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
