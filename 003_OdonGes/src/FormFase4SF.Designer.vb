<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFase4SF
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
        Me.Panel1Down = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.ButtonSeleccionarPaciente = New System.Windows.Forms.Button()
        Me.ButtonOdontograma = New System.Windows.Forms.Button()
        Me.PanelUp.SuspendLayout()
        Me.Panel1Down.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonOdontograma)
        Me.PanelUp.Controls.Add(Me.ButtonSeleccionarPaciente)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(860, 52)
        Me.PanelUp.TabIndex = 3
        '
        'Panel1Down
        '
        Me.Panel1Down.Controls.Add(Me.Panel1)
        Me.Panel1Down.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1Down.Location = New System.Drawing.Point(0, 568)
        Me.Panel1Down.Name = "Panel1Down"
        Me.Panel1Down.Size = New System.Drawing.Size(860, 24)
        Me.Panel1Down.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabelMensajin)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(860, 23)
        Me.Panel1.TabIndex = 2
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.ForeColor = System.Drawing.Color.Red
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 3)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(860, 20)
        Me.LabelMensajin.TabIndex = 1011
        Me.LabelMensajin.Text = "MENSAJIN"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Paciente"
        '
        'LabelPaciente
        '
        Me.LabelPaciente.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPaciente.Location = New System.Drawing.Point(67, 16)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(356, 20)
        Me.LabelPaciente.TabIndex = 2
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.AllowUserToResizeRows = False
        Me.Dgv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Location = New System.Drawing.Point(8, 58)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(845, 504)
        Me.Dgv.TabIndex = 6
        '
        'ButtonSeleccionarPaciente
        '
        Me.ButtonSeleccionarPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSeleccionarPaciente.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarPaciente.Location = New System.Drawing.Point(429, 14)
        Me.ButtonSeleccionarPaciente.Name = "ButtonSeleccionarPaciente"
        Me.ButtonSeleccionarPaciente.Size = New System.Drawing.Size(26, 25)
        Me.ButtonSeleccionarPaciente.TabIndex = 110
        Me.ButtonSeleccionarPaciente.UseVisualStyleBackColor = False
        '
        'ButtonOdontograma
        '
        Me.ButtonOdontograma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOdontograma.Image = My.Resources.Resources.muela
        Me.ButtonOdontograma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOdontograma.Location = New System.Drawing.Point(461, 5)
        Me.ButtonOdontograma.Name = "ButtonOdontograma"
        Me.ButtonOdontograma.Size = New System.Drawing.Size(115, 42)
        Me.ButtonOdontograma.TabIndex = 123
        Me.ButtonOdontograma.Text = "Odontograma"
        Me.ButtonOdontograma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonOdontograma.UseVisualStyleBackColor = True
        '
        'FormFase4SF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 592)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelUp)
        Me.Controls.Add(Me.Panel1Down)
        Me.Name = "FormFase4SF"
        Me.Text = "Tratamientos Fase 4 sin factura"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.Panel1Down.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents Panel1Down As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelPaciente As System.Windows.Forms.Label
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonSeleccionarPaciente As System.Windows.Forms.Button
    Friend WithEvents ButtonOdontograma As System.Windows.Forms.Button
End Class
