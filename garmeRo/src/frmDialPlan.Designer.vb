<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialPlan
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialPlan))
        Me.grpDialPlan = New System.Windows.Forms.GroupBox()
        Me.grpDialPlanList = New System.Windows.Forms.GroupBox()
        Me.ListDialPlan = New System.Windows.Forms.ListView()
        Me.ComboLine = New System.Windows.Forms.ComboBox()
        Me.txtCallPrefix = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUserPrefix = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpDialPlan.SuspendLayout()
        Me.grpDialPlanList.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDialPlan
        '
        Me.grpDialPlan.Controls.Add(Me.grpDialPlanList)
        Me.grpDialPlan.Controls.Add(Me.ComboLine)
        Me.grpDialPlan.Controls.Add(Me.txtCallPrefix)
        Me.grpDialPlan.Controls.Add(Me.Label4)
        Me.grpDialPlan.Controls.Add(Me.Label3)
        Me.grpDialPlan.Controls.Add(Me.Label2)
        Me.grpDialPlan.Controls.Add(Me.txtUserPrefix)
        Me.grpDialPlan.Controls.Add(Me.Label1)
        Me.grpDialPlan.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDialPlan.ForeColor = System.Drawing.Color.White
        Me.grpDialPlan.Location = New System.Drawing.Point(12, 50)
        Me.grpDialPlan.Margin = New System.Windows.Forms.Padding(4)
        Me.grpDialPlan.Name = "grpDialPlan"
        Me.grpDialPlan.Padding = New System.Windows.Forms.Padding(4)
        Me.grpDialPlan.Size = New System.Drawing.Size(842, 450)
        Me.grpDialPlan.TabIndex = 33
        Me.grpDialPlan.TabStop = False
        Me.grpDialPlan.Text = "Configuración Dialplan"
        '
        'grpDialPlanList
        '
        Me.grpDialPlanList.Controls.Add(Me.ListDialPlan)
        Me.grpDialPlanList.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDialPlanList.ForeColor = System.Drawing.Color.White
        Me.grpDialPlanList.Location = New System.Drawing.Point(198, 143)
        Me.grpDialPlanList.Margin = New System.Windows.Forms.Padding(4)
        Me.grpDialPlanList.Name = "grpDialPlanList"
        Me.grpDialPlanList.Padding = New System.Windows.Forms.Padding(4)
        Me.grpDialPlanList.Size = New System.Drawing.Size(459, 299)
        Me.grpDialPlanList.TabIndex = 33
        Me.grpDialPlanList.TabStop = False
        Me.grpDialPlanList.Text = "Lista de dialplan(s)"
        '
        'ListDialPlan
        '
        Me.ListDialPlan.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListDialPlan.FullRowSelect = True
        Me.ListDialPlan.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListDialPlan.HideSelection = False
        Me.ListDialPlan.Location = New System.Drawing.Point(19, 32)
        Me.ListDialPlan.Margin = New System.Windows.Forms.Padding(4)
        Me.ListDialPlan.MultiSelect = False
        Me.ListDialPlan.Name = "ListDialPlan"
        Me.ListDialPlan.Size = New System.Drawing.Size(420, 259)
        Me.ListDialPlan.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListDialPlan.TabIndex = 21
        Me.ListDialPlan.UseCompatibleStateImageBehavior = False
        Me.ListDialPlan.View = System.Windows.Forms.View.Details
        '
        'ComboLine
        '
        Me.ComboLine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLine.FormattingEnabled = True
        Me.ComboLine.Location = New System.Drawing.Point(290, 91)
        Me.ComboLine.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ComboLine.MaxLength = 20
        Me.ComboLine.Name = "ComboLine"
        Me.ComboLine.Size = New System.Drawing.Size(192, 24)
        Me.ComboLine.TabIndex = 13
        '
        'txtCallPrefix
        '
        Me.txtCallPrefix.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCallPrefix.Location = New System.Drawing.Point(188, 58)
        Me.txtCallPrefix.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCallPrefix.Name = "txtCallPrefix"
        Me.txtCallPrefix.Size = New System.Drawing.Size(109, 23)
        Me.txtCallPrefix.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(8, 97)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(249, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "y marcar llamadas utilizando la línea"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(305, 63)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(204, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "al número de teléfono"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(10, 61)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "agregue el prefijo"
        '
        'txtUserPrefix
        '
        Me.txtUserPrefix.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserPrefix.Location = New System.Drawing.Point(408, 27)
        Me.txtUserPrefix.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUserPrefix.Name = "txtUserPrefix"
        Me.txtUserPrefix.Size = New System.Drawing.Size(132, 23)
        Me.txtUserPrefix.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(10, 30)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(356, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Si el usuario marca el número de teléfono con prefijo"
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
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmDialPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 522)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.grpDialPlan)
        Me.Name = "frmDialPlan"
        Me.Text = "DialPlan"
        Me.grpDialPlan.ResumeLayout(False)
        Me.grpDialPlan.PerformLayout()
        Me.grpDialPlanList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDialPlan As System.Windows.Forms.GroupBox
    Friend WithEvents ComboLine As System.Windows.Forms.ComboBox
    Friend WithEvents txtCallPrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUserPrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents grpDialPlanList As System.Windows.Forms.GroupBox
    Friend WithEvents ListDialPlan As System.Windows.Forms.ListView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
