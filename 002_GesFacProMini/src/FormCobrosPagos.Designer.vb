<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCobrosPagos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCobrosPagos))
        Me.PanelModificarForma = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ButtonAceptarModificarAsiento = New System.Windows.Forms.Button()
        Me.ButtonCancelarModificarAsiento = New System.Windows.Forms.Button()
        Me.ComboBoxFormaModificar = New System.Windows.Forms.ComboBox()
        Me.LabelAsientoNotas = New System.Windows.Forms.Label()
        Me.LabelAsientoImporte = New System.Windows.Forms.Label()
        Me.LabelAsientoFecha = New System.Windows.Forms.Label()
        Me.PanFecha = New System.Windows.Forms.Panel()
        Me.LabFechaSel = New System.Windows.Forms.Label()
        Me.BtnCancelarFecha = New System.Windows.Forms.Button()
        Me.BtnAceptarFecha = New System.Windows.Forms.Button()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.PanForma = New System.Windows.Forms.Panel()
        Me.LabelForma = New System.Windows.Forms.Label()
        Me.ComboBoxForma = New System.Windows.Forms.ComboBox()
        Me.LabelCambio = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabImportePendiente = New System.Windows.Forms.Label()
        Me.LabFecha = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TexNotas = New System.Windows.Forms.TextBox()
        Me.LabelFormaTitulo = New System.Windows.Forms.Label()
        Me.ComAceptarOperacion = New System.Windows.Forms.Button()
        Me.LabelCambioLeyenda = New System.Windows.Forms.Label()
        Me.LabFraseSuministrado = New System.Windows.Forms.Label()
        Me.TexEntregado = New System.Windows.Forms.TextBox()
        Me.PanelMovimientos = New System.Windows.Forms.Panel()
        Me.ButtonModificarForma = New System.Windows.Forms.Button()
        Me.BtnBorrarFila = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.LabRealizados = New System.Windows.Forms.Label()
        Me.LabelImportePendiente = New System.Windows.Forms.Label()
        Me.LabelImporteTotal = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.PanelReutilizar = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ListViewCierresReutilizar = New System.Windows.Forms.ListView()
        Me.id = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.fecha = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ButtonCancelarReutilizar = New System.Windows.Forms.Button()
        Me.ButtonUsarCierre = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PanelModificarForma.SuspendLayout()
        Me.PanFecha.SuspendLayout()
        Me.PanForma.SuspendLayout()
        Me.PanelMovimientos.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelReutilizar.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelModificarForma
        '
        Me.PanelModificarForma.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelModificarForma.Controls.Add(Me.Label8)
        Me.PanelModificarForma.Controls.Add(Me.Label7)
        Me.PanelModificarForma.Controls.Add(Me.Label6)
        Me.PanelModificarForma.Controls.Add(Me.Label5)
        Me.PanelModificarForma.Controls.Add(Me.ButtonAceptarModificarAsiento)
        Me.PanelModificarForma.Controls.Add(Me.ButtonCancelarModificarAsiento)
        Me.PanelModificarForma.Controls.Add(Me.ComboBoxFormaModificar)
        Me.PanelModificarForma.Controls.Add(Me.LabelAsientoNotas)
        Me.PanelModificarForma.Controls.Add(Me.LabelAsientoImporte)
        Me.PanelModificarForma.Controls.Add(Me.LabelAsientoFecha)
        Me.PanelModificarForma.Location = New System.Drawing.Point(12, 308)
        Me.PanelModificarForma.Name = "PanelModificarForma"
        Me.PanelModificarForma.Size = New System.Drawing.Size(507, 193)
        Me.PanelModificarForma.TabIndex = 90
        Me.PanelModificarForma.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 127)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "FORMA:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "NOTA:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 57)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "IMPORTE:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "FECHA:"
        '
        'ButtonAceptarModificarAsiento
        '
        Me.ButtonAceptarModificarAsiento.Location = New System.Drawing.Point(424, 163)
        Me.ButtonAceptarModificarAsiento.Name = "ButtonAceptarModificarAsiento"
        Me.ButtonAceptarModificarAsiento.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAceptarModificarAsiento.TabIndex = 5
        Me.ButtonAceptarModificarAsiento.Text = "Aceptar"
        Me.ButtonAceptarModificarAsiento.UseVisualStyleBackColor = True
        '
        'ButtonCancelarModificarAsiento
        '
        Me.ButtonCancelarModificarAsiento.Location = New System.Drawing.Point(343, 163)
        Me.ButtonCancelarModificarAsiento.Name = "ButtonCancelarModificarAsiento"
        Me.ButtonCancelarModificarAsiento.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelarModificarAsiento.TabIndex = 4
        Me.ButtonCancelarModificarAsiento.Text = "Cancelar"
        Me.ButtonCancelarModificarAsiento.UseVisualStyleBackColor = True
        '
        'ComboBoxFormaModificar
        '
        Me.ComboBoxFormaModificar.FormattingEnabled = True
        Me.ComboBoxFormaModificar.Items.AddRange(New Object() {"EFEC", "TARJ", "TALO", "TRAN", "RECI"})
        Me.ComboBoxFormaModificar.Location = New System.Drawing.Point(81, 119)
        Me.ComboBoxFormaModificar.Name = "ComboBoxFormaModificar"
        Me.ComboBoxFormaModificar.Size = New System.Drawing.Size(191, 21)
        Me.ComboBoxFormaModificar.TabIndex = 3
        '
        'LabelAsientoNotas
        '
        Me.LabelAsientoNotas.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelAsientoNotas.ForeColor = System.Drawing.Color.White
        Me.LabelAsientoNotas.Location = New System.Drawing.Point(81, 71)
        Me.LabelAsientoNotas.Name = "LabelAsientoNotas"
        Me.LabelAsientoNotas.Size = New System.Drawing.Size(409, 25)
        Me.LabelAsientoNotas.TabIndex = 2
        Me.LabelAsientoNotas.Tag = "0"
        Me.LabelAsientoNotas.Text = "LabelAsientoNotas"
        Me.LabelAsientoNotas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelAsientoImporte
        '
        Me.LabelAsientoImporte.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelAsientoImporte.ForeColor = System.Drawing.Color.White
        Me.LabelAsientoImporte.Location = New System.Drawing.Point(81, 45)
        Me.LabelAsientoImporte.Name = "LabelAsientoImporte"
        Me.LabelAsientoImporte.Size = New System.Drawing.Size(103, 25)
        Me.LabelAsientoImporte.TabIndex = 1
        Me.LabelAsientoImporte.Tag = "0"
        Me.LabelAsientoImporte.Text = "LabelAsientoImporte"
        Me.LabelAsientoImporte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelAsientoFecha
        '
        Me.LabelAsientoFecha.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelAsientoFecha.ForeColor = System.Drawing.Color.White
        Me.LabelAsientoFecha.Location = New System.Drawing.Point(81, 19)
        Me.LabelAsientoFecha.Name = "LabelAsientoFecha"
        Me.LabelAsientoFecha.Size = New System.Drawing.Size(103, 25)
        Me.LabelAsientoFecha.TabIndex = 0
        Me.LabelAsientoFecha.Tag = "0"
        Me.LabelAsientoFecha.Text = "LabelAsientoFecha"
        Me.LabelAsientoFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanFecha
        '
        Me.PanFecha.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PanFecha.Controls.Add(Me.LabFechaSel)
        Me.PanFecha.Controls.Add(Me.BtnCancelarFecha)
        Me.PanFecha.Controls.Add(Me.BtnAceptarFecha)
        Me.PanFecha.Controls.Add(Me.MonthCalendar1)
        Me.PanFecha.Location = New System.Drawing.Point(75, 507)
        Me.PanFecha.Name = "PanFecha"
        Me.PanFecha.Size = New System.Drawing.Size(247, 288)
        Me.PanFecha.TabIndex = 88
        Me.PanFecha.Visible = False
        '
        'LabFechaSel
        '
        Me.LabFechaSel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabFechaSel.AutoSize = True
        Me.LabFechaSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabFechaSel.ForeColor = System.Drawing.Color.White
        Me.LabFechaSel.Location = New System.Drawing.Point(88, 204)
        Me.LabFechaSel.Name = "LabFechaSel"
        Me.LabFechaSel.Size = New System.Drawing.Size(82, 16)
        Me.LabFechaSel.TabIndex = 78
        Me.LabFechaSel.Text = "00-00-0000"
        '
        'BtnCancelarFecha
        '
        Me.BtnCancelarFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancelarFecha.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BtnCancelarFecha.FlatAppearance.BorderSize = 0
        Me.BtnCancelarFecha.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelarFecha.Image = CType(resources.GetObject("BtnCancelarFecha.Image"), System.Drawing.Image)
        Me.BtnCancelarFecha.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCancelarFecha.Location = New System.Drawing.Point(10, 240)
        Me.BtnCancelarFecha.Name = "BtnCancelarFecha"
        Me.BtnCancelarFecha.Size = New System.Drawing.Size(89, 38)
        Me.BtnCancelarFecha.TabIndex = 77
        Me.BtnCancelarFecha.Text = "Cancelar"
        Me.BtnCancelarFecha.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCancelarFecha.UseVisualStyleBackColor = False
        '
        'BtnAceptarFecha
        '
        Me.BtnAceptarFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAceptarFecha.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BtnAceptarFecha.FlatAppearance.BorderSize = 0
        Me.BtnAceptarFecha.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAceptarFecha.Image = CType(resources.GetObject("BtnAceptarFecha.Image"), System.Drawing.Image)
        Me.BtnAceptarFecha.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAceptarFecha.Location = New System.Drawing.Point(150, 240)
        Me.BtnAceptarFecha.Name = "BtnAceptarFecha"
        Me.BtnAceptarFecha.Size = New System.Drawing.Size(89, 38)
        Me.BtnAceptarFecha.TabIndex = 76
        Me.BtnAceptarFecha.Text = "Aceptar"
        Me.BtnAceptarFecha.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnAceptarFecha.UseVisualStyleBackColor = False
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar1.Location = New System.Drawing.Point(9, 9)
        Me.MonthCalendar1.MaxSelectionCount = 1
        Me.MonthCalendar1.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 75
        '
        'PanForma
        '
        Me.PanForma.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanForma.Controls.Add(Me.LabelForma)
        Me.PanForma.Controls.Add(Me.ComboBoxForma)
        Me.PanForma.Controls.Add(Me.LabelCambio)
        Me.PanForma.Controls.Add(Me.Label3)
        Me.PanForma.Controls.Add(Me.LabImportePendiente)
        Me.PanForma.Controls.Add(Me.LabFecha)
        Me.PanForma.Controls.Add(Me.Label4)
        Me.PanForma.Controls.Add(Me.TexNotas)
        Me.PanForma.Controls.Add(Me.LabelFormaTitulo)
        Me.PanForma.Controls.Add(Me.ComAceptarOperacion)
        Me.PanForma.Controls.Add(Me.LabelCambioLeyenda)
        Me.PanForma.Controls.Add(Me.LabFraseSuministrado)
        Me.PanForma.Controls.Add(Me.TexEntregado)
        Me.PanForma.Location = New System.Drawing.Point(533, 18)
        Me.PanForma.Name = "PanForma"
        Me.PanForma.Size = New System.Drawing.Size(423, 476)
        Me.PanForma.TabIndex = 86
        '
        'LabelForma
        '
        Me.LabelForma.AutoSize = True
        Me.LabelForma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelForma.Location = New System.Drawing.Point(14, 78)
        Me.LabelForma.Name = "LabelForma"
        Me.LabelForma.Size = New System.Drawing.Size(61, 16)
        Me.LabelForma.TabIndex = 24
        Me.LabelForma.Text = "FORMA"
        Me.LabelForma.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxForma
        '
        Me.ComboBoxForma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxForma.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxForma.FormattingEnabled = True
        Me.ComboBoxForma.Location = New System.Drawing.Point(17, 97)
        Me.ComboBoxForma.Name = "ComboBoxForma"
        Me.ComboBoxForma.Size = New System.Drawing.Size(355, 39)
        Me.ComboBoxForma.TabIndex = 23
        '
        'LabelCambio
        '
        Me.LabelCambio.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelCambio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCambio.ForeColor = System.Drawing.Color.White
        Me.LabelCambio.Location = New System.Drawing.Point(188, 244)
        Me.LabelCambio.Name = "LabelCambio"
        Me.LabelCambio.Size = New System.Drawing.Size(184, 44)
        Me.LabelCambio.TabIndex = 22
        Me.LabelCambio.Tag = "0"
        Me.LabelCambio.Text = "0,00"
        Me.LabelCambio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 19)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "PENDIENTE"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabImportePendiente
        '
        Me.LabImportePendiente.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabImportePendiente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabImportePendiente.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabImportePendiente.ForeColor = System.Drawing.Color.White
        Me.LabImportePendiente.Location = New System.Drawing.Point(188, 150)
        Me.LabImportePendiente.Name = "LabImportePendiente"
        Me.LabImportePendiente.Size = New System.Drawing.Size(184, 44)
        Me.LabImportePendiente.TabIndex = 16
        Me.LabImportePendiente.Tag = "0"
        Me.LabImportePendiente.Text = "0,00"
        Me.LabImportePendiente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabFecha
        '
        Me.LabFecha.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabFecha.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabFecha.ForeColor = System.Drawing.Color.White
        Me.LabFecha.Location = New System.Drawing.Point(93, 34)
        Me.LabFecha.Name = "LabFecha"
        Me.LabFecha.Size = New System.Drawing.Size(232, 34)
        Me.LabFecha.TabIndex = 15
        Me.LabFecha.Tag = "0"
        Me.LabFecha.Text = "FECHA ASIENTO"
        Me.LabFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 280)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Notas"
        '
        'TexNotas
        '
        Me.TexNotas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexNotas.Location = New System.Drawing.Point(14, 299)
        Me.TexNotas.Multiline = True
        Me.TexNotas.Name = "TexNotas"
        Me.TexNotas.Size = New System.Drawing.Size(395, 103)
        Me.TexNotas.TabIndex = 1
        '
        'LabelFormaTitulo
        '
        Me.LabelFormaTitulo.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelFormaTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFormaTitulo.ForeColor = System.Drawing.Color.White
        Me.LabelFormaTitulo.Location = New System.Drawing.Point(0, -1)
        Me.LabelFormaTitulo.Name = "LabelFormaTitulo"
        Me.LabelFormaTitulo.Size = New System.Drawing.Size(423, 26)
        Me.LabelFormaTitulo.TabIndex = 8
        Me.LabelFormaTitulo.Tag = "0"
        Me.LabelFormaTitulo.Text = "EFECTIVO"
        Me.LabelFormaTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComAceptarOperacion
        '
        Me.ComAceptarOperacion.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ComAceptarOperacion.FlatAppearance.BorderSize = 0
        Me.ComAceptarOperacion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComAceptarOperacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComAceptarOperacion.Location = New System.Drawing.Point(14, 409)
        Me.ComAceptarOperacion.Margin = New System.Windows.Forms.Padding(4)
        Me.ComAceptarOperacion.Name = "ComAceptarOperacion"
        Me.ComAceptarOperacion.Padding = New System.Windows.Forms.Padding(4)
        Me.ComAceptarOperacion.Size = New System.Drawing.Size(395, 52)
        Me.ComAceptarOperacion.TabIndex = 7
        Me.ComAceptarOperacion.TabStop = False
        Me.ComAceptarOperacion.Text = "A  C  E  P  T  A  R"
        Me.ComAceptarOperacion.UseVisualStyleBackColor = False
        '
        'LabelCambioLeyenda
        '
        Me.LabelCambioLeyenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCambioLeyenda.Location = New System.Drawing.Point(11, 254)
        Me.LabelCambioLeyenda.Name = "LabelCambioLeyenda"
        Me.LabelCambioLeyenda.Size = New System.Drawing.Size(171, 16)
        Me.LabelCambioLeyenda.TabIndex = 5
        Me.LabelCambioLeyenda.Text = "CAMBIO"
        Me.LabelCambioLeyenda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabFraseSuministrado
        '
        Me.LabFraseSuministrado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabFraseSuministrado.Location = New System.Drawing.Point(14, 208)
        Me.LabFraseSuministrado.Name = "LabFraseSuministrado"
        Me.LabFraseSuministrado.Size = New System.Drawing.Size(168, 19)
        Me.LabFraseSuministrado.TabIndex = 4
        Me.LabFraseSuministrado.Text = "SUMINISTRADO"
        Me.LabFraseSuministrado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexEntregado
        '
        Me.TexEntregado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexEntregado.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexEntregado.Location = New System.Drawing.Point(188, 197)
        Me.TexEntregado.Name = "TexEntregado"
        Me.TexEntregado.Size = New System.Drawing.Size(184, 44)
        Me.TexEntregado.TabIndex = 0
        Me.TexEntregado.Text = "0"
        Me.TexEntregado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelMovimientos
        '
        Me.PanelMovimientos.Controls.Add(Me.ButtonModificarForma)
        Me.PanelMovimientos.Controls.Add(Me.BtnBorrarFila)
        Me.PanelMovimientos.Controls.Add(Me.DGV)
        Me.PanelMovimientos.Controls.Add(Me.LabRealizados)
        Me.PanelMovimientos.Location = New System.Drawing.Point(12, 109)
        Me.PanelMovimientos.Name = "PanelMovimientos"
        Me.PanelMovimientos.Size = New System.Drawing.Size(507, 193)
        Me.PanelMovimientos.TabIndex = 87
        '
        'ButtonModificarForma
        '
        Me.ButtonModificarForma.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonModificarForma.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonModificarForma.FlatAppearance.BorderSize = 0
        Me.ButtonModificarForma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonModificarForma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonModificarForma.ForeColor = System.Drawing.Color.Blue
        Me.ButtonModificarForma.Location = New System.Drawing.Point(222, 160)
        Me.ButtonModificarForma.Name = "ButtonModificarForma"
        Me.ButtonModificarForma.Size = New System.Drawing.Size(157, 23)
        Me.ButtonModificarForma.TabIndex = 63
        Me.ButtonModificarForma.Text = "Modificar forma"
        Me.ButtonModificarForma.UseVisualStyleBackColor = False
        '
        'BtnBorrarFila
        '
        Me.BtnBorrarFila.BackColor = System.Drawing.SystemColors.Control
        Me.BtnBorrarFila.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBorrarFila.FlatAppearance.BorderSize = 0
        Me.BtnBorrarFila.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBorrarFila.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBorrarFila.ForeColor = System.Drawing.Color.Blue
        Me.BtnBorrarFila.Location = New System.Drawing.Point(385, 160)
        Me.BtnBorrarFila.Name = "BtnBorrarFila"
        Me.BtnBorrarFila.Size = New System.Drawing.Size(114, 23)
        Me.BtnBorrarFila.TabIndex = 62
        Me.BtnBorrarFila.Text = "Borrar asiento"
        Me.BtnBorrarFila.UseVisualStyleBackColor = False
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(2, 30)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(504, 124)
        Me.DGV.TabIndex = 54
        '
        'LabRealizados
        '
        Me.LabRealizados.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabRealizados.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabRealizados.ForeColor = System.Drawing.Color.White
        Me.LabRealizados.Location = New System.Drawing.Point(1, 3)
        Me.LabRealizados.Name = "LabRealizados"
        Me.LabRealizados.Size = New System.Drawing.Size(504, 24)
        Me.LabRealizados.TabIndex = 61
        Me.LabRealizados.Text = "ASIENTOS CONTABLES"
        Me.LabRealizados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelImportePendiente
        '
        Me.LabelImportePendiente.BackColor = System.Drawing.Color.White
        Me.LabelImportePendiente.Font = New System.Drawing.Font("Courier New", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelImportePendiente.Location = New System.Drawing.Point(229, 62)
        Me.LabelImportePendiente.Name = "LabelImportePendiente"
        Me.LabelImportePendiente.Size = New System.Drawing.Size(239, 33)
        Me.LabelImportePendiente.TabIndex = 84
        Me.LabelImportePendiente.Tag = "0"
        Me.LabelImportePendiente.Text = "000.000.000,00"
        Me.LabelImportePendiente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelImporteTotal
        '
        Me.LabelImporteTotal.BackColor = System.Drawing.Color.White
        Me.LabelImporteTotal.Font = New System.Drawing.Font("Courier New", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelImporteTotal.Location = New System.Drawing.Point(229, 19)
        Me.LabelImporteTotal.Name = "LabelImporteTotal"
        Me.LabelImporteTotal.Size = New System.Drawing.Size(239, 33)
        Me.LabelImporteTotal.TabIndex = 83
        Me.LabelImporteTotal.Tag = "0"
        Me.LabelImporteTotal.Text = "000.000.000,00"
        Me.LabelImporteTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(70, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 29)
        Me.Label2.TabIndex = 82
        Me.Label2.Text = "PENDIENTE"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(70, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 29)
        Me.Label1.TabIndex = 81
        Me.Label1.Text = "TOTAL"
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancelar.FlatAppearance.BorderSize = 0
        Me.ButtonCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancelar.Image = CType(resources.GetObject("ButtonCancelar.Image"), System.Drawing.Image)
        Me.ButtonCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCancelar.Location = New System.Drawing.Point(366, 445)
        Me.ButtonCancelar.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Padding = New System.Windows.Forms.Padding(4)
        Me.ButtonCancelar.Size = New System.Drawing.Size(157, 52)
        Me.ButtonCancelar.TabIndex = 85
        Me.ButtonCancelar.Text = "Cerrar"
        Me.ButtonCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCancelar.UseVisualStyleBackColor = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 699)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(970, 26)
        Me.LabelMensajin.TabIndex = 91
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'PanelReutilizar
        '
        Me.PanelReutilizar.BackColor = System.Drawing.Color.White
        Me.PanelReutilizar.Controls.Add(Me.Label10)
        Me.PanelReutilizar.Controls.Add(Me.ListViewCierresReutilizar)
        Me.PanelReutilizar.Controls.Add(Me.ButtonCancelarReutilizar)
        Me.PanelReutilizar.Controls.Add(Me.ButtonUsarCierre)
        Me.PanelReutilizar.Controls.Add(Me.Label9)
        Me.PanelReutilizar.Location = New System.Drawing.Point(355, 516)
        Me.PanelReutilizar.Name = "PanelReutilizar"
        Me.PanelReutilizar.Size = New System.Drawing.Size(423, 476)
        Me.PanelReutilizar.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(106, 134)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(142, 20)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Cierres disponibles"
        '
        'ListViewCierresReutilizar
        '
        Me.ListViewCierresReutilizar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.id, Me.fecha})
        Me.ListViewCierresReutilizar.FullRowSelect = True
        Me.ListViewCierresReutilizar.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewCierresReutilizar.Location = New System.Drawing.Point(106, 161)
        Me.ListViewCierresReutilizar.MultiSelect = False
        Me.ListViewCierresReutilizar.Name = "ListViewCierresReutilizar"
        Me.ListViewCierresReutilizar.Size = New System.Drawing.Size(220, 143)
        Me.ListViewCierresReutilizar.TabIndex = 3
        Me.ListViewCierresReutilizar.UseCompatibleStateImageBehavior = False
        Me.ListViewCierresReutilizar.View = System.Windows.Forms.View.Details
        '
        'id
        '
        Me.id.Text = "ID"
        '
        'fecha
        '
        Me.fecha.Text = "FECHA"
        Me.fecha.Width = 120
        '
        'ButtonCancelarReutilizar
        '
        Me.ButtonCancelarReutilizar.Location = New System.Drawing.Point(170, 316)
        Me.ButtonCancelarReutilizar.Name = "ButtonCancelarReutilizar"
        Me.ButtonCancelarReutilizar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelarReutilizar.TabIndex = 2
        Me.ButtonCancelarReutilizar.Text = "Cancelar"
        Me.ButtonCancelarReutilizar.UseVisualStyleBackColor = True
        '
        'ButtonUsarCierre
        '
        Me.ButtonUsarCierre.Location = New System.Drawing.Point(251, 316)
        Me.ButtonUsarCierre.Name = "ButtonUsarCierre"
        Me.ButtonUsarCierre.Size = New System.Drawing.Size(75, 23)
        Me.ButtonUsarCierre.TabIndex = 1
        Me.ButtonUsarCierre.Text = "Reutilizar"
        Me.ButtonUsarCierre.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(22, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(139, 24)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Reutilizar cierre"
        '
        'FormCobrosPagos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 725)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.PanelReutilizar)
        Me.Controls.Add(Me.PanelModificarForma)
        Me.Controls.Add(Me.PanFecha)
        Me.Controls.Add(Me.PanForma)
        Me.Controls.Add(Me.PanelMovimientos)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.LabelImportePendiente)
        Me.Controls.Add(Me.LabelImporteTotal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCobrosPagos"
        Me.Text = "FormCobrosPagos"
        Me.PanelModificarForma.ResumeLayout(False)
        Me.PanelModificarForma.PerformLayout()
        Me.PanFecha.ResumeLayout(False)
        Me.PanFecha.PerformLayout()
        Me.PanForma.ResumeLayout(False)
        Me.PanForma.PerformLayout()
        Me.PanelMovimientos.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelReutilizar.ResumeLayout(False)
        Me.PanelReutilizar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelModificarForma As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ButtonAceptarModificarAsiento As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelarModificarAsiento As System.Windows.Forms.Button
    Friend WithEvents ComboBoxFormaModificar As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAsientoNotas As System.Windows.Forms.Label
    Friend WithEvents LabelAsientoImporte As System.Windows.Forms.Label
    Friend WithEvents LabelAsientoFecha As System.Windows.Forms.Label
    Friend WithEvents PanFecha As System.Windows.Forms.Panel
    Friend WithEvents LabFechaSel As System.Windows.Forms.Label
    Friend WithEvents BtnCancelarFecha As System.Windows.Forms.Button
    Friend WithEvents BtnAceptarFecha As System.Windows.Forms.Button
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents PanForma As System.Windows.Forms.Panel
    Friend WithEvents LabelCambio As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabImportePendiente As System.Windows.Forms.Label
    Friend WithEvents LabFecha As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TexNotas As System.Windows.Forms.TextBox
    Friend WithEvents LabelFormaTitulo As System.Windows.Forms.Label
    Friend WithEvents ComAceptarOperacion As System.Windows.Forms.Button
    Friend WithEvents LabelCambioLeyenda As System.Windows.Forms.Label
    Friend WithEvents LabFraseSuministrado As System.Windows.Forms.Label
    Friend WithEvents TexEntregado As System.Windows.Forms.TextBox
    Friend WithEvents PanelMovimientos As System.Windows.Forms.Panel
    Friend WithEvents ButtonModificarForma As System.Windows.Forms.Button
    Friend WithEvents BtnBorrarFila As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents LabRealizados As System.Windows.Forms.Label
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents LabelImportePendiente As System.Windows.Forms.Label
    Friend WithEvents LabelImporteTotal As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelForma As System.Windows.Forms.Label
    Friend WithEvents ComboBoxForma As System.Windows.Forms.ComboBox
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PanelReutilizar As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancelarReutilizar As System.Windows.Forms.Button
    Friend WithEvents ButtonUsarCierre As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ListViewCierresReutilizar As System.Windows.Forms.ListView
    Friend WithEvents id As System.Windows.Forms.ColumnHeader
    Friend WithEvents fecha As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
