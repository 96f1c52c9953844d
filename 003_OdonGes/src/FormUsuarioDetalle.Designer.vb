<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUsuarioDetalle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormUsuarioDetalle))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelClave = New System.Windows.Forms.Label()
        Me.TbNombre = New System.Windows.Forms.TextBox()
        Me.TbIniciales = New System.Windows.Forms.TextBox()
        Me.TbClave = New System.Windows.Forms.TextBox()
        Me.CheckBoxEjecutar = New System.Windows.Forms.CheckBox()
        Me.CheckBoxMedico = New System.Windows.Forms.CheckBox()
        Me.TbColegiado = New System.Windows.Forms.TextBox()
        Me.LabelColegiado = New System.Windows.Forms.Label()
        Me.CheckBoxAdministrador = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAgenda = New System.Windows.Forms.CheckBox()
        Me.TbClaveRepita = New System.Windows.Forms.TextBox()
        Me.LabelRepitaClave = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBoxGenero = New System.Windows.Forms.ComboBox()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TbNombreCorto = New System.Windows.Forms.TextBox()
        Me.CheckBoxActivo = New System.Windows.Forms.CheckBox()
        Me.ButtonCambiarClave = New System.Windows.Forms.Button()
        Me.CheckBoxAccesoFotos = New System.Windows.Forms.CheckBox()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.CheckBoxATS = New System.Windows.Forms.CheckBox()
        Me.ButtonVerFicha = New System.Windows.Forms.Button()
        Me.TextBoxNotas = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBoxRecetator = New System.Windows.Forms.CheckBox()
        Me.PanelRecetator = New System.Windows.Forms.Panel()
        Me.RbRecetatorEnServidor = New System.Windows.Forms.RadioButton()
        Me.RbRecetatorEnPendrive = New System.Windows.Forms.RadioButton()
        Me.PanelEsMedico = New System.Windows.Forms.Panel()
        Me.CheckBoxAccesoOdontograma = New System.Windows.Forms.CheckBox()
        Me.PanelDown.SuspendLayout()
        Me.PanelRecetator.SuspendLayout()
        Me.PanelEsMedico.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nombre"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(227, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Iniciales"
        '
        'LabelClave
        '
        Me.LabelClave.AutoSize = True
        Me.LabelClave.Location = New System.Drawing.Point(12, 68)
        Me.LabelClave.Name = "LabelClave"
        Me.LabelClave.Size = New System.Drawing.Size(61, 13)
        Me.LabelClave.TabIndex = 2
        Me.LabelClave.Text = "Contraseña"
        '
        'TbNombre
        '
        Me.TbNombre.Location = New System.Drawing.Point(89, 12)
        Me.TbNombre.MaxLength = 50
        Me.TbNombre.Name = "TbNombre"
        Me.TbNombre.Size = New System.Drawing.Size(520, 20)
        Me.TbNombre.TabIndex = 0
        '
        'TbIniciales
        '
        Me.TbIniciales.Location = New System.Drawing.Point(277, 39)
        Me.TbIniciales.MaxLength = 3
        Me.TbIniciales.Name = "TbIniciales"
        Me.TbIniciales.Size = New System.Drawing.Size(46, 20)
        Me.TbIniciales.TabIndex = 2
        '
        'TbClave
        '
        Me.TbClave.Location = New System.Drawing.Point(89, 65)
        Me.TbClave.MaxLength = 20
        Me.TbClave.Name = "TbClave"
        Me.TbClave.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TbClave.Size = New System.Drawing.Size(100, 20)
        Me.TbClave.TabIndex = 3
        '
        'CheckBoxEjecutar
        '
        Me.CheckBoxEjecutar.AutoSize = True
        Me.CheckBoxEjecutar.Location = New System.Drawing.Point(15, 100)
        Me.CheckBoxEjecutar.Name = "CheckBoxEjecutar"
        Me.CheckBoxEjecutar.Size = New System.Drawing.Size(148, 17)
        Me.CheckBoxEjecutar.TabIndex = 6
        Me.CheckBoxEjecutar.Text = "Control acceso aplicación"
        Me.CheckBoxEjecutar.UseVisualStyleBackColor = True
        '
        'CheckBoxMedico
        '
        Me.CheckBoxMedico.AutoSize = True
        Me.CheckBoxMedico.Location = New System.Drawing.Point(15, 123)
        Me.CheckBoxMedico.Name = "CheckBoxMedico"
        Me.CheckBoxMedico.Size = New System.Drawing.Size(94, 17)
        Me.CheckBoxMedico.TabIndex = 7
        Me.CheckBoxMedico.Text = "Es odontólogo"
        Me.CheckBoxMedico.UseVisualStyleBackColor = True
        '
        'TbColegiado
        '
        Me.TbColegiado.Location = New System.Drawing.Point(8, 22)
        Me.TbColegiado.MaxLength = 10
        Me.TbColegiado.Name = "TbColegiado"
        Me.TbColegiado.Size = New System.Drawing.Size(90, 20)
        Me.TbColegiado.TabIndex = 5
        '
        'LabelColegiado
        '
        Me.LabelColegiado.AutoSize = True
        Me.LabelColegiado.Location = New System.Drawing.Point(5, 6)
        Me.LabelColegiado.Name = "LabelColegiado"
        Me.LabelColegiado.Size = New System.Drawing.Size(93, 13)
        Me.LabelColegiado.TabIndex = 9
        Me.LabelColegiado.Text = "Número colegiado"
        '
        'CheckBoxAdministrador
        '
        Me.CheckBoxAdministrador.AutoSize = True
        Me.CheckBoxAdministrador.Location = New System.Drawing.Point(17, 186)
        Me.CheckBoxAdministrador.Name = "CheckBoxAdministrador"
        Me.CheckBoxAdministrador.Size = New System.Drawing.Size(103, 17)
        Me.CheckBoxAdministrador.TabIndex = 10
        Me.CheckBoxAdministrador.Text = "Es administrador"
        Me.CheckBoxAdministrador.UseVisualStyleBackColor = True
        '
        'CheckBoxAgenda
        '
        Me.CheckBoxAgenda.AutoSize = True
        Me.CheckBoxAgenda.Location = New System.Drawing.Point(17, 209)
        Me.CheckBoxAgenda.Name = "CheckBoxAgenda"
        Me.CheckBoxAgenda.Size = New System.Drawing.Size(109, 17)
        Me.CheckBoxAgenda.TabIndex = 11
        Me.CheckBoxAgenda.Text = "Usa agenda citas"
        Me.CheckBoxAgenda.UseVisualStyleBackColor = True
        '
        'TbClaveRepita
        '
        Me.TbClaveRepita.Location = New System.Drawing.Point(239, 65)
        Me.TbClaveRepita.MaxLength = 20
        Me.TbClaveRepita.Name = "TbClaveRepita"
        Me.TbClaveRepita.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TbClaveRepita.Size = New System.Drawing.Size(100, 20)
        Me.TbClaveRepita.TabIndex = 4
        '
        'LabelRepitaClave
        '
        Me.LabelRepitaClave.AutoSize = True
        Me.LabelRepitaClave.Location = New System.Drawing.Point(194, 68)
        Me.LabelRepitaClave.Name = "LabelRepitaClave"
        Me.LabelRepitaClave.Size = New System.Drawing.Size(38, 13)
        Me.LabelRepitaClave.TabIndex = 13
        Me.LabelRepitaClave.Text = "Repita"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(339, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Género"
        '
        'ComboBoxGenero
        '
        Me.ComboBoxGenero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGenero.FormattingEnabled = True
        Me.ComboBoxGenero.Items.AddRange(New Object() {"Mujer", "Hombre"})
        Me.ComboBoxGenero.Location = New System.Drawing.Point(390, 37)
        Me.ComboBoxGenero.Name = "ComboBoxGenero"
        Me.ComboBoxGenero.Size = New System.Drawing.Size(99, 21)
        Me.ComboBoxGenero.TabIndex = 15
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(536, 488)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 16
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Nombre corto"
        '
        'TbNombreCorto
        '
        Me.TbNombreCorto.Location = New System.Drawing.Point(89, 39)
        Me.TbNombreCorto.MaxLength = 10
        Me.TbNombreCorto.Name = "TbNombreCorto"
        Me.TbNombreCorto.Size = New System.Drawing.Size(132, 20)
        Me.TbNombreCorto.TabIndex = 1
        '
        'CheckBoxActivo
        '
        Me.CheckBoxActivo.AutoSize = True
        Me.CheckBoxActivo.Location = New System.Drawing.Point(17, 232)
        Me.CheckBoxActivo.Name = "CheckBoxActivo"
        Me.CheckBoxActivo.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxActivo.TabIndex = 19
        Me.CheckBoxActivo.Text = "Activo"
        Me.CheckBoxActivo.UseVisualStyleBackColor = True
        '
        'ButtonCambiarClave
        '
        Me.ButtonCambiarClave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCambiarClave.Location = New System.Drawing.Point(17, 488)
        Me.ButtonCambiarClave.Name = "ButtonCambiarClave"
        Me.ButtonCambiarClave.Size = New System.Drawing.Size(147, 23)
        Me.ButtonCambiarClave.TabIndex = 20
        Me.ButtonCambiarClave.Text = "Modificar clave"
        Me.ButtonCambiarClave.UseVisualStyleBackColor = True
        '
        'CheckBoxAccesoFotos
        '
        Me.CheckBoxAccesoFotos.AutoSize = True
        Me.CheckBoxAccesoFotos.Location = New System.Drawing.Point(184, 100)
        Me.CheckBoxAccesoFotos.Name = "CheckBoxAccesoFotos"
        Me.CheckBoxAccesoFotos.Size = New System.Drawing.Size(88, 17)
        Me.CheckBoxAccesoFotos.TabIndex = 21
        Me.CheckBoxAccesoFotos.Text = "Acceso fotos"
        Me.CheckBoxAccesoFotos.UseVisualStyleBackColor = True
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 517)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(621, 21)
        Me.PanelDown.TabIndex = 22
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.ForeColor = System.Drawing.Color.Red
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 1)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(621, 20)
        Me.LabelMensajin.TabIndex = 1011
        Me.LabelMensajin.Text = "MENSAJE DE ERROR"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'CheckBoxATS
        '
        Me.CheckBoxATS.AutoSize = True
        Me.CheckBoxATS.Location = New System.Drawing.Point(17, 253)
        Me.CheckBoxATS.Name = "CheckBoxATS"
        Me.CheckBoxATS.Size = New System.Drawing.Size(85, 17)
        Me.CheckBoxATS.TabIndex = 23
        Me.CheckBoxATS.Text = "Es higienista"
        Me.CheckBoxATS.UseVisualStyleBackColor = True
        '
        'ButtonVerFicha
        '
        Me.ButtonVerFicha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonVerFicha.Location = New System.Drawing.Point(363, 488)
        Me.ButtonVerFicha.Name = "ButtonVerFicha"
        Me.ButtonVerFicha.Size = New System.Drawing.Size(167, 23)
        Me.ButtonVerFicha.TabIndex = 24
        Me.ButtonVerFicha.Text = "Ver ficha"
        Me.ButtonVerFicha.UseVisualStyleBackColor = True
        '
        'TextBoxNotas
        '
        Me.TextBoxNotas.Location = New System.Drawing.Point(17, 335)
        Me.TextBoxNotas.Multiline = True
        Me.TextBoxNotas.Name = "TextBoxNotas"
        Me.TextBoxNotas.Size = New System.Drawing.Size(592, 147)
        Me.TextBoxNotas.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 319)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Notas"
        '
        'CheckBoxRecetator
        '
        Me.CheckBoxRecetator.AutoSize = True
        Me.CheckBoxRecetator.Location = New System.Drawing.Point(13, 8)
        Me.CheckBoxRecetator.Name = "CheckBoxRecetator"
        Me.CheckBoxRecetator.Size = New System.Drawing.Size(117, 17)
        Me.CheckBoxRecetator.TabIndex = 30
        Me.CheckBoxRecetator.Text = "Usa RecetatorUSB"
        Me.CheckBoxRecetator.UseVisualStyleBackColor = True
        '
        'PanelRecetator
        '
        Me.PanelRecetator.Controls.Add(Me.RbRecetatorEnServidor)
        Me.PanelRecetator.Controls.Add(Me.RbRecetatorEnPendrive)
        Me.PanelRecetator.Controls.Add(Me.CheckBoxRecetator)
        Me.PanelRecetator.Location = New System.Drawing.Point(3, 282)
        Me.PanelRecetator.Name = "PanelRecetator"
        Me.PanelRecetator.Size = New System.Drawing.Size(618, 33)
        Me.PanelRecetator.TabIndex = 32
        '
        'RbRecetatorEnServidor
        '
        Me.RbRecetatorEnServidor.AutoSize = True
        Me.RbRecetatorEnServidor.Location = New System.Drawing.Point(306, 8)
        Me.RbRecetatorEnServidor.Name = "RbRecetatorEnServidor"
        Me.RbRecetatorEnServidor.Size = New System.Drawing.Size(167, 17)
        Me.RbRecetatorEnServidor.TabIndex = 33
        Me.RbRecetatorEnServidor.Text = "RecetatorUSB en el programa"
        Me.RbRecetatorEnServidor.UseVisualStyleBackColor = True
        '
        'RbRecetatorEnPendrive
        '
        Me.RbRecetatorEnPendrive.AutoSize = True
        Me.RbRecetatorEnPendrive.Checked = True
        Me.RbRecetatorEnPendrive.Location = New System.Drawing.Point(147, 8)
        Me.RbRecetatorEnPendrive.Name = "RbRecetatorEnPendrive"
        Me.RbRecetatorEnPendrive.Size = New System.Drawing.Size(153, 17)
        Me.RbRecetatorEnPendrive.TabIndex = 32
        Me.RbRecetatorEnPendrive.TabStop = True
        Me.RbRecetatorEnPendrive.Text = "RecetatorUSB en pendrive"
        Me.RbRecetatorEnPendrive.UseVisualStyleBackColor = True
        '
        'PanelEsMedico
        '
        Me.PanelEsMedico.Controls.Add(Me.LabelColegiado)
        Me.PanelEsMedico.Controls.Add(Me.TbColegiado)
        Me.PanelEsMedico.Location = New System.Drawing.Point(109, 123)
        Me.PanelEsMedico.Name = "PanelEsMedico"
        Me.PanelEsMedico.Size = New System.Drawing.Size(110, 51)
        Me.PanelEsMedico.TabIndex = 35
        '
        'CheckBoxAccesoOdontograma
        '
        Me.CheckBoxAccesoOdontograma.AutoSize = True
        Me.CheckBoxAccesoOdontograma.Location = New System.Drawing.Point(136, 186)
        Me.CheckBoxAccesoOdontograma.Name = "CheckBoxAccesoOdontograma"
        Me.CheckBoxAccesoOdontograma.Size = New System.Drawing.Size(172, 17)
        Me.CheckBoxAccesoOdontograma.TabIndex = 36
        Me.CheckBoxAccesoOdontograma.Text = "Permitir acceso a odontograma"
        Me.CheckBoxAccesoOdontograma.UseVisualStyleBackColor = True
        '
        'FormUsuarioDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(621, 538)
        Me.Controls.Add(Me.CheckBoxAccesoOdontograma)
        Me.Controls.Add(Me.PanelEsMedico)
        Me.Controls.Add(Me.PanelRecetator)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxNotas)
        Me.Controls.Add(Me.ButtonVerFicha)
        Me.Controls.Add(Me.CheckBoxATS)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.CheckBoxAccesoFotos)
        Me.Controls.Add(Me.ButtonCambiarClave)
        Me.Controls.Add(Me.CheckBoxActivo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CheckBoxEjecutar)
        Me.Controls.Add(Me.TbNombreCorto)
        Me.Controls.Add(Me.CheckBoxMedico)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.ComboBoxGenero)
        Me.Controls.Add(Me.LabelRepitaClave)
        Me.Controls.Add(Me.CheckBoxAdministrador)
        Me.Controls.Add(Me.TbClaveRepita)
        Me.Controls.Add(Me.CheckBoxAgenda)
        Me.Controls.Add(Me.TbClave)
        Me.Controls.Add(Me.TbIniciales)
        Me.Controls.Add(Me.TbNombre)
        Me.Controls.Add(Me.LabelClave)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormUsuarioDetalle"
        Me.Text = "Usuarios"
        Me.PanelDown.ResumeLayout(False)
        Me.PanelRecetator.ResumeLayout(False)
        Me.PanelRecetator.PerformLayout()
        Me.PanelEsMedico.ResumeLayout(False)
        Me.PanelEsMedico.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelClave As System.Windows.Forms.Label
    Friend WithEvents TbNombre As System.Windows.Forms.TextBox
    Friend WithEvents TbIniciales As System.Windows.Forms.TextBox
    Friend WithEvents TbClave As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxEjecutar As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMedico As System.Windows.Forms.CheckBox
    Friend WithEvents TbColegiado As System.Windows.Forms.TextBox
    Friend WithEvents LabelColegiado As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAdministrador As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAgenda As System.Windows.Forms.CheckBox
    Friend WithEvents TbClaveRepita As System.Windows.Forms.TextBox
    Friend WithEvents LabelRepitaClave As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGenero As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TbNombreCorto As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxActivo As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCambiarClave As System.Windows.Forms.Button
    Friend WithEvents CheckBoxAccesoFotos As System.Windows.Forms.CheckBox
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents CheckBoxATS As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonVerFicha As System.Windows.Forms.Button
    Friend WithEvents TextBoxNotas As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxRecetator As System.Windows.Forms.CheckBox
    Friend WithEvents PanelRecetator As System.Windows.Forms.Panel
    Friend WithEvents RbRecetatorEnServidor As System.Windows.Forms.RadioButton
    Friend WithEvents RbRecetatorEnPendrive As System.Windows.Forms.RadioButton
    Friend WithEvents PanelEsMedico As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxAccesoOdontograma As System.Windows.Forms.CheckBox
End Class
