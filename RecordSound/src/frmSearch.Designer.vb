<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.cmdRecord = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.cmdPlay = New System.Windows.Forms.Button()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.bezStatus = New System.Windows.Forms.Label()
        Me.WaveExCtrl1 = New AxWAVEEXCONTROLLib.AxWaveExCtrl()
        Me.CBOutputs = New System.Windows.Forms.ComboBox()
        Me.CBInputs = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRecFile = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtLog = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bezWaveFormat = New System.Windows.Forms.Label()
        Me.VolumeView = New AxSPECTRUMVIEWLib.AxSpectrumView()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdStartRecord = New System.Windows.Forms.Button()
        Me.SpectrumLines = New AxSPECTRUMVIEWLib.AxSpectrumView()
        Me.SpectrumArea = New AxSPECTRUMVIEWLib.AxSpectrumView()
        Me.WaveLines = New AxSPECTRUMVIEWLib.AxSpectrumView()
        Me.bezWaveFormatRecord = New System.Windows.Forms.Label()
        Me.cmbWaveFormatPlay = New System.Windows.Forms.ComboBox()
        CType(Me.WaveExCtrl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VolumeView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpectrumLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpectrumArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WaveLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdRecord
        '
        Me.cmdRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdRecord.ForeColor = System.Drawing.Color.White
        Me.cmdRecord.Location = New System.Drawing.Point(126, 260)
        Me.cmdRecord.Name = "cmdRecord"
        Me.cmdRecord.Size = New System.Drawing.Size(85, 23)
        Me.cmdRecord.TabIndex = 0
        Me.cmdRecord.Text = "Record"
        Me.cmdRecord.UseVisualStyleBackColor = False
        '
        'cmdStop
        '
        Me.cmdStop.Location = New System.Drawing.Point(403, 260)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(85, 23)
        Me.cmdStop.TabIndex = 1
        Me.cmdStop.Text = "Stop"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'cmdPlay
        '
        Me.cmdPlay.BackColor = System.Drawing.Color.Green
        Me.cmdPlay.ForeColor = System.Drawing.Color.White
        Me.cmdPlay.Location = New System.Drawing.Point(254, 260)
        Me.cmdPlay.Name = "cmdPlay"
        Me.cmdPlay.Size = New System.Drawing.Size(85, 23)
        Me.cmdPlay.TabIndex = 5
        Me.cmdPlay.Text = "Play"
        Me.cmdPlay.UseVisualStyleBackColor = False
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(254, 230)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(85, 23)
        Me.cmdSearch.TabIndex = 7
        Me.cmdSearch.Text = "Search"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'bezStatus
        '
        Me.bezStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezStatus.ForeColor = System.Drawing.Color.Blue
        Me.bezStatus.Location = New System.Drawing.Point(33, 293)
        Me.bezStatus.Name = "bezStatus"
        Me.bezStatus.Size = New System.Drawing.Size(455, 13)
        Me.bezStatus.TabIndex = 8
        Me.bezStatus.Text = "xx"
        Me.bezStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WaveExCtrl1
        '
        Me.WaveExCtrl1.Enabled = True
        Me.WaveExCtrl1.Location = New System.Drawing.Point(221, 12)
        Me.WaveExCtrl1.Name = "WaveExCtrl1"
        Me.WaveExCtrl1.OcxState = CType(resources.GetObject("WaveExCtrl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WaveExCtrl1.Size = New System.Drawing.Size(32, 32)
        Me.WaveExCtrl1.TabIndex = 9
        Me.WaveExCtrl1.Visible = False
        '
        'CBOutputs
        '
        Me.CBOutputs.BackColor = System.Drawing.SystemColors.Window
        Me.CBOutputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBOutputs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBOutputs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBOutputs.Location = New System.Drawing.Point(126, 99)
        Me.CBOutputs.Name = "CBOutputs"
        Me.CBOutputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBOutputs.Size = New System.Drawing.Size(254, 22)
        Me.CBOutputs.TabIndex = 21
        '
        'CBInputs
        '
        Me.CBInputs.BackColor = System.Drawing.SystemColors.Window
        Me.CBInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBInputs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBInputs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CBInputs.Location = New System.Drawing.Point(126, 71)
        Me.CBInputs.Name = "CBInputs"
        Me.CBInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CBInputs.Size = New System.Drawing.Size(254, 22)
        Me.CBInputs.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(30, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(89, 17)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Output Device:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(30, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(89, 17)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Inupt Device:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRecFile
        '
        Me.txtRecFile.AcceptsReturn = True
        Me.txtRecFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRecFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRecFile.Location = New System.Drawing.Point(126, 204)
        Me.txtRecFile.MaxLength = 0
        Me.txtRecFile.Name = "txtRecFile"
        Me.txtRecFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRecFile.Size = New System.Drawing.Size(362, 20)
        Me.txtRecFile.TabIndex = 23
        Me.txtRecFile.Text = "x"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(30, 206)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Save to File :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtLog
        '
        Me.TxtLog.AcceptsReturn = True
        Me.TxtLog.BackColor = System.Drawing.SystemColors.Window
        Me.TxtLog.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLog.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLog.Location = New System.Drawing.Point(33, 380)
        Me.TxtLog.MaxLength = 0
        Me.TxtLog.Multiline = True
        Me.TxtLog.Name = "TxtLog"
        Me.TxtLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtLog.Size = New System.Drawing.Size(455, 73)
        Me.TxtLog.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(30, 169)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(89, 17)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Wave Format:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bezWaveFormat
        '
        Me.bezWaveFormat.BackColor = System.Drawing.SystemColors.Control
        Me.bezWaveFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.bezWaveFormat.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezWaveFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bezWaveFormat.Location = New System.Drawing.Point(123, 169)
        Me.bezWaveFormat.Name = "bezWaveFormat"
        Me.bezWaveFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bezWaveFormat.Size = New System.Drawing.Size(257, 17)
        Me.bezWaveFormat.TabIndex = 28
        Me.bezWaveFormat.Text = "xx"
        Me.bezWaveFormat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VolumeView
        '
        Me.VolumeView.Enabled = True
        Me.VolumeView.Location = New System.Drawing.Point(33, 312)
        Me.VolumeView.Name = "VolumeView"
        Me.VolumeView.OcxState = CType(resources.GetObject("VolumeView.OcxState"), System.Windows.Forms.AxHost.State)
        Me.VolumeView.Size = New System.Drawing.Size(455, 62)
        Me.VolumeView.TabIndex = 29
        '
        'cmdExit
        '
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(12, 8)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(55, 46)
        Me.cmdExit.TabIndex = 232
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(126, 231)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(85, 23)
        Me.cmdBrowse.TabIndex = 233
        Me.cmdBrowse.Text = "Folder to save"
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(403, 233)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(85, 23)
        Me.cmdClear.TabIndex = 234
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdStartRecord
        '
        Me.cmdStartRecord.Location = New System.Drawing.Point(12, 206)
        Me.cmdStartRecord.Name = "cmdStartRecord"
        Me.cmdStartRecord.Size = New System.Drawing.Size(85, 77)
        Me.cmdStartRecord.TabIndex = 235
        Me.cmdStartRecord.Text = "Start"
        Me.cmdStartRecord.UseVisualStyleBackColor = True
        '
        'SpectrumLines
        '
        Me.SpectrumLines.Enabled = True
        Me.SpectrumLines.Location = New System.Drawing.Point(507, 8)
        Me.SpectrumLines.Name = "SpectrumLines"
        Me.SpectrumLines.OcxState = CType(resources.GetObject("SpectrumLines.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SpectrumLines.Size = New System.Drawing.Size(455, 192)
        Me.SpectrumLines.TabIndex = 236
        '
        'SpectrumArea
        '
        Me.SpectrumArea.Enabled = True
        Me.SpectrumArea.Location = New System.Drawing.Point(507, 210)
        Me.SpectrumArea.Name = "SpectrumArea"
        Me.SpectrumArea.OcxState = CType(resources.GetObject("SpectrumArea.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SpectrumArea.Size = New System.Drawing.Size(455, 130)
        Me.SpectrumArea.TabIndex = 237
        '
        'WaveLines
        '
        Me.WaveLines.Enabled = True
        Me.WaveLines.Location = New System.Drawing.Point(507, 346)
        Me.WaveLines.Name = "WaveLines"
        Me.WaveLines.OcxState = CType(resources.GetObject("WaveLines.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WaveLines.Size = New System.Drawing.Size(455, 115)
        Me.WaveLines.TabIndex = 238
        '
        'bezWaveFormatRecord
        '
        Me.bezWaveFormatRecord.BackColor = System.Drawing.SystemColors.Control
        Me.bezWaveFormatRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.bezWaveFormatRecord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezWaveFormatRecord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bezWaveFormatRecord.Location = New System.Drawing.Point(30, 129)
        Me.bezWaveFormatRecord.Name = "bezWaveFormatRecord"
        Me.bezWaveFormatRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bezWaveFormatRecord.Size = New System.Drawing.Size(89, 17)
        Me.bezWaveFormatRecord.TabIndex = 239
        Me.bezWaveFormatRecord.Text = "Play Wave Format:"
        Me.bezWaveFormatRecord.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbWaveFormatPlay
        '
        Me.cmbWaveFormatPlay.BackColor = System.Drawing.SystemColors.Window
        Me.cmbWaveFormatPlay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbWaveFormatPlay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWaveFormatPlay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbWaveFormatPlay.Location = New System.Drawing.Point(126, 127)
        Me.cmbWaveFormatPlay.Name = "cmbWaveFormatPlay"
        Me.cmbWaveFormatPlay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbWaveFormatPlay.Size = New System.Drawing.Size(254, 22)
        Me.cmbWaveFormatPlay.TabIndex = 240
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(505, 467)
        Me.Controls.Add(Me.cmbWaveFormatPlay)
        Me.Controls.Add(Me.bezWaveFormatRecord)
        Me.Controls.Add(Me.WaveLines)
        Me.Controls.Add(Me.SpectrumArea)
        Me.Controls.Add(Me.SpectrumLines)
        Me.Controls.Add(Me.cmdStartRecord)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.VolumeView)
        Me.Controls.Add(Me.bezWaveFormat)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtLog)
        Me.Controls.Add(Me.txtRecFile)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CBOutputs)
        Me.Controls.Add(Me.CBInputs)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.WaveExCtrl1)
        Me.Controls.Add(Me.bezStatus)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.cmdPlay)
        Me.Controls.Add(Me.cmdStop)
        Me.Controls.Add(Me.cmdRecord)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "garmeRo Wave Rocorder"
        CType(Me.WaveExCtrl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VolumeView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpectrumLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpectrumArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WaveLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdRecord As System.Windows.Forms.Button
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdPlay As System.Windows.Forms.Button
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bezStatus As System.Windows.Forms.Label
    Friend WithEvents WaveExCtrl1 As AxWAVEEXCONTROLLib.AxWaveExCtrl
    Public WithEvents CBOutputs As System.Windows.Forms.ComboBox
    Public WithEvents CBInputs As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtRecFile As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TxtLog As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents bezWaveFormat As System.Windows.Forms.Label
    Friend WithEvents VolumeView As AxSPECTRUMVIEWLib.AxSpectrumView
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdStartRecord As System.Windows.Forms.Button
    Friend WithEvents SpectrumLines As AxSPECTRUMVIEWLib.AxSpectrumView
    Friend WithEvents SpectrumArea As AxSPECTRUMVIEWLib.AxSpectrumView
    Friend WithEvents WaveLines As AxSPECTRUMVIEWLib.AxSpectrumView
    Public WithEvents bezWaveFormatRecord As System.Windows.Forms.Label
    Public WithEvents cmbWaveFormatPlay As System.Windows.Forms.ComboBox
End Class
