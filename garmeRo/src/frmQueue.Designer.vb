<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQueue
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQueue))
        Me.grpQueue = New System.Windows.Forms.GroupBox()
        Me.txtInboundTelNb = New System.Windows.Forms.TextBox()
        Me.lblInboundTelNb = New System.Windows.Forms.Label()
        Me.cmdQueueMusic = New System.Windows.Forms.Button()
        Me.txtQueueMusic = New System.Windows.Forms.TextBox()
        Me.lblQueueMusic = New System.Windows.Forms.Label()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.lstMembers = New System.Windows.Forms.ListView()
        Me.lstAllAvailable = New System.Windows.Forms.ListView()
        Me.lblMembers = New System.Windows.Forms.Label()
        Me.lblAvailable = New System.Windows.Forms.Label()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.grdQueueList = New System.Windows.Forms.DataGridView()
        Me.lblActiveQueues = New System.Windows.Forms.Label()
        Me.cmbProcessMode = New System.Windows.Forms.ComboBox()
        Me.txtQueueName = New System.Windows.Forms.TextBox()
        Me.lblProcessMode = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.cmdDeleteRingGroup = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpQueue.SuspendLayout()
        CType(Me.grdQueueList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpQueue
        '
        Me.grpQueue.Controls.Add(Me.txtInboundTelNb)
        Me.grpQueue.Controls.Add(Me.lblInboundTelNb)
        Me.grpQueue.Controls.Add(Me.cmdQueueMusic)
        Me.grpQueue.Controls.Add(Me.txtQueueMusic)
        Me.grpQueue.Controls.Add(Me.lblQueueMusic)
        Me.grpQueue.Controls.Add(Me.cmdDown)
        Me.grpQueue.Controls.Add(Me.cmdUp)
        Me.grpQueue.Controls.Add(Me.lstMembers)
        Me.grpQueue.Controls.Add(Me.lstAllAvailable)
        Me.grpQueue.Controls.Add(Me.lblMembers)
        Me.grpQueue.Controls.Add(Me.lblAvailable)
        Me.grpQueue.Controls.Add(Me.cmdDelete)
        Me.grpQueue.Controls.Add(Me.cmdAdd)
        Me.grpQueue.Controls.Add(Me.grdQueueList)
        Me.grpQueue.Controls.Add(Me.lblActiveQueues)
        Me.grpQueue.Controls.Add(Me.cmbProcessMode)
        Me.grpQueue.Controls.Add(Me.txtQueueName)
        Me.grpQueue.Controls.Add(Me.lblProcessMode)
        Me.grpQueue.Controls.Add(Me.lblName)
        Me.grpQueue.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpQueue.ForeColor = System.Drawing.Color.White
        Me.grpQueue.Location = New System.Drawing.Point(12, 50)
        Me.grpQueue.Name = "grpQueue"
        Me.grpQueue.Size = New System.Drawing.Size(842, 450)
        Me.grpQueue.TabIndex = 0
        Me.grpQueue.TabStop = False
        Me.grpQueue.Text = "Queue"
        '
        'txtInboundTelNb
        '
        Me.txtInboundTelNb.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInboundTelNb.Location = New System.Drawing.Point(172, 90)
        Me.txtInboundTelNb.MaxLength = 25
        Me.txtInboundTelNb.Name = "txtInboundTelNb"
        Me.txtInboundTelNb.Size = New System.Drawing.Size(204, 23)
        Me.txtInboundTelNb.TabIndex = 147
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
        'cmdQueueMusic
        '
        Me.cmdQueueMusic.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQueueMusic.ForeColor = System.Drawing.Color.Blue
        Me.cmdQueueMusic.ImageKey = "normal_folder.ico"
        Me.cmdQueueMusic.Location = New System.Drawing.Point(555, 59)
        Me.cmdQueueMusic.Name = "cmdQueueMusic"
        Me.cmdQueueMusic.Size = New System.Drawing.Size(80, 27)
        Me.cmdQueueMusic.TabIndex = 145
        Me.cmdQueueMusic.Text = "Buscar"
        Me.cmdQueueMusic.UseVisualStyleBackColor = True
        '
        'txtQueueMusic
        '
        Me.txtQueueMusic.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQueueMusic.Location = New System.Drawing.Point(172, 61)
        Me.txtQueueMusic.Name = "txtQueueMusic"
        Me.txtQueueMusic.Size = New System.Drawing.Size(368, 23)
        Me.txtQueueMusic.TabIndex = 2
        '
        'lblQueueMusic
        '
        Me.lblQueueMusic.AutoSize = True
        Me.lblQueueMusic.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQueueMusic.Location = New System.Drawing.Point(16, 66)
        Me.lblQueueMusic.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblQueueMusic.Name = "lblQueueMusic"
        Me.lblQueueMusic.Size = New System.Drawing.Size(102, 13)
        Me.lblQueueMusic.TabIndex = 141
        Me.lblQueueMusic.Text = "Mensage de cola"
        '
        'cmdDown
        '
        Me.cmdDown.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.ForeColor = System.Drawing.Color.Black
        Me.cmdDown.Location = New System.Drawing.Point(754, 404)
        Me.cmdDown.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(73, 27)
        Me.cmdDown.TabIndex = 140
        Me.cmdDown.Text = "down"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        Me.cmdUp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUp.ForeColor = System.Drawing.Color.Black
        Me.cmdUp.Location = New System.Drawing.Point(647, 404)
        Me.cmdUp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(73, 27)
        Me.cmdUp.TabIndex = 139
        Me.cmdUp.Text = "up"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'lstMembers
        '
        Me.lstMembers.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMembers.ForeColor = System.Drawing.Color.Black
        Me.lstMembers.FullRowSelect = True
        Me.lstMembers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMembers.HideSelection = False
        Me.lstMembers.Location = New System.Drawing.Point(647, 202)
        Me.lstMembers.Margin = New System.Windows.Forms.Padding(4)
        Me.lstMembers.MultiSelect = False
        Me.lstMembers.Name = "lstMembers"
        Me.lstMembers.Size = New System.Drawing.Size(180, 194)
        Me.lstMembers.TabIndex = 138
        Me.lstMembers.UseCompatibleStateImageBehavior = False
        Me.lstMembers.View = System.Windows.Forms.View.Details
        '
        'lstAllAvailable
        '
        Me.lstAllAvailable.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAllAvailable.FullRowSelect = True
        Me.lstAllAvailable.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstAllAvailable.HideSelection = False
        Me.lstAllAvailable.Location = New System.Drawing.Point(365, 202)
        Me.lstAllAvailable.Margin = New System.Windows.Forms.Padding(4)
        Me.lstAllAvailable.MultiSelect = False
        Me.lstAllAvailable.Name = "lstAllAvailable"
        Me.lstAllAvailable.Size = New System.Drawing.Size(180, 214)
        Me.lstAllAvailable.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstAllAvailable.TabIndex = 137
        Me.lstAllAvailable.UseCompatibleStateImageBehavior = False
        Me.lstAllAvailable.View = System.Windows.Forms.View.Details
        '
        'lblMembers
        '
        Me.lblMembers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMembers.ForeColor = System.Drawing.Color.White
        Me.lblMembers.Location = New System.Drawing.Point(644, 180)
        Me.lblMembers.Name = "lblMembers"
        Me.lblMembers.Size = New System.Drawing.Size(99, 13)
        Me.lblMembers.TabIndex = 136
        Me.lblMembers.Text = "Members"
        Me.lblMembers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAvailable
        '
        Me.lblAvailable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailable.ForeColor = System.Drawing.Color.White
        Me.lblAvailable.Location = New System.Drawing.Point(362, 180)
        Me.lblAvailable.Name = "lblAvailable"
        Me.lblAvailable.Size = New System.Drawing.Size(100, 13)
        Me.lblAvailable.TabIndex = 135
        Me.lblAvailable.Text = "Available"
        Me.lblAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdDelete.Location = New System.Drawing.Point(563, 303)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(66, 24)
        Me.cmdDelete.TabIndex = 134
        Me.cmdDelete.TabStop = False
        Me.cmdDelete.Text = "<<"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdAdd.Location = New System.Drawing.Point(563, 260)
        Me.cmdAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(66, 24)
        Me.cmdAdd.TabIndex = 133
        Me.cmdAdd.TabStop = False
        Me.cmdAdd.Text = ">>"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'grdQueueList
        '
        Me.grdQueueList.AllowUserToDeleteRows = False
        Me.grdQueueList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdQueueList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdQueueList.Location = New System.Drawing.Point(19, 202)
        Me.grdQueueList.MultiSelect = False
        Me.grdQueueList.Name = "grdQueueList"
        Me.grdQueueList.Size = New System.Drawing.Size(300, 214)
        Me.grdQueueList.TabIndex = 132
        '
        'lblActiveQueues
        '
        Me.lblActiveQueues.AutoSize = True
        Me.lblActiveQueues.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActiveQueues.Location = New System.Drawing.Point(16, 180)
        Me.lblActiveQueues.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblActiveQueues.Name = "lblActiveQueues"
        Me.lblActiveQueues.Size = New System.Drawing.Size(148, 13)
        Me.lblActiveQueues.TabIndex = 131
        Me.lblActiveQueues.Text = "Aktivierte  Anrufgruppen"
        '
        'cmbProcessMode
        '
        Me.cmbProcessMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProcessMode.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProcessMode.FormattingEnabled = True
        Me.cmbProcessMode.Location = New System.Drawing.Point(623, 12)
        Me.cmbProcessMode.Name = "cmbProcessMode"
        Me.cmbProcessMode.Size = New System.Drawing.Size(204, 24)
        Me.cmbProcessMode.TabIndex = 1
        Me.cmbProcessMode.Visible = False
        '
        'txtQueueName
        '
        Me.txtQueueName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQueueName.Location = New System.Drawing.Point(172, 32)
        Me.txtQueueName.MaxLength = 25
        Me.txtQueueName.Name = "txtQueueName"
        Me.txtQueueName.Size = New System.Drawing.Size(204, 23)
        Me.txtQueueName.TabIndex = 0
        '
        'lblProcessMode
        '
        Me.lblProcessMode.AutoSize = True
        Me.lblProcessMode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessMode.Location = New System.Drawing.Point(465, 17)
        Me.lblProcessMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProcessMode.Name = "lblProcessMode"
        Me.lblProcessMode.Size = New System.Drawing.Size(90, 13)
        Me.lblProcessMode.TabIndex = 128
        Me.lblProcessMode.Text = "Process Mode:"
        Me.lblProcessMode.Visible = False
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
        'cmdDeleteRingGroup
        '
        Me.cmdDeleteRingGroup.FlatAppearance.BorderSize = 0
        Me.cmdDeleteRingGroup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDeleteRingGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteRingGroup.Image = CType(resources.GetObject("cmdDeleteRingGroup.Image"), System.Drawing.Image)
        Me.cmdDeleteRingGroup.Location = New System.Drawing.Point(104, 5)
        Me.cmdDeleteRingGroup.Name = "cmdDeleteRingGroup"
        Me.cmdDeleteRingGroup.Size = New System.Drawing.Size(40, 38)
        Me.cmdDeleteRingGroup.TabIndex = 189
        Me.cmdDeleteRingGroup.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.FlatAppearance.BorderSize = 0
        Me.cmdNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.Location = New System.Drawing.Point(58, 5)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(40, 38)
        Me.cmdNew.TabIndex = 188
        Me.cmdNew.UseVisualStyleBackColor = True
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
        Me.cmdSave.TabIndex = 187
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmQueue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 522)
        Me.Controls.Add(Me.cmdDeleteRingGroup)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grpQueue)
        Me.Name = "frmQueue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Queue"
        Me.grpQueue.ResumeLayout(False)
        Me.grpQueue.PerformLayout()
        CType(Me.grdQueueList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpQueue As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDeleteRingGroup As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmbProcessMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtQueueName As System.Windows.Forms.TextBox
    Private WithEvents lblProcessMode As System.Windows.Forms.Label
    Private WithEvents lblName As System.Windows.Forms.Label
    Private WithEvents lblActiveQueues As System.Windows.Forms.Label
    Friend WithEvents grdQueueList As System.Windows.Forms.DataGridView
    Friend WithEvents lstMembers As System.Windows.Forms.ListView
    Friend WithEvents lstAllAvailable As System.Windows.Forms.ListView
    Friend WithEvents lblMembers As System.Windows.Forms.Label
    Friend WithEvents lblAvailable As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Private WithEvents cmdDown As System.Windows.Forms.Button
    Private WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents txtQueueMusic As System.Windows.Forms.TextBox
    Private WithEvents lblQueueMusic As System.Windows.Forms.Label
    Friend WithEvents cmdQueueMusic As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtInboundTelNb As System.Windows.Forms.TextBox
    Private WithEvents lblInboundTelNb As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
