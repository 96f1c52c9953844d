<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBonos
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
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonCapturar = New System.Windows.Forms.Button()
        Me.ButtonResetearTitular = New System.Windows.Forms.Button()
        Me.ButtonSeleccionarTitular = New System.Windows.Forms.Button()
        Me.LabelCliente = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonCapturar)
        Me.PanelUp.Controls.Add(Me.ButtonResetearTitular)
        Me.PanelUp.Controls.Add(Me.ButtonSeleccionarTitular)
        Me.PanelUp.Controls.Add(Me.LabelCliente)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(1044, 58)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonCapturar
        '
        Me.ButtonCapturar.Location = New System.Drawing.Point(365, 22)
        Me.ButtonCapturar.Name = "ButtonCapturar"
        Me.ButtonCapturar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCapturar.TabIndex = 16
        Me.ButtonCapturar.Text = "Capturar"
        Me.ButtonCapturar.UseVisualStyleBackColor = True
        '
        'ButtonResetearTitular
        '
        Me.ButtonResetearTitular.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonResetearTitular.Image = My.Resources.Resources.x_cancel
        Me.ButtonResetearTitular.Location = New System.Drawing.Point(301, 22)
        Me.ButtonResetearTitular.Name = "ButtonResetearTitular"
        Me.ButtonResetearTitular.Size = New System.Drawing.Size(26, 23)
        Me.ButtonResetearTitular.TabIndex = 15
        Me.ButtonResetearTitular.UseVisualStyleBackColor = True
        '
        'ButtonSeleccionarTitular
        '
        Me.ButtonSeleccionarTitular.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSeleccionarTitular.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarTitular.Location = New System.Drawing.Point(333, 22)
        Me.ButtonSeleccionarTitular.Name = "ButtonSeleccionarTitular"
        Me.ButtonSeleccionarTitular.Size = New System.Drawing.Size(26, 23)
        Me.ButtonSeleccionarTitular.TabIndex = 14
        Me.ButtonSeleccionarTitular.UseVisualStyleBackColor = True
        '
        'LabelCliente
        '
        Me.LabelCliente.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelCliente.Location = New System.Drawing.Point(12, 22)
        Me.LabelCliente.Name = "LabelCliente"
        Me.LabelCliente.Size = New System.Drawing.Size(286, 23)
        Me.LabelCliente.TabIndex = 13
        Me.LabelCliente.Tag = "0"
        Me.LabelCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(9, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Titular"
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 532)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(1044, 29)
        Me.PanelDown.TabIndex = 1
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 3)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(1044, 26)
        Me.LabelMensajin.TabIndex = 24
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = false
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = false
        Me.Dgv.AllowUserToDeleteRows = false
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 58)
        Me.Dgv.MultiSelect = false
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = true
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(1044, 474)
        Me.Dgv.TabIndex = 2
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormBonos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1044, 561)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormBonos"
        Me.Text = "Bonos"
        Me.PanelUp.ResumeLayout(false)
        Me.PanelUp.PerformLayout
        Me.PanelDown.ResumeLayout(false)
        CType(Me.Dgv,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents ButtonResetearTitular As System.Windows.Forms.Button
    Friend WithEvents ButtonSeleccionarTitular As System.Windows.Forms.Button
    Friend WithEvents LabelCliente As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonCapturar As System.Windows.Forms.Button
End Class
