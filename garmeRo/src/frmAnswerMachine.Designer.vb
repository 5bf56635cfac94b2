<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnswerMachine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnswerMachine))
        Me.rhmAnswerMachine = New System.Windows.Forms.GroupBox()
        Me.cmdDeleteTime = New System.Windows.Forms.Button()
        Me.rhmActivateAnswerMachine = New System.Windows.Forms.GroupBox()
        Me.txtAnswermachineTimeout = New System.Windows.Forms.TextBox()
        Me.bezRedirectExtTimout = New System.Windows.Forms.Label()
        Me.bezNewRecord = New System.Windows.Forms.Label()
        Me.cmdNewRecord = New System.Windows.Forms.Button()
        Me.chkLeaveMessage = New System.Windows.Forms.CheckBox()
        Me.cmdSaveActivate = New System.Windows.Forms.Button()
        Me.txtAnswerMachineWave = New System.Windows.Forms.TextBox()
        Me.cmdAnswerMachineWave = New System.Windows.Forms.Button()
        Me.chkAnswerMachine = New System.Windows.Forms.CheckBox()
        Me.bezWaveFile = New System.Windows.Forms.Label()
        Me.rhmSetHour = New System.Windows.Forms.GroupBox()
        Me.cmdSaveNewTime = New System.Windows.Forms.Button()
        Me.bezUntil = New System.Windows.Forms.Label()
        Me.bezFrom = New System.Windows.Forms.Label()
        Me.cmbWeekDay = New System.Windows.Forms.ComboBox()
        Me.bezDay = New System.Windows.Forms.Label()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.grdAnswerMachine = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rhmAnswerMachine.SuspendLayout()
        Me.rhmActivateAnswerMachine.SuspendLayout()
        Me.rhmSetHour.SuspendLayout()
        CType(Me.grdAnswerMachine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rhmAnswerMachine
        '
        Me.rhmAnswerMachine.Controls.Add(Me.cmdDeleteTime)
        Me.rhmAnswerMachine.Controls.Add(Me.rhmActivateAnswerMachine)
        Me.rhmAnswerMachine.Controls.Add(Me.rhmSetHour)
        Me.rhmAnswerMachine.Controls.Add(Me.grdAnswerMachine)
        Me.rhmAnswerMachine.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rhmAnswerMachine.ForeColor = System.Drawing.Color.White
        Me.rhmAnswerMachine.Location = New System.Drawing.Point(7, 52)
        Me.rhmAnswerMachine.Name = "rhmAnswerMachine"
        Me.rhmAnswerMachine.Size = New System.Drawing.Size(860, 464)
        Me.rhmAnswerMachine.TabIndex = 178
        Me.rhmAnswerMachine.TabStop = False
        Me.rhmAnswerMachine.Text = "Contestador"
        '
        'cmdDeleteTime
        '
        Me.cmdDeleteTime.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdDeleteTime.Location = New System.Drawing.Point(282, 429)
        Me.cmdDeleteTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDeleteTime.Name = "cmdDeleteTime"
        Me.cmdDeleteTime.Size = New System.Drawing.Size(100, 28)
        Me.cmdDeleteTime.TabIndex = 73
        Me.cmdDeleteTime.TabStop = False
        Me.cmdDeleteTime.Text = "Borrar"
        Me.cmdDeleteTime.UseVisualStyleBackColor = True
        '
        'rhmActivateAnswerMachine
        '
        Me.rhmActivateAnswerMachine.Controls.Add(Me.txtAnswermachineTimeout)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.bezRedirectExtTimout)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.bezNewRecord)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.cmdNewRecord)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.chkLeaveMessage)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.cmdSaveActivate)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.txtAnswerMachineWave)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.cmdAnswerMachineWave)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.chkAnswerMachine)
        Me.rhmActivateAnswerMachine.Controls.Add(Me.bezWaveFile)
        Me.rhmActivateAnswerMachine.ForeColor = System.Drawing.Color.White
        Me.rhmActivateAnswerMachine.Location = New System.Drawing.Point(405, 169)
        Me.rhmActivateAnswerMachine.Name = "rhmActivateAnswerMachine"
        Me.rhmActivateAnswerMachine.Size = New System.Drawing.Size(357, 253)
        Me.rhmActivateAnswerMachine.TabIndex = 72
        Me.rhmActivateAnswerMachine.TabStop = False
        Me.rhmActivateAnswerMachine.Text = "Activar Contestador"
        '
        'txtAnswermachineTimeout
        '
        Me.txtAnswermachineTimeout.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnswermachineTimeout.Location = New System.Drawing.Point(6, 117)
        Me.txtAnswermachineTimeout.MaxLength = 3
        Me.txtAnswermachineTimeout.Name = "txtAnswermachineTimeout"
        Me.txtAnswermachineTimeout.Size = New System.Drawing.Size(41, 23)
        Me.txtAnswermachineTimeout.TabIndex = 76
        Me.txtAnswermachineTimeout.Text = "20"
        Me.txtAnswermachineTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bezRedirectExtTimout
        '
        Me.bezRedirectExtTimout.AutoSize = True
        Me.bezRedirectExtTimout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezRedirectExtTimout.ForeColor = System.Drawing.Color.White
        Me.bezRedirectExtTimout.Location = New System.Drawing.Point(59, 122)
        Me.bezRedirectExtTimout.Name = "bezRedirectExtTimout"
        Me.bezRedirectExtTimout.Size = New System.Drawing.Size(203, 13)
        Me.bezRedirectExtTimout.TabIndex = 77
        Me.bezRedirectExtTimout.Text = "Tiempo de grabación en segundos"
        Me.bezRedirectExtTimout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bezNewRecord
        '
        Me.bezNewRecord.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezNewRecord.ForeColor = System.Drawing.Color.White
        Me.bezNewRecord.Location = New System.Drawing.Point(3, 211)
        Me.bezNewRecord.Name = "bezNewRecord"
        Me.bezNewRecord.Size = New System.Drawing.Size(141, 16)
        Me.bezNewRecord.TabIndex = 75
        Me.bezNewRecord.Text = "Nueva grabación"
        Me.bezNewRecord.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdNewRecord
        '
        Me.cmdNewRecord.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewRecord.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdNewRecord.Image = CType(resources.GetObject("cmdNewRecord.Image"), System.Drawing.Image)
        Me.cmdNewRecord.Location = New System.Drawing.Point(168, 200)
        Me.cmdNewRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNewRecord.Name = "cmdNewRecord"
        Me.cmdNewRecord.Size = New System.Drawing.Size(50, 39)
        Me.cmdNewRecord.TabIndex = 74
        Me.cmdNewRecord.TabStop = False
        Me.cmdNewRecord.UseVisualStyleBackColor = True
        '
        'chkLeaveMessage
        '
        Me.chkLeaveMessage.AutoSize = True
        Me.chkLeaveMessage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLeaveMessage.Location = New System.Drawing.Point(6, 94)
        Me.chkLeaveMessage.Name = "chkLeaveMessage"
        Me.chkLeaveMessage.Size = New System.Drawing.Size(296, 17)
        Me.chkLeaveMessage.TabIndex = 73
        Me.chkLeaveMessage.Text = "Activar grabar mensaje despues del tono"
        Me.chkLeaveMessage.UseVisualStyleBackColor = True
        '
        'cmdSaveActivate
        '
        Me.cmdSaveActivate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveActivate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdSaveActivate.Location = New System.Drawing.Point(118, 150)
        Me.cmdSaveActivate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSaveActivate.Name = "cmdSaveActivate"
        Me.cmdSaveActivate.Size = New System.Drawing.Size(100, 28)
        Me.cmdSaveActivate.TabIndex = 72
        Me.cmdSaveActivate.TabStop = False
        Me.cmdSaveActivate.Text = "Guadar"
        Me.cmdSaveActivate.UseVisualStyleBackColor = True
        '
        'txtAnswerMachineWave
        '
        Me.txtAnswerMachineWave.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnswerMachineWave.Location = New System.Drawing.Point(6, 46)
        Me.txtAnswerMachineWave.MaxLength = 255
        Me.txtAnswerMachineWave.Name = "txtAnswerMachineWave"
        Me.txtAnswerMachineWave.Size = New System.Drawing.Size(253, 23)
        Me.txtAnswerMachineWave.TabIndex = 69
        '
        'cmdAnswerMachineWave
        '
        Me.cmdAnswerMachineWave.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnswerMachineWave.ForeColor = System.Drawing.Color.Blue
        Me.cmdAnswerMachineWave.ImageKey = "normal_folder.ico"
        Me.cmdAnswerMachineWave.Location = New System.Drawing.Point(265, 44)
        Me.cmdAnswerMachineWave.Name = "cmdAnswerMachineWave"
        Me.cmdAnswerMachineWave.Size = New System.Drawing.Size(75, 27)
        Me.cmdAnswerMachineWave.TabIndex = 71
        Me.cmdAnswerMachineWave.Text = "Buscar"
        Me.cmdAnswerMachineWave.UseVisualStyleBackColor = True
        '
        'chkAnswerMachine
        '
        Me.chkAnswerMachine.AutoSize = True
        Me.chkAnswerMachine.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnswerMachine.Location = New System.Drawing.Point(6, 75)
        Me.chkAnswerMachine.Name = "chkAnswerMachine"
        Me.chkAnswerMachine.Size = New System.Drawing.Size(156, 17)
        Me.chkAnswerMachine.TabIndex = 67
        Me.chkAnswerMachine.Text = "Activar Contestador"
        Me.chkAnswerMachine.UseVisualStyleBackColor = True
        '
        'bezWaveFile
        '
        Me.bezWaveFile.AutoSize = True
        Me.bezWaveFile.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezWaveFile.ForeColor = System.Drawing.Color.White
        Me.bezWaveFile.Location = New System.Drawing.Point(3, 27)
        Me.bezWaveFile.Name = "bezWaveFile"
        Me.bezWaveFile.Size = New System.Drawing.Size(125, 13)
        Me.bezWaveFile.TabIndex = 70
        Me.bezWaveFile.Text = "Contestador (*.wav)"
        '
        'rhmSetHour
        '
        Me.rhmSetHour.Controls.Add(Me.cmdSaveNewTime)
        Me.rhmSetHour.Controls.Add(Me.bezUntil)
        Me.rhmSetHour.Controls.Add(Me.bezFrom)
        Me.rhmSetHour.Controls.Add(Me.cmbWeekDay)
        Me.rhmSetHour.Controls.Add(Me.bezDay)
        Me.rhmSetHour.Controls.Add(Me.dtpEndTime)
        Me.rhmSetHour.Controls.Add(Me.dtpStartTime)
        Me.rhmSetHour.ForeColor = System.Drawing.Color.White
        Me.rhmSetHour.Location = New System.Drawing.Point(405, 35)
        Me.rhmSetHour.Name = "rhmSetHour"
        Me.rhmSetHour.Size = New System.Drawing.Size(357, 128)
        Me.rhmSetHour.TabIndex = 66
        Me.rhmSetHour.TabStop = False
        Me.rhmSetHour.Text = "Hora nueva"
        '
        'cmdSaveNewTime
        '
        Me.cmdSaveNewTime.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveNewTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdSaveNewTime.Location = New System.Drawing.Point(118, 85)
        Me.cmdSaveNewTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSaveNewTime.Name = "cmdSaveNewTime"
        Me.cmdSaveNewTime.Size = New System.Drawing.Size(100, 28)
        Me.cmdSaveNewTime.TabIndex = 68
        Me.cmdSaveNewTime.TabStop = False
        Me.cmdSaveNewTime.Text = "Guadar"
        Me.cmdSaveNewTime.UseVisualStyleBackColor = True
        '
        'bezUntil
        '
        Me.bezUntil.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezUntil.ForeColor = System.Drawing.Color.White
        Me.bezUntil.Location = New System.Drawing.Point(234, 32)
        Me.bezUntil.Name = "bezUntil"
        Me.bezUntil.Size = New System.Drawing.Size(81, 16)
        Me.bezUntil.TabIndex = 67
        Me.bezUntil.Text = "hasta"
        Me.bezUntil.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bezFrom
        '
        Me.bezFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezFrom.ForeColor = System.Drawing.Color.White
        Me.bezFrom.Location = New System.Drawing.Point(150, 32)
        Me.bezFrom.Name = "bezFrom"
        Me.bezFrom.Size = New System.Drawing.Size(81, 16)
        Me.bezFrom.TabIndex = 66
        Me.bezFrom.Text = "desde"
        Me.bezFrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbWeekDay
        '
        Me.cmbWeekDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWeekDay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWeekDay.FormattingEnabled = True
        Me.cmbWeekDay.Location = New System.Drawing.Point(6, 52)
        Me.cmbWeekDay.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbWeekDay.MaxLength = 20
        Me.cmbWeekDay.Name = "cmbWeekDay"
        Me.cmbWeekDay.Size = New System.Drawing.Size(141, 24)
        Me.cmbWeekDay.TabIndex = 64
        '
        'bezDay
        '
        Me.bezDay.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezDay.ForeColor = System.Drawing.Color.White
        Me.bezDay.Location = New System.Drawing.Point(3, 32)
        Me.bezDay.Name = "bezDay"
        Me.bezDay.Size = New System.Drawing.Size(141, 16)
        Me.bezDay.TabIndex = 65
        Me.bezDay.Text = "Día"
        Me.bezDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpEndTime
        '
        Me.dtpEndTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTime.Location = New System.Drawing.Point(237, 53)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.ShowUpDown = True
        Me.dtpEndTime.Size = New System.Drawing.Size(78, 22)
        Me.dtpEndTime.TabIndex = 39
        Me.dtpEndTime.Value = New Date(2013, 3, 1, 0, 0, 0, 0)
        '
        'dtpStartTime
        '
        Me.dtpStartTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpStartTime.Location = New System.Drawing.Point(153, 53)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(78, 22)
        Me.dtpStartTime.TabIndex = 38
        Me.dtpStartTime.Value = New Date(2013, 3, 1, 0, 0, 0, 0)
        '
        'grdAnswerMachine
        '
        Me.grdAnswerMachine.AllowUserToDeleteRows = False
        Me.grdAnswerMachine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdAnswerMachine.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAnswerMachine.Location = New System.Drawing.Point(32, 45)
        Me.grdAnswerMachine.MultiSelect = False
        Me.grdAnswerMachine.Name = "grdAnswerMachine"
        Me.grdAnswerMachine.Size = New System.Drawing.Size(350, 377)
        Me.grdAnswerMachine.TabIndex = 60
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmAnswerMachine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 592)
        Me.Controls.Add(Me.rhmAnswerMachine)
        Me.Name = "frmAnswerMachine"
        Me.Text = "AnswerMachine"
        Me.rhmAnswerMachine.ResumeLayout(False)
        Me.rhmActivateAnswerMachine.ResumeLayout(False)
        Me.rhmActivateAnswerMachine.PerformLayout()
        Me.rhmSetHour.ResumeLayout(False)
        CType(Me.grdAnswerMachine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rhmAnswerMachine As System.Windows.Forms.GroupBox
    Friend WithEvents rhmActivateAnswerMachine As System.Windows.Forms.GroupBox
    Friend WithEvents bezNewRecord As System.Windows.Forms.Label
    Friend WithEvents cmdNewRecord As System.Windows.Forms.Button
    Friend WithEvents chkLeaveMessage As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSaveActivate As System.Windows.Forms.Button
    Friend WithEvents txtAnswerMachineWave As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnswerMachineWave As System.Windows.Forms.Button
    Friend WithEvents chkAnswerMachine As System.Windows.Forms.CheckBox
    Friend WithEvents bezWaveFile As System.Windows.Forms.Label
    Friend WithEvents rhmSetHour As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSaveNewTime As System.Windows.Forms.Button
    Friend WithEvents bezUntil As System.Windows.Forms.Label
    Friend WithEvents bezFrom As System.Windows.Forms.Label
    Friend WithEvents cmbWeekDay As System.Windows.Forms.ComboBox
    Friend WithEvents bezDay As System.Windows.Forms.Label
    Friend WithEvents dtpEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents grdAnswerMachine As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdDeleteTime As System.Windows.Forms.Button
    Friend WithEvents txtAnswermachineTimeout As System.Windows.Forms.TextBox
    Friend WithEvents bezRedirectExtTimout As System.Windows.Forms.Label
End Class
