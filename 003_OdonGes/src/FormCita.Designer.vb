<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCita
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCita))
        Me.TexMovil = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabLEstado = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TexNotas = New System.Windows.Forms.TextBox()
        Me.TexNombre = New System.Windows.Forms.TextBox()
        Me.TexMotivoC = New System.Windows.Forms.TextBox()
        Me.TexTelefono = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabHoraF = New System.Windows.Forms.Label()
        Me.LabHoraI = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabelTitularAgenda = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ButtonSeleccionarPaciente = New System.Windows.Forms.Button()
        Me.ButtonSeleccionarMotivo = New System.Windows.Forms.Button()
        Me.ButtonSeleccionarEstado = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelAseguradora = New System.Windows.Forms.Label()
        Me.ButtonSeleccionarAseguradora = New System.Windows.Forms.Button()
        Me.ButtonBorrar = New System.Windows.Forms.Button()
        Me.ButtonCortar = New System.Windows.Forms.Button()
        Me.ButtonCopiar = New System.Windows.Forms.Button()
        Me.ButtonPegar = New System.Windows.Forms.Button()
        Me.ButtonPaciente = New System.Windows.Forms.Button()
        Me.ButtonOdontograma = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UcSeleccionarHora = New OdonGes.UcSeleccionarHora()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TexMovil
        '
        Me.TexMovil.BackColor = System.Drawing.Color.White
        Me.TexMovil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexMovil.Location = New System.Drawing.Point(152, 162)
        Me.TexMovil.MaxLength = 10
        Me.TexMovil.Name = "TexMovil"
        Me.TexMovil.Size = New System.Drawing.Size(79, 20)
        Me.TexMovil.TabIndex = 89
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(9, 303)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 16)
        Me.Label4.TabIndex = 98
        Me.Label4.Text = "Estado"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabLEstado
        '
        Me.LabLEstado.BackColor = System.Drawing.Color.Gainsboro
        Me.LabLEstado.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabLEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabLEstado.ForeColor = System.Drawing.Color.Black
        Me.LabLEstado.Location = New System.Drawing.Point(154, 300)
        Me.LabLEstado.Name = "LabLEstado"
        Me.LabLEstado.Size = New System.Drawing.Size(370, 22)
        Me.LabLEstado.TabIndex = 97
        Me.LabLEstado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(9, 232)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 16)
        Me.Label8.TabIndex = 96
        Me.Label8.Text = "Notas"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexNotas
        '
        Me.TexNotas.BackColor = System.Drawing.Color.White
        Me.TexNotas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexNotas.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TexNotas.Location = New System.Drawing.Point(152, 232)
        Me.TexNotas.MaxLength = 150
        Me.TexNotas.Multiline = True
        Me.TexNotas.Name = "TexNotas"
        Me.TexNotas.Size = New System.Drawing.Size(372, 54)
        Me.TexNotas.TabIndex = 92
        Me.TexNotas.Tag = "Tipo de Consulta"
        '
        'TexNombre
        '
        Me.TexNombre.BackColor = System.Drawing.Color.White
        Me.TexNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexNombre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TexNombre.Location = New System.Drawing.Point(152, 127)
        Me.TexNombre.MaxLength = 70
        Me.TexNombre.Name = "TexNombre"
        Me.TexNombre.Size = New System.Drawing.Size(371, 20)
        Me.TexNombre.TabIndex = 88
        Me.TexNombre.Tag = "0"
        '
        'TexMotivoC
        '
        Me.TexMotivoC.BackColor = System.Drawing.Color.White
        Me.TexMotivoC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexMotivoC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TexMotivoC.Location = New System.Drawing.Point(152, 197)
        Me.TexMotivoC.MaxLength = 50
        Me.TexMotivoC.Name = "TexMotivoC"
        Me.TexMotivoC.Size = New System.Drawing.Size(372, 20)
        Me.TexMotivoC.TabIndex = 91
        Me.TexMotivoC.Tag = "Tipo de Consulta"
        '
        'TexTelefono
        '
        Me.TexTelefono.BackColor = System.Drawing.Color.White
        Me.TexTelefono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexTelefono.Location = New System.Drawing.Point(289, 162)
        Me.TexTelefono.MaxLength = 40
        Me.TexTelefono.Name = "TexTelefono"
        Me.TexTelefono.Size = New System.Drawing.Size(234, 20)
        Me.TexTelefono.TabIndex = 90
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(9, 200)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(116, 16)
        Me.Label7.TabIndex = 95
        Me.Label7.Text = "Motivo consulta"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(9, 129)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 16)
        Me.Label6.TabIndex = 94
        Me.Label6.Text = "Apellidos, Nombre"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(9, 166)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 93
        Me.Label2.Text = "Teléfonos"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label3.Location = New System.Drawing.Point(165, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 16)
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "a"
        '
        'LabHoraF
        '
        Me.LabHoraF.BackColor = System.Drawing.Color.LightSkyBlue
        Me.LabHoraF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabHoraF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabHoraF.Location = New System.Drawing.Point(191, 80)
        Me.LabHoraF.Name = "LabHoraF"
        Me.LabHoraF.Size = New System.Drawing.Size(59, 22)
        Me.LabHoraF.TabIndex = 101
        Me.LabHoraF.Text = "00:00"
        Me.LabHoraF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabHoraI
        '
        Me.LabHoraI.BackColor = System.Drawing.Color.LightSkyBlue
        Me.LabHoraI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabHoraI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabHoraI.Location = New System.Drawing.Point(100, 80)
        Me.LabHoraI.Name = "LabHoraI"
        Me.LabHoraI.Size = New System.Drawing.Size(59, 22)
        Me.LabHoraI.TabIndex = 99
        Me.LabHoraI.Text = "00:00"
        Me.LabHoraI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(9, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 16)
        Me.Label5.TabIndex = 100
        Me.Label5.Text = "Hora"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(9, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "Fecha"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelFecha
        '
        Me.LabelFecha.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFecha.Location = New System.Drawing.Point(69, 52)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(449, 22)
        Me.LabelFecha.TabIndex = 105
        Me.LabelFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(9, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 16)
        Me.Label9.TabIndex = 106
        Me.Label9.Text = "Titular agenda"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTitularAgenda
        '
        Me.LabelTitularAgenda.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelTitularAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitularAgenda.Location = New System.Drawing.Point(128, 23)
        Me.LabelTitularAgenda.Name = "LabelTitularAgenda"
        Me.LabelTitularAgenda.Size = New System.Drawing.Size(390, 22)
        Me.LabelTitularAgenda.TabIndex = 107
        Me.LabelTitularAgenda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label10.Location = New System.Drawing.Point(238, 166)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.TabIndex = 108
        Me.Label10.Text = "Otros"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonSeleccionarPaciente
        '
        Me.ButtonSeleccionarPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSeleccionarPaciente.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarPaciente.Location = New System.Drawing.Point(529, 125)
        Me.ButtonSeleccionarPaciente.Name = "ButtonSeleccionarPaciente"
        Me.ButtonSeleccionarPaciente.Size = New System.Drawing.Size(26, 25)
        Me.ButtonSeleccionarPaciente.TabIndex = 109
        Me.ButtonSeleccionarPaciente.UseVisualStyleBackColor = False
        '
        'ButtonSeleccionarMotivo
        '
        Me.ButtonSeleccionarMotivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSeleccionarMotivo.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarMotivo.Location = New System.Drawing.Point(529, 196)
        Me.ButtonSeleccionarMotivo.Name = "ButtonSeleccionarMotivo"
        Me.ButtonSeleccionarMotivo.Size = New System.Drawing.Size(26, 25)
        Me.ButtonSeleccionarMotivo.TabIndex = 110
        Me.ButtonSeleccionarMotivo.UseVisualStyleBackColor = False
        '
        'ButtonSeleccionarEstado
        '
        Me.ButtonSeleccionarEstado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSeleccionarEstado.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarEstado.Location = New System.Drawing.Point(529, 299)
        Me.ButtonSeleccionarEstado.Name = "ButtonSeleccionarEstado"
        Me.ButtonSeleccionarEstado.Size = New System.Drawing.Size(26, 25)
        Me.ButtonSeleccionarEstado.TabIndex = 111
        Me.ButtonSeleccionarEstado.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(9, 340)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 16)
        Me.Label11.TabIndex = 113
        Me.Label11.Text = "Aseguradora"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Visible = False
        '
        'LabelAseguradora
        '
        Me.LabelAseguradora.BackColor = System.Drawing.Color.Gainsboro
        Me.LabelAseguradora.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelAseguradora.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAseguradora.ForeColor = System.Drawing.Color.Black
        Me.LabelAseguradora.Location = New System.Drawing.Point(153, 334)
        Me.LabelAseguradora.Name = "LabelAseguradora"
        Me.LabelAseguradora.Size = New System.Drawing.Size(370, 22)
        Me.LabelAseguradora.TabIndex = 114
        Me.LabelAseguradora.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelAseguradora.Visible = False
        '
        'ButtonSeleccionarAseguradora
        '
        Me.ButtonSeleccionarAseguradora.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSeleccionarAseguradora.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarAseguradora.Location = New System.Drawing.Point(529, 333)
        Me.ButtonSeleccionarAseguradora.Name = "ButtonSeleccionarAseguradora"
        Me.ButtonSeleccionarAseguradora.Size = New System.Drawing.Size(26, 25)
        Me.ButtonSeleccionarAseguradora.TabIndex = 115
        Me.ButtonSeleccionarAseguradora.UseVisualStyleBackColor = False
        Me.ButtonSeleccionarAseguradora.Visible = False
        '
        'ButtonBorrar
        '
        Me.ButtonBorrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonBorrar.Image = CType(resources.GetObject("ButtonBorrar.Image"), System.Drawing.Image)
        Me.ButtonBorrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonBorrar.Location = New System.Drawing.Point(12, 394)
        Me.ButtonBorrar.Name = "ButtonBorrar"
        Me.ButtonBorrar.Size = New System.Drawing.Size(85, 68)
        Me.ButtonBorrar.TabIndex = 117
        Me.ButtonBorrar.Text = "Borrar"
        Me.ButtonBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonBorrar.UseVisualStyleBackColor = True
        '
        'ButtonCortar
        '
        Me.ButtonCortar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCortar.Image = My.Resources.Resources.tijeras
        Me.ButtonCortar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCortar.Location = New System.Drawing.Point(103, 394)
        Me.ButtonCortar.Name = "ButtonCortar"
        Me.ButtonCortar.Size = New System.Drawing.Size(85, 68)
        Me.ButtonCortar.TabIndex = 118
        Me.ButtonCortar.Text = "Cortar"
        Me.ButtonCortar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCortar.UseVisualStyleBackColor = True
        '
        'ButtonCopiar
        '
        Me.ButtonCopiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCopiar.Image = My.Resources.Resources.copiar
        Me.ButtonCopiar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCopiar.Location = New System.Drawing.Point(194, 394)
        Me.ButtonCopiar.Name = "ButtonCopiar"
        Me.ButtonCopiar.Size = New System.Drawing.Size(85, 68)
        Me.ButtonCopiar.TabIndex = 119
        Me.ButtonCopiar.Text = "Copiar"
        Me.ButtonCopiar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCopiar.UseVisualStyleBackColor = True
        '
        'ButtonPegar
        '
        Me.ButtonPegar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPegar.Image = My.Resources.Resources.pegar
        Me.ButtonPegar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonPegar.Location = New System.Drawing.Point(285, 394)
        Me.ButtonPegar.Name = "ButtonPegar"
        Me.ButtonPegar.Size = New System.Drawing.Size(85, 68)
        Me.ButtonPegar.TabIndex = 120
        Me.ButtonPegar.Text = "Pegar"
        Me.ButtonPegar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonPegar.UseVisualStyleBackColor = True
        '
        'ButtonPaciente
        '
        Me.ButtonPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPaciente.Image = My.Resources.Resources.FichaCliente
        Me.ButtonPaciente.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonPaciente.Location = New System.Drawing.Point(578, 7)
        Me.ButtonPaciente.Name = "ButtonPaciente"
        Me.ButtonPaciente.Size = New System.Drawing.Size(85, 68)
        Me.ButtonPaciente.TabIndex = 121
        Me.ButtonPaciente.Text = "Paciente"
        Me.ButtonPaciente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonPaciente.UseVisualStyleBackColor = True
        '
        'ButtonOdontograma
        '
        Me.ButtonOdontograma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOdontograma.Image = My.Resources.Resources.muela
        Me.ButtonOdontograma.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonOdontograma.Location = New System.Drawing.Point(578, 95)
        Me.ButtonOdontograma.Name = "ButtonOdontograma"
        Me.ButtonOdontograma.Size = New System.Drawing.Size(85, 68)
        Me.ButtonOdontograma.TabIndex = 122
        Me.ButtonOdontograma.Text = "Odontograma"
        Me.ButtonOdontograma.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonOdontograma.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancelar.Image = My.Resources.Resources.cancelar32x32
        Me.ButtonCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCancelar.Location = New System.Drawing.Point(487, 394)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(85, 68)
        Me.ButtonCancelar.TabIndex = 123
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAceptar.Image = My.Resources.Resources.aceptar32x32
        Me.ButtonAceptar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonAceptar.Location = New System.Drawing.Point(578, 394)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(85, 68)
        Me.ButtonAceptar.TabIndex = 124
        Me.ButtonAceptar.Text = "Aceptar"
        Me.ButtonAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 471)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(672, 26)
        Me.LabelMensajin.TabIndex = 125
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label12.Location = New System.Drawing.Point(68, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(28, 16)
        Me.Label12.TabIndex = 126
        Me.Label12.Text = "De"
        '
        'UcSeleccionarHora
        '
        Me.UcSeleccionarHora.HoraInicial = ""
        Me.UcSeleccionarHora.HoraSeleccionada = ""
        Me.UcSeleccionarHora.Intervalo = 1
        Me.UcSeleccionarHora.Location = New System.Drawing.Point(578, 197)
        Me.UcSeleccionarHora.Name = "UcSeleccionarHora"
        Me.UcSeleccionarHora.ObjetoDestino = Nothing
        Me.UcSeleccionarHora.Ocultar5Minutos = False
        Me.UcSeleccionarHora.Size = New System.Drawing.Size(261, 192)
        Me.UcSeleccionarHora.SumarMinuto = True
        Me.UcSeleccionarHora.TabIndex = 116
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label13.Location = New System.Drawing.Point(101, 166)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 16)
        Me.Label13.TabIndex = 127
        Me.Label13.Text = "Móvil"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FormCita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.ClientSize = New System.Drawing.Size(672, 497)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.UcSeleccionarHora)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.ButtonAceptar)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonOdontograma)
        Me.Controls.Add(Me.ButtonPaciente)
        Me.Controls.Add(Me.ButtonPegar)
        Me.Controls.Add(Me.ButtonCopiar)
        Me.Controls.Add(Me.ButtonCortar)
        Me.Controls.Add(Me.ButtonBorrar)
        Me.Controls.Add(Me.ButtonSeleccionarAseguradora)
        Me.Controls.Add(Me.LabelAseguradora)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ButtonSeleccionarEstado)
        Me.Controls.Add(Me.ButtonSeleccionarMotivo)
        Me.Controls.Add(Me.ButtonSeleccionarPaciente)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LabelTitularAgenda)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.LabelFecha)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabHoraF)
        Me.Controls.Add(Me.LabHoraI)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TexMovil)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LabLEstado)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TexNotas)
        Me.Controls.Add(Me.TexNombre)
        Me.Controls.Add(Me.TexMotivoC)
        Me.Controls.Add(Me.TexTelefono)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormCita"
        Me.Text = "Detalle de la cita"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TexMovil As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabLEstado As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TexNotas As System.Windows.Forms.TextBox
    Friend WithEvents TexNombre As System.Windows.Forms.TextBox
    Friend WithEvents TexMotivoC As System.Windows.Forms.TextBox
    Friend WithEvents TexTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabHoraF As System.Windows.Forms.Label
    Friend WithEvents LabHoraI As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelFecha As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LabelTitularAgenda As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ButtonSeleccionarPaciente As System.Windows.Forms.Button
    Friend WithEvents ButtonSeleccionarMotivo As System.Windows.Forms.Button
    Friend WithEvents ButtonSeleccionarEstado As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelAseguradora As System.Windows.Forms.Label
    Friend WithEvents ButtonSeleccionarAseguradora As System.Windows.Forms.Button
    Friend WithEvents UcSeleccionarHora As OdonGes.UcSeleccionarHora
    Friend WithEvents ButtonBorrar As System.Windows.Forms.Button
    Friend WithEvents ButtonCortar As System.Windows.Forms.Button
    Friend WithEvents ButtonCopiar As System.Windows.Forms.Button
    Friend WithEvents ButtonPegar As System.Windows.Forms.Button
    Friend WithEvents ButtonPaciente As System.Windows.Forms.Button
    Friend WithEvents ButtonOdontograma As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
