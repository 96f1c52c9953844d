<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPacientes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPacientes))
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.RadioButtonContenga = New System.Windows.Forms.RadioButton()
        Me.RadioButtonEmpieza = New System.Windows.Forms.RadioButton()
        Me.ComboBoxFiltro = New System.Windows.Forms.ComboBox()
        Me.ButtonBuscar = New System.Windows.Forms.Button()
        Me.TextBoxNombre = New System.Windows.Forms.TextBox()
        Me.TextBoxApellidos = New System.Windows.Forms.TextBox()
        Me.LabelNombre = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.ButtonOdontograma = New System.Windows.Forms.Button()
        Me.ButtonCaptura = New System.Windows.Forms.Button()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.ButtonDetalle = New System.Windows.Forms.Button()
        Me.LabelNumRegistros = New System.Windows.Forms.Label()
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
        Me.PanelUp.Controls.Add(Me.RadioButtonContenga)
        Me.PanelUp.Controls.Add(Me.RadioButtonEmpieza)
        Me.PanelUp.Controls.Add(Me.ComboBoxFiltro)
        Me.PanelUp.Controls.Add(Me.ButtonBuscar)
        Me.PanelUp.Controls.Add(Me.TextBoxNombre)
        Me.PanelUp.Controls.Add(Me.TextBoxApellidos)
        Me.PanelUp.Controls.Add(Me.LabelNombre)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(878, 75)
        Me.PanelUp.TabIndex = 0
        '
        'RadioButtonContenga
        '
        Me.RadioButtonContenga.AutoSize = True
        Me.RadioButtonContenga.Location = New System.Drawing.Point(109, 46)
        Me.RadioButtonContenga.Name = "RadioButtonContenga"
        Me.RadioButtonContenga.Size = New System.Drawing.Size(93, 17)
        Me.RadioButtonContenga.TabIndex = 8
        Me.RadioButtonContenga.Text = "Que contenga"
        Me.RadioButtonContenga.UseVisualStyleBackColor = True
        '
        'RadioButtonEmpieza
        '
        Me.RadioButtonEmpieza.AutoSize = True
        Me.RadioButtonEmpieza.Checked = True
        Me.RadioButtonEmpieza.Location = New System.Drawing.Point(15, 46)
        Me.RadioButtonEmpieza.Name = "RadioButtonEmpieza"
        Me.RadioButtonEmpieza.Size = New System.Drawing.Size(88, 17)
        Me.RadioButtonEmpieza.TabIndex = 7
        Me.RadioButtonEmpieza.TabStop = True
        Me.RadioButtonEmpieza.Text = "Que empiece"
        Me.RadioButtonEmpieza.UseVisualStyleBackColor = True
        '
        'ComboBoxFiltro
        '
        Me.ComboBoxFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFiltro.FormattingEnabled = True
        Me.ComboBoxFiltro.Location = New System.Drawing.Point(15, 19)
        Me.ComboBoxFiltro.Name = "ComboBoxFiltro"
        Me.ComboBoxFiltro.Size = New System.Drawing.Size(128, 21)
        Me.ComboBoxFiltro.TabIndex = 6
        '
        'ButtonBuscar
        '
        Me.ButtonBuscar.Location = New System.Drawing.Point(339, 43)
        Me.ButtonBuscar.Name = "ButtonBuscar"
        Me.ButtonBuscar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBuscar.TabIndex = 4
        Me.ButtonBuscar.Text = "Buscar"
        Me.ButtonBuscar.UseVisualStyleBackColor = True
        '
        'TextBoxNombre
        '
        Me.TextBoxNombre.Location = New System.Drawing.Point(544, 19)
        Me.TextBoxNombre.MaxLength = 20
        Me.TextBoxNombre.Name = "TextBoxNombre"
        Me.TextBoxNombre.Size = New System.Drawing.Size(162, 20)
        Me.TextBoxNombre.TabIndex = 3
        '
        'TextBoxApellidos
        '
        Me.TextBoxApellidos.Location = New System.Drawing.Point(149, 19)
        Me.TextBoxApellidos.MaxLength = 50
        Me.TextBoxApellidos.Name = "TextBoxApellidos"
        Me.TextBoxApellidos.Size = New System.Drawing.Size(339, 20)
        Me.TextBoxApellidos.TabIndex = 2
        '
        'LabelNombre
        '
        Me.LabelNombre.AutoSize = True
        Me.LabelNombre.Location = New System.Drawing.Point(494, 22)
        Me.LabelNombre.Name = "LabelNombre"
        Me.LabelNombre.Size = New System.Drawing.Size(44, 13)
        Me.LabelNombre.TabIndex = 1
        Me.LabelNombre.Text = "Nombre"
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.ButtonOdontograma)
        Me.PanelDown.Controls.Add(Me.ButtonCaptura)
        Me.PanelDown.Controls.Add(Me.ButtonNuevo)
        Me.PanelDown.Controls.Add(Me.ButtonDetalle)
        Me.PanelDown.Controls.Add(Me.LabelNumRegistros)
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 390)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(878, 60)
        Me.PanelDown.TabIndex = 1
        '
        'ButtonOdontograma
        '
        Me.ButtonOdontograma.Location = New System.Drawing.Point(259, 6)
        Me.ButtonOdontograma.Name = "ButtonOdontograma"
        Me.ButtonOdontograma.Size = New System.Drawing.Size(122, 23)
        Me.ButtonOdontograma.TabIndex = 5
        Me.ButtonOdontograma.Text = "Ver odontograma"
        Me.ButtonOdontograma.UseVisualStyleBackColor = True
        '
        'ButtonCaptura
        '
        Me.ButtonCaptura.Location = New System.Drawing.Point(387, 5)
        Me.ButtonCaptura.Name = "ButtonCaptura"
        Me.ButtonCaptura.Size = New System.Drawing.Size(123, 23)
        Me.ButtonCaptura.TabIndex = 4
        Me.ButtonCaptura.Text = "Selecciona"
        Me.ButtonCaptura.UseVisualStyleBackColor = True
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.Location = New System.Drawing.Point(3, 5)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(122, 23)
        Me.ButtonNuevo.TabIndex = 3
        Me.ButtonNuevo.Text = "Nuevo paciente"
        Me.ButtonNuevo.UseVisualStyleBackColor = True
        '
        'ButtonDetalle
        '
        Me.ButtonDetalle.Location = New System.Drawing.Point(131, 5)
        Me.ButtonDetalle.Name = "ButtonDetalle"
        Me.ButtonDetalle.Size = New System.Drawing.Size(122, 23)
        Me.ButtonDetalle.TabIndex = 2
        Me.ButtonDetalle.Text = "Ver paciente"
        Me.ButtonDetalle.UseVisualStyleBackColor = True
        '
        'LabelNumRegistros
        '
        Me.LabelNumRegistros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNumRegistros.AutoSize = True
        Me.LabelNumRegistros.Location = New System.Drawing.Point(788, 10)
        Me.LabelNumRegistros.Name = "LabelNumRegistros"
        Me.LabelNumRegistros.Size = New System.Drawing.Size(78, 13)
        Me.LabelNumRegistros.TabIndex = 1
        Me.LabelNumRegistros.Text = "Nº Registros: 0"
        Me.LabelNumRegistros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 34)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(878, 26)
        Me.LabelMensajin.TabIndex = 0
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 75)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(878, 315)
        Me.Dgv.TabIndex = 2
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormPacientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(878, 450)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormPacientes"
        Me.Text = "Pacientes"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        Me.PanelDown.PerformLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents TextBoxNombre As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxApellidos As System.Windows.Forms.TextBox
    Friend WithEvents LabelNombre As System.Windows.Forms.Label
    Friend WithEvents ButtonBuscar As System.Windows.Forms.Button
    Friend WithEvents ComboBoxFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents RadioButtonContenga As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonEmpieza As System.Windows.Forms.RadioButton
    Friend WithEvents LabelNumRegistros As System.Windows.Forms.Label
    Friend WithEvents ButtonDetalle As System.Windows.Forms.Button
    Friend WithEvents ButtonNuevo As System.Windows.Forms.Button
    Friend WithEvents ButtonCaptura As System.Windows.Forms.Button
    Friend WithEvents ButtonOdontograma As System.Windows.Forms.Button
End Class
