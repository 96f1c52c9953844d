<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAgenda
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
        Me.ButtonAnterior = New System.Windows.Forms.Button()
        Me.ButtonHoy = New System.Windows.Forms.Button()
        Me.ButtonSiguiente = New System.Windows.Forms.Button()
        Me.ButtonCalendario = New System.Windows.Forms.Button()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.LabelEstadoDia = New System.Windows.Forms.Label()
        Me.ButtonBloquear = New System.Windows.Forms.Button()
        Me.LabelNotas = New System.Windows.Forms.Label()
        Me.TextBoxNotas = New System.Windows.Forms.TextBox()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.Panel1Down = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1Down.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonAnterior)
        Me.PanelUp.Controls.Add(Me.ButtonHoy)
        Me.PanelUp.Controls.Add(Me.ButtonSiguiente)
        Me.PanelUp.Controls.Add(Me.ButtonCalendario)
        Me.PanelUp.Controls.Add(Me.LabelFecha)
        Me.PanelUp.Controls.Add(Me.LabelEstadoDia)
        Me.PanelUp.Controls.Add(Me.ButtonBloquear)
        Me.PanelUp.Controls.Add(Me.LabelNotas)
        Me.PanelUp.Controls.Add(Me.TextBoxNotas)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(940, 64)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonAnterior
        '
        Me.ButtonAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAnterior.Image = My.Resources.Resources.flecha_izquierda
        Me.ButtonAnterior.Location = New System.Drawing.Point(6, 8)
        Me.ButtonAnterior.Name = "ButtonAnterior"
        Me.ButtonAnterior.Size = New System.Drawing.Size(64, 50)
        Me.ButtonAnterior.TabIndex = 1
        Me.ButtonAnterior.Text = "Anterior"
        Me.ButtonAnterior.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonAnterior.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonAnterior.UseVisualStyleBackColor = True
        '
        'ButtonHoy
        '
        Me.ButtonHoy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHoy.Image = My.Resources.Resources.flecha_hoy
        Me.ButtonHoy.Location = New System.Drawing.Point(72, 8)
        Me.ButtonHoy.Name = "ButtonHoy"
        Me.ButtonHoy.Size = New System.Drawing.Size(64, 50)
        Me.ButtonHoy.TabIndex = 2
        Me.ButtonHoy.Text = "Hoy"
        Me.ButtonHoy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHoy.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonHoy.UseVisualStyleBackColor = True
        '
        'ButtonSiguiente
        '
        Me.ButtonSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSiguiente.Image = My.Resources.Resources.flecha_derecha
        Me.ButtonSiguiente.Location = New System.Drawing.Point(138, 8)
        Me.ButtonSiguiente.Name = "ButtonSiguiente"
        Me.ButtonSiguiente.Size = New System.Drawing.Size(64, 50)
        Me.ButtonSiguiente.TabIndex = 3
        Me.ButtonSiguiente.Text = "Siguiente"
        Me.ButtonSiguiente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonSiguiente.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonSiguiente.UseVisualStyleBackColor = True
        '
        'ButtonCalendario
        '
        Me.ButtonCalendario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCalendario.Image = My.Resources.Resources.calendar
        Me.ButtonCalendario.Location = New System.Drawing.Point(210, 8)
        Me.ButtonCalendario.Name = "ButtonCalendario"
        Me.ButtonCalendario.Size = New System.Drawing.Size(64, 50)
        Me.ButtonCalendario.TabIndex = 4
        Me.ButtonCalendario.Text = "Calendario"
        Me.ButtonCalendario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCalendario.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCalendario.UseVisualStyleBackColor = True
        '
        'LabelFecha
        '
        Me.LabelFecha.AutoSize = True
        Me.LabelFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFecha.Location = New System.Drawing.Point(284, 8)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(60, 24)
        Me.LabelFecha.TabIndex = 5
        Me.LabelFecha.Text = "FECHA"
        '
        'LabelEstadoDia
        '
        Me.LabelEstadoDia.AutoSize = True
        Me.LabelEstadoDia.BackColor = System.Drawing.Color.Black
        Me.LabelEstadoDia.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEstadoDia.ForeColor = System.Drawing.Color.Red
        Me.LabelEstadoDia.Location = New System.Drawing.Point(286, 38)
        Me.LabelEstadoDia.Name = "LabelEstadoDia"
        Me.LabelEstadoDia.Size = New System.Drawing.Size(0, 17)
        Me.LabelEstadoDia.TabIndex = 6
        '
        'ButtonBloquear
        '
        Me.ButtonBloquear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBloquear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonBloquear.Image = My.Resources.Resources.candado_abierto
        Me.ButtonBloquear.Location = New System.Drawing.Point(596, 8)
        Me.ButtonBloquear.Name = "ButtonBloquear"
        Me.ButtonBloquear.Size = New System.Drawing.Size(72, 50)
        Me.ButtonBloquear.TabIndex = 7
        Me.ButtonBloquear.Text = "Bloquear"
        Me.ButtonBloquear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonBloquear.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonBloquear.UseVisualStyleBackColor = True
        '
        'LabelNotas
        '
        Me.LabelNotas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNotas.AutoSize = True
        Me.LabelNotas.Location = New System.Drawing.Point(674, 4)
        Me.LabelNotas.Name = "LabelNotas"
        Me.LabelNotas.Size = New System.Drawing.Size(73, 13)
        Me.LabelNotas.TabIndex = 8
        Me.LabelNotas.Text = "Notas del día"
        '
        'TextBoxNotas
        '
        Me.TextBoxNotas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxNotas.Location = New System.Drawing.Point(674, 20)
        Me.TextBoxNotas.Multiline = True
        Me.TextBoxNotas.Name = "TextBoxNotas"
        Me.TextBoxNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxNotas.Size = New System.Drawing.Size(260, 40)
        Me.TextBoxNotas.TabIndex = 9
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.AllowUserToResizeRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 64)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.RowHeadersVisible = False
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(940, 516)
        Me.Dgv.TabIndex = 10
        '
        'Panel1Down
        '
        Me.Panel1Down.Controls.Add(Me.LabelMensajin)
        Me.Panel1Down.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1Down.Location = New System.Drawing.Point(0, 580)
        Me.Panel1Down.Name = "Panel1Down"
        Me.Panel1Down.Size = New System.Drawing.Size(940, 20)
        Me.Panel1Down.TabIndex = 11
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelMensajin.ForeColor = System.Drawing.Color.Red
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 0)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(940, 20)
        Me.LabelMensajin.TabIndex = 0
        Me.LabelMensajin.Text = "MENSAJIN"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormAgenda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 600)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.Panel1Down)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormAgenda"
        Me.Text = "Agenda"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1Down.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents ButtonAnterior As System.Windows.Forms.Button
    Friend WithEvents ButtonHoy As System.Windows.Forms.Button
    Friend WithEvents ButtonSiguiente As System.Windows.Forms.Button
    Friend WithEvents ButtonCalendario As System.Windows.Forms.Button
    Friend WithEvents LabelFecha As System.Windows.Forms.Label
    Friend WithEvents LabelEstadoDia As System.Windows.Forms.Label
    Friend WithEvents ButtonBloquear As System.Windows.Forms.Button
    Friend WithEvents LabelNotas As System.Windows.Forms.Label
    Friend WithEvents TextBoxNotas As System.Windows.Forms.TextBox
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1Down As System.Windows.Forms.Panel
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer

End Class
