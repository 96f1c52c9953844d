Partial Class FormOdontograma
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOdontograma))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelTitulo = New System.Windows.Forms.Panel()
        Me.LabelAlertas = New System.Windows.Forms.Label()
        Me.LabelTitular = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.PanelFases = New System.Windows.Forms.Panel()
        Me.ButtonBuscarTratamiento = New System.Windows.Forms.Button()
        Me.TextBoxBuscar = New System.Windows.Forms.TextBox()
        Me.CheInfantil = New System.Windows.Forms.CheckBox()
        Me.CheFaseTodas = New System.Windows.Forms.CheckBox()
        Me.CheFase4 = New System.Windows.Forms.CheckBox()
        Me.CheFase3 = New System.Windows.Forms.CheckBox()
        Me.CheFase2 = New System.Windows.Forms.CheckBox()
        Me.CheFase1 = New System.Windows.Forms.CheckBox()
        Me.LabelFaseSeleccionada = New System.Windows.Forms.Label()
        Me.LabelTratamiento = New System.Windows.Forms.Label()
        Me.ButtonSeleccionarTratamiento = New System.Windows.Forms.Button()
        Me.PicO = New System.Windows.Forms.PictureBox()
        Me.PicOinfantil = New System.Windows.Forms.PictureBox()
        Me.PanCambioFaseDGV = New System.Windows.Forms.Panel()
        Me.BtnCambioF4 = New System.Windows.Forms.Button()
        Me.BtnCambioF3 = New System.Windows.Forms.Button()
        Me.BtnCambioF2 = New System.Windows.Forms.Button()
        Me.BtnCambioF1 = New System.Windows.Forms.Button()
        Me.BBtnCambioFcancelar = New System.Windows.Forms.Button()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.ButtonFiltrarPorTratamiento = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxFiltrarTrata = New System.Windows.Forms.TextBox()
        Me.BtnAmpliarDGV = New System.Windows.Forms.Button()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.BtnPaciente = New System.Windows.Forms.Button()
        Me.BtnRecetas = New System.Windows.Forms.Button()
        Me.BtnFacturar = New System.Windows.Forms.Button()
        Me.BtnPresupuestar = New System.Windows.Forms.Button()
        Me.BtnBorrar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.PanDiente3X = New System.Windows.Forms.Panel()
        Me.PicD3X = New System.Windows.Forms.PictureBox()
        Me.LabNumPieza = New System.Windows.Forms.Label()
        Me.BtnAceptarPic3X = New System.Windows.Forms.Button()
        Me.BtnCerrarPic3X = New System.Windows.Forms.Button()
        Me.panBoca = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheCuad3 = New System.Windows.Forms.CheckBox()
        Me.CheCuad4 = New System.Windows.Forms.CheckBox()
        Me.CheCuad2 = New System.Windows.Forms.CheckBox()
        Me.CheCuad1 = New System.Windows.Forms.CheckBox()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PicD3Xcolor = New System.Windows.Forms.PictureBox()
        Me.DgvTratamientos = New System.Windows.Forms.DataGridView()
        Me.PanelTratamientos = New System.Windows.Forms.Panel()
        Me.ButtonCancelaPanelTratamiento = New System.Windows.Forms.Button()
        Me.PanCuad = New System.Windows.Forms.Panel()
        Me.LabTttuloCuad = New System.Windows.Forms.Label()
        Me.BtnAceptarCuad = New System.Windows.Forms.Button()
        Me.BtnCancelarCuad = New System.Windows.Forms.Button()
        Me.PicCuadrantes = New System.Windows.Forms.PictureBox()
        Me.CmbPieza = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.TimerAlertas = New System.Windows.Forms.Timer(Me.components)
        Me.PanelTitulo.SuspendLayout()
        Me.PanelFases.SuspendLayout()
        CType(Me.PicO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicOinfantil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanCambioFaseDGV.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanDiente3X.SuspendLayout()
        CType(Me.PicD3X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicD3Xcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvTratamientos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTratamientos.SuspendLayout()
        Me.PanCuad.SuspendLayout()
        CType(Me.PicCuadrantes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelTitulo
        '
        Me.PanelTitulo.Controls.Add(Me.LabelAlertas)
        Me.PanelTitulo.Controls.Add(Me.LabelTitular)
        Me.PanelTitulo.Controls.Add(Me.LabelPaciente)
        Me.PanelTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTitulo.Location = New System.Drawing.Point(0, 0)
        Me.PanelTitulo.Name = "PanelTitulo"
        Me.PanelTitulo.Size = New System.Drawing.Size(1092, 32)
        Me.PanelTitulo.TabIndex = 0
        '
        'LabelAlertas
        '
        Me.LabelAlertas.AutoSize = True
        Me.LabelAlertas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAlertas.Location = New System.Drawing.Point(124, 7)
        Me.LabelAlertas.Name = "LabelAlertas"
        Me.LabelAlertas.Size = New System.Drawing.Size(122, 20)
        Me.LabelAlertas.TabIndex = 2
        Me.LabelAlertas.Text = "[SIN ALERTAS]"
        '
        'LabelTitular
        '
        Me.LabelTitular.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitular.Location = New System.Drawing.Point(841, 7)
        Me.LabelTitular.Name = "LabelTitular"
        Me.LabelTitular.Size = New System.Drawing.Size(225, 20)
        Me.LabelTitular.TabIndex = 1
        Me.LabelTitular.Text = "LabelTitular"
        Me.LabelTitular.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPaciente.Location = New System.Drawing.Point(8, 7)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(110, 20)
        Me.LabelPaciente.TabIndex = 0
        Me.LabelPaciente.Text = "LabelPaciente"
        '
        'PanelFases
        '
        Me.PanelFases.Controls.Add(Me.ButtonBuscarTratamiento)
        Me.PanelFases.Controls.Add(Me.TextBoxBuscar)
        Me.PanelFases.Controls.Add(Me.CheInfantil)
        Me.PanelFases.Controls.Add(Me.CheFaseTodas)
        Me.PanelFases.Controls.Add(Me.CheFase4)
        Me.PanelFases.Controls.Add(Me.CheFase3)
        Me.PanelFases.Controls.Add(Me.CheFase2)
        Me.PanelFases.Controls.Add(Me.CheFase1)
        Me.PanelFases.Controls.Add(Me.LabelFaseSeleccionada)
        Me.PanelFases.Controls.Add(Me.LabelTratamiento)
        Me.PanelFases.Controls.Add(Me.ButtonSeleccionarTratamiento)
        Me.PanelFases.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFases.Location = New System.Drawing.Point(0, 32)
        Me.PanelFases.Name = "PanelFases"
        Me.PanelFases.Size = New System.Drawing.Size(1092, 50)
        Me.PanelFases.TabIndex = 1
        '
        'ButtonBuscarTratamiento
        '
        Me.ButtonBuscarTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonBuscarTratamiento.Image = My.Resources.Resources.lupa16x16
        Me.ButtonBuscarTratamiento.Location = New System.Drawing.Point(555, 19)
        Me.ButtonBuscarTratamiento.Name = "ButtonBuscarTratamiento"
        Me.ButtonBuscarTratamiento.Size = New System.Drawing.Size(26, 25)
        Me.ButtonBuscarTratamiento.TabIndex = 110
        Me.ButtonBuscarTratamiento.UseVisualStyleBackColor = False
        '
        'TextBoxBuscar
        '
        Me.TextBoxBuscar.Location = New System.Drawing.Point(142, 26)
        Me.TextBoxBuscar.Name = "TextBoxBuscar"
        Me.TextBoxBuscar.Size = New System.Drawing.Size(407, 20)
        Me.TextBoxBuscar.TabIndex = 75
        '
        'CheInfantil
        '
        Me.CheInfantil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheInfantil.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheInfantil.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheInfantil.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CheInfantil.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheInfantil.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheInfantil.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheInfantil.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheInfantil.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheInfantil.Location = New System.Drawing.Point(774, 8)
        Me.CheInfantil.Name = "CheInfantil"
        Me.CheInfantil.Size = New System.Drawing.Size(90, 32)
        Me.CheInfantil.TabIndex = 74
        Me.CheInfantil.Text = "INFANTIL"
        Me.CheInfantil.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheInfantil.UseVisualStyleBackColor = False
        '
        'CheFaseTodas
        '
        Me.CheFaseTodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheFaseTodas.BackColor = System.Drawing.Color.Silver
        Me.CheFaseTodas.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheFaseTodas.Checked = True
        Me.CheFaseTodas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheFaseTodas.FlatAppearance.BorderSize = 2
        Me.CheFaseTodas.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheFaseTodas.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheFaseTodas.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheFaseTodas.Location = New System.Drawing.Point(870, 8)
        Me.CheFaseTodas.Name = "CheFaseTodas"
        Me.CheFaseTodas.Size = New System.Drawing.Size(32, 32)
        Me.CheFaseTodas.TabIndex = 73
        Me.CheFaseTodas.UseVisualStyleBackColor = False
        '
        'CheFase4
        '
        Me.CheFase4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheFase4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.CheFase4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheFase4.Checked = True
        Me.CheFase4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheFase4.FlatAppearance.BorderSize = 0
        Me.CheFase4.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheFase4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheFase4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheFase4.Location = New System.Drawing.Point(1051, 8)
        Me.CheFase4.Name = "CheFase4"
        Me.CheFase4.Size = New System.Drawing.Size(32, 32)
        Me.CheFase4.TabIndex = 72
        Me.CheFase4.UseVisualStyleBackColor = False
        '
        'CheFase3
        '
        Me.CheFase3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheFase3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheFase3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheFase3.Checked = True
        Me.CheFase3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheFase3.FlatAppearance.BorderSize = 2
        Me.CheFase3.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheFase3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheFase3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheFase3.Location = New System.Drawing.Point(1006, 8)
        Me.CheFase3.Name = "CheFase3"
        Me.CheFase3.Size = New System.Drawing.Size(32, 32)
        Me.CheFase3.TabIndex = 71
        Me.CheFase3.UseVisualStyleBackColor = False
        '
        'CheFase2
        '
        Me.CheFase2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheFase2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheFase2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheFase2.Checked = True
        Me.CheFase2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheFase2.FlatAppearance.BorderSize = 2
        Me.CheFase2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheFase2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheFase2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheFase2.Location = New System.Drawing.Point(961, 8)
        Me.CheFase2.Name = "CheFase2"
        Me.CheFase2.Size = New System.Drawing.Size(32, 32)
        Me.CheFase2.TabIndex = 70
        Me.CheFase2.UseVisualStyleBackColor = False
        '
        'CheFase1
        '
        Me.CheFase1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheFase1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheFase1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheFase1.Checked = True
        Me.CheFase1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheFase1.FlatAppearance.BorderSize = 2
        Me.CheFase1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheFase1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheFase1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheFase1.Location = New System.Drawing.Point(916, 8)
        Me.CheFase1.Name = "CheFase1"
        Me.CheFase1.Size = New System.Drawing.Size(32, 32)
        Me.CheFase1.TabIndex = 69
        Me.CheFase1.UseVisualStyleBackColor = False
        '
        'LabelFaseSeleccionada
        '
        Me.LabelFaseSeleccionada.BackColor = System.Drawing.Color.Silver
        Me.LabelFaseSeleccionada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelFaseSeleccionada.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFaseSeleccionada.ForeColor = System.Drawing.Color.White
        Me.LabelFaseSeleccionada.Location = New System.Drawing.Point(94, 5)
        Me.LabelFaseSeleccionada.Name = "LabelFaseSeleccionada"
        Me.LabelFaseSeleccionada.Size = New System.Drawing.Size(42, 42)
        Me.LabelFaseSeleccionada.TabIndex = 2
        Me.LabelFaseSeleccionada.Text = "0"
        Me.LabelFaseSeleccionada.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelTratamiento
        '
        Me.LabelTratamiento.AutoSize = True
        Me.LabelTratamiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTratamiento.Location = New System.Drawing.Point(142, 5)
        Me.LabelTratamiento.Name = "LabelTratamiento"
        Me.LabelTratamiento.Size = New System.Drawing.Size(133, 20)
        Me.LabelTratamiento.TabIndex = 1
        Me.LabelTratamiento.Text = "LabelTratamiento"
        '
        'ButtonSeleccionarTratamiento
        '
        Me.ButtonSeleccionarTratamiento.Location = New System.Drawing.Point(13, 17)
        Me.ButtonSeleccionarTratamiento.Name = "ButtonSeleccionarTratamiento"
        Me.ButtonSeleccionarTratamiento.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSeleccionarTratamiento.TabIndex = 0
        Me.ButtonSeleccionarTratamiento.Text = "Tratamiento"
        Me.ButtonSeleccionarTratamiento.UseVisualStyleBackColor = True
        '
        'PicO
        '
        Me.PicO.BackColor = System.Drawing.Color.White
        Me.PicO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicO.Image = My.Resources.Resources.OdontogramaSin
        Me.PicO.Location = New System.Drawing.Point(9, 84)
        Me.PicO.Name = "PicO"
        Me.PicO.Size = New System.Drawing.Size(1074, 390)
        Me.PicO.TabIndex = 3
        Me.PicO.TabStop = False
        '
        'PicOinfantil
        '
        Me.PicOinfantil.BackColor = System.Drawing.Color.White
        Me.PicOinfantil.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicOinfantil.Image = My.Resources.Resources.OdontogramaSinInfantil
        Me.PicOinfantil.Location = New System.Drawing.Point(1080, 104)
        Me.PicOinfantil.Name = "PicOinfantil"
        Me.PicOinfantil.Size = New System.Drawing.Size(1074, 390)
        Me.PicOinfantil.TabIndex = 70
        Me.PicOinfantil.TabStop = False
        Me.PicOinfantil.Visible = False
        '
        'PanCambioFaseDGV
        '
        Me.PanCambioFaseDGV.BackColor = System.Drawing.Color.Gray
        Me.PanCambioFaseDGV.Controls.Add(Me.BtnCambioF4)
        Me.PanCambioFaseDGV.Controls.Add(Me.BtnCambioF3)
        Me.PanCambioFaseDGV.Controls.Add(Me.BtnCambioF2)
        Me.PanCambioFaseDGV.Controls.Add(Me.BtnCambioF1)
        Me.PanCambioFaseDGV.Controls.Add(Me.BBtnCambioFcancelar)
        Me.PanCambioFaseDGV.Location = New System.Drawing.Point(1080, 500)
        Me.PanCambioFaseDGV.Name = "PanCambioFaseDGV"
        Me.PanCambioFaseDGV.Size = New System.Drawing.Size(260, 50)
        Me.PanCambioFaseDGV.TabIndex = 71
        Me.PanCambioFaseDGV.Visible = False
        '
        'BtnCambioF4
        '
        Me.BtnCambioF4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.BtnCambioF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCambioF4.ForeColor = System.Drawing.Color.White
        Me.BtnCambioF4.Location = New System.Drawing.Point(141, 4)
        Me.BtnCambioF4.Name = "BtnCambioF4"
        Me.BtnCambioF4.Size = New System.Drawing.Size(42, 42)
        Me.BtnCambioF4.TabIndex = 33
        Me.BtnCambioF4.TabStop = False
        Me.BtnCambioF4.Tag = "4"
        Me.BtnCambioF4.Text = "4"
        Me.BtnCambioF4.UseVisualStyleBackColor = False
        '
        'BtnCambioF3
        '
        Me.BtnCambioF3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnCambioF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCambioF3.ForeColor = System.Drawing.Color.White
        Me.BtnCambioF3.Location = New System.Drawing.Point(93, 4)
        Me.BtnCambioF3.Name = "BtnCambioF3"
        Me.BtnCambioF3.Size = New System.Drawing.Size(42, 42)
        Me.BtnCambioF3.TabIndex = 32
        Me.BtnCambioF3.TabStop = False
        Me.BtnCambioF3.Tag = "3"
        Me.BtnCambioF3.Text = "3"
        Me.BtnCambioF3.UseVisualStyleBackColor = False
        '
        'BtnCambioF2
        '
        Me.BtnCambioF2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnCambioF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCambioF2.ForeColor = System.Drawing.Color.White
        Me.BtnCambioF2.Location = New System.Drawing.Point(48, 4)
        Me.BtnCambioF2.Name = "BtnCambioF2"
        Me.BtnCambioF2.Size = New System.Drawing.Size(42, 42)
        Me.BtnCambioF2.TabIndex = 31
        Me.BtnCambioF2.TabStop = False
        Me.BtnCambioF2.Tag = "2"
        Me.BtnCambioF2.Text = "2"
        Me.BtnCambioF2.UseVisualStyleBackColor = False
        '
        'BtnCambioF1
        '
        Me.BtnCambioF1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnCambioF1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCambioF1.ForeColor = System.Drawing.Color.White
        Me.BtnCambioF1.Location = New System.Drawing.Point(3, 4)
        Me.BtnCambioF1.Name = "BtnCambioF1"
        Me.BtnCambioF1.Size = New System.Drawing.Size(42, 42)
        Me.BtnCambioF1.TabIndex = 30
        Me.BtnCambioF1.TabStop = False
        Me.BtnCambioF1.Tag = "1"
        Me.BtnCambioF1.Text = "1"
        Me.BtnCambioF1.UseVisualStyleBackColor = False
        '
        'BBtnCambioFcancelar
        '
        Me.BBtnCambioFcancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BBtnCambioFcancelar.FlatAppearance.BorderSize = 0
        Me.BBtnCambioFcancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BBtnCambioFcancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BBtnCambioFcancelar.ForeColor = System.Drawing.Color.Maroon
        Me.BBtnCambioFcancelar.Image = CType(resources.GetObject("BBtnCambioFcancelar.Image"), System.Drawing.Image)
        Me.BBtnCambioFcancelar.Location = New System.Drawing.Point(204, 7)
        Me.BBtnCambioFcancelar.Name = "BBtnCambioFcancelar"
        Me.BBtnCambioFcancelar.Size = New System.Drawing.Size(48, 36)
        Me.BBtnCambioFcancelar.TabIndex = 28
        Me.BBtnCambioFcancelar.TabStop = False
        Me.BBtnCambioFcancelar.UseVisualStyleBackColor = False
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.ButtonFiltrarPorTratamiento)
        Me.PanelDown.Controls.Add(Me.Label1)
        Me.PanelDown.Controls.Add(Me.TextBoxFiltrarTrata)
        Me.PanelDown.Controls.Add(Me.BtnAmpliarDGV)
        Me.PanelDown.Controls.Add(Me.BtnImprimir)
        Me.PanelDown.Controls.Add(Me.BtnPaciente)
        Me.PanelDown.Controls.Add(Me.BtnRecetas)
        Me.PanelDown.Controls.Add(Me.BtnFacturar)
        Me.PanelDown.Controls.Add(Me.BtnPresupuestar)
        Me.PanelDown.Controls.Add(Me.BtnBorrar)
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 648)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(1092, 82)
        Me.PanelDown.TabIndex = 72
        '
        'ButtonFiltrarPorTratamiento
        '
        Me.ButtonFiltrarPorTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonFiltrarPorTratamiento.Image = My.Resources.Resources.lupa16x16
        Me.ButtonFiltrarPorTratamiento.Location = New System.Drawing.Point(845, 25)
        Me.ButtonFiltrarPorTratamiento.Name = "ButtonFiltrarPorTratamiento"
        Me.ButtonFiltrarPorTratamiento.Size = New System.Drawing.Size(26, 25)
        Me.ButtonFiltrarPorTratamiento.TabIndex = 137
        Me.ButtonFiltrarPorTratamiento.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(551, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 135
        Me.Label1.Text = "Filtrar por tratamiento"
        '
        'TextBoxFiltrarTrata
        '
        Me.TextBoxFiltrarTrata.Location = New System.Drawing.Point(548, 28)
        Me.TextBoxFiltrarTrata.Name = "TextBoxFiltrarTrata"
        Me.TextBoxFiltrarTrata.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxFiltrarTrata.TabIndex = 136
        '
        'BtnAmpliarDGV
        '
        Me.BtnAmpliarDGV.FlatAppearance.BorderSize = 0
        Me.BtnAmpliarDGV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAmpliarDGV.Image = CType(resources.GetObject("BtnAmpliarDGV.Image"), System.Drawing.Image)
        Me.BtnAmpliarDGV.Location = New System.Drawing.Point(69, 9)
        Me.BtnAmpliarDGV.Name = "BtnAmpliarDGV"
        Me.BtnAmpliarDGV.Size = New System.Drawing.Size(40, 40)
        Me.BtnAmpliarDGV.TabIndex = 134
        Me.ToolTip1.SetToolTip(Me.BtnAmpliarDGV, "Ampliar/Reducir rejilla tratamientos")
        Me.BtnAmpliarDGV.UseVisualStyleBackColor = True
        '
        'BtnImprimir
        '
        Me.BtnImprimir.FlatAppearance.BorderSize = 0
        Me.BtnImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimir.ForeColor = System.Drawing.Color.White
        Me.BtnImprimir.Image = CType(resources.GetObject("BtnImprimir.Image"), System.Drawing.Image)
        Me.BtnImprimir.Location = New System.Drawing.Point(1042, 9)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(40, 40)
        Me.BtnImprimir.TabIndex = 133
        Me.ToolTip1.SetToolTip(Me.BtnImprimir, "Imprimir")
        Me.BtnImprimir.UseVisualStyleBackColor = True
        '
        'BtnPaciente
        '
        Me.BtnPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnPaciente.FlatAppearance.BorderSize = 0
        Me.BtnPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPaciente.Image = My.Resources.Resources.FichaCliente
        Me.BtnPaciente.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnPaciente.Location = New System.Drawing.Point(990, 9)
        Me.BtnPaciente.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPaciente.Name = "BtnPaciente"
        Me.BtnPaciente.Size = New System.Drawing.Size(42, 42)
        Me.BtnPaciente.TabIndex = 132
        Me.BtnPaciente.TabStop = False
        Me.BtnPaciente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnPaciente, "Ficha paciente")
        Me.BtnPaciente.UseVisualStyleBackColor = False
        '
        'BtnRecetas
        '
        Me.BtnRecetas.FlatAppearance.BorderSize = 0
        Me.BtnRecetas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRecetas.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRecetas.ForeColor = System.Drawing.Color.White
        Me.BtnRecetas.Image = CType(resources.GetObject("BtnRecetas.Image"), System.Drawing.Image)
        Me.BtnRecetas.Location = New System.Drawing.Point(940, 9)
        Me.BtnRecetas.Name = "BtnRecetas"
        Me.BtnRecetas.Size = New System.Drawing.Size(40, 40)
        Me.BtnRecetas.TabIndex = 131
        Me.ToolTip1.SetToolTip(Me.BtnRecetas, "Recetar")
        Me.BtnRecetas.UseVisualStyleBackColor = True
        '
        'BtnFacturar
        '
        Me.BtnFacturar.FlatAppearance.BorderSize = 0
        Me.BtnFacturar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFacturar.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFacturar.ForeColor = System.Drawing.Color.Gainsboro
        Me.BtnFacturar.Location = New System.Drawing.Point(183, 9)
        Me.BtnFacturar.Name = "BtnFacturar"
        Me.BtnFacturar.Size = New System.Drawing.Size(40, 40)
        Me.BtnFacturar.TabIndex = 130
        Me.BtnFacturar.Text = "F"
        Me.ToolTip1.SetToolTip(Me.BtnFacturar, "Factura")
        Me.BtnFacturar.UseVisualStyleBackColor = False
        '
        'BtnPresupuestar
        '
        Me.BtnPresupuestar.FlatAppearance.BorderSize = 0
        Me.BtnPresupuestar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPresupuestar.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPresupuestar.ForeColor = System.Drawing.Color.Gainsboro
        Me.BtnPresupuestar.Location = New System.Drawing.Point(126, 9)
        Me.BtnPresupuestar.Name = "BtnPresupuestar"
        Me.BtnPresupuestar.Size = New System.Drawing.Size(40, 40)
        Me.BtnPresupuestar.TabIndex = 128
        Me.BtnPresupuestar.Text = "P"
        Me.ToolTip1.SetToolTip(Me.BtnPresupuestar, "Presupuesto")
        Me.BtnPresupuestar.UseVisualStyleBackColor = False
        '
        'BtnBorrar
        '
        Me.BtnBorrar.FlatAppearance.BorderSize = 0
        Me.BtnBorrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBorrar.Image = CType(resources.GetObject("BtnBorrar.Image"), System.Drawing.Image)
        Me.BtnBorrar.Location = New System.Drawing.Point(12, 9)
        Me.BtnBorrar.Name = "BtnBorrar"
        Me.BtnBorrar.Size = New System.Drawing.Size(40, 40)
        Me.BtnBorrar.TabIndex = 129
        Me.ToolTip1.SetToolTip(Me.BtnBorrar, "Borrar tratamientos")
        Me.BtnBorrar.UseVisualStyleBackColor = True
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 56)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(1092, 26)
        Me.LabelMensajin.TabIndex = 127
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PaleGreen
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV.EnableHeadersVisualStyles = False
        Me.DGV.Location = New System.Drawing.Point(18, 476)
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.MediumAquamarine
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGV.RowHeadersWidth = 35
        Me.DGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV.Size = New System.Drawing.Size(314, 166)
        Me.DGV.TabIndex = 73
        '
        'PanDiente3X
        '
        Me.PanDiente3X.BackColor = System.Drawing.Color.Gray
        Me.PanDiente3X.Controls.Add(Me.PicD3X)
        Me.PanDiente3X.Controls.Add(Me.LabNumPieza)
        Me.PanDiente3X.Controls.Add(Me.BtnAceptarPic3X)
        Me.PanDiente3X.Controls.Add(Me.BtnCerrarPic3X)
        Me.PanDiente3X.Location = New System.Drawing.Point(608, 152)
        Me.PanDiente3X.Name = "PanDiente3X"
        Me.PanDiente3X.Size = New System.Drawing.Size(188, 416)
        Me.PanDiente3X.TabIndex = 74
        Me.PanDiente3X.Visible = False
        '
        'PicD3X
        '
        Me.PicD3X.BackColor = System.Drawing.Color.White
        Me.PicD3X.Location = New System.Drawing.Point(10, 34)
        Me.PicD3X.Name = "PicD3X"
        Me.PicD3X.Size = New System.Drawing.Size(168, 330)
        Me.PicD3X.TabIndex = 24
        Me.PicD3X.TabStop = False
        '
        'LabNumPieza
        '
        Me.LabNumPieza.AutoSize = True
        Me.LabNumPieza.BackColor = System.Drawing.Color.Transparent
        Me.LabNumPieza.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabNumPieza.ForeColor = System.Drawing.Color.Pink
        Me.LabNumPieza.Location = New System.Drawing.Point(10, 4)
        Me.LabNumPieza.Name = "LabNumPieza"
        Me.LabNumPieza.Size = New System.Drawing.Size(38, 25)
        Me.LabNumPieza.TabIndex = 34
        Me.LabNumPieza.Text = "00"
        '
        'BtnAceptarPic3X
        '
        Me.BtnAceptarPic3X.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAceptarPic3X.FlatAppearance.BorderSize = 0
        Me.BtnAceptarPic3X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAceptarPic3X.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAceptarPic3X.ForeColor = System.Drawing.Color.Maroon
        Me.BtnAceptarPic3X.Image = CType(resources.GetObject("BtnAceptarPic3X.Image"), System.Drawing.Image)
        Me.BtnAceptarPic3X.Location = New System.Drawing.Point(130, 370)
        Me.BtnAceptarPic3X.Name = "BtnAceptarPic3X"
        Me.BtnAceptarPic3X.Size = New System.Drawing.Size(48, 36)
        Me.BtnAceptarPic3X.TabIndex = 28
        Me.BtnAceptarPic3X.TabStop = False
        Me.BtnAceptarPic3X.UseVisualStyleBackColor = False
        '
        'BtnCerrarPic3X
        '
        Me.BtnCerrarPic3X.FlatAppearance.BorderSize = 0
        Me.BtnCerrarPic3X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCerrarPic3X.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCerrarPic3X.ForeColor = System.Drawing.Color.Maroon
        Me.BtnCerrarPic3X.Image = CType(resources.GetObject("BtnCerrarPic3X.Image"), System.Drawing.Image)
        Me.BtnCerrarPic3X.Location = New System.Drawing.Point(15, 370)
        Me.BtnCerrarPic3X.Name = "BtnCerrarPic3X"
        Me.BtnCerrarPic3X.Size = New System.Drawing.Size(48, 36)
        Me.BtnCerrarPic3X.TabIndex = 27
        Me.BtnCerrarPic3X.TabStop = False
        Me.BtnCerrarPic3X.UseVisualStyleBackColor = False
        '
        'panBoca
        '
        Me.panBoca.Location = New System.Drawing.Point(12, 432)
        Me.panBoca.Name = "panBoca"
        Me.panBoca.Size = New System.Drawing.Size(528, 40)
        Me.panBoca.TabIndex = 75
        '
        'CheCuad3
        '
        Me.CheCuad3.BackColor = System.Drawing.Color.White
        Me.CheCuad3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheCuad3.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheCuad3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheCuad3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheCuad3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheCuad3.Location = New System.Drawing.Point(152, 122)
        Me.CheCuad3.Name = "CheCuad3"
        Me.CheCuad3.Size = New System.Drawing.Size(86, 32)
        Me.CheCuad3.TabIndex = 76
        Me.ToolTip1.SetToolTip(Me.CheCuad3, "Ocultar / Mostrar fase 1")
        Me.CheCuad3.UseVisualStyleBackColor = False
        '
        'CheCuad4
        '
        Me.CheCuad4.BackColor = System.Drawing.Color.White
        Me.CheCuad4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheCuad4.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheCuad4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheCuad4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheCuad4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheCuad4.Location = New System.Drawing.Point(56, 122)
        Me.CheCuad4.Name = "CheCuad4"
        Me.CheCuad4.Size = New System.Drawing.Size(86, 32)
        Me.CheCuad4.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.CheCuad4, "Ocultar / Mostrar fase 1")
        Me.CheCuad4.UseVisualStyleBackColor = False
        '
        'CheCuad2
        '
        Me.CheCuad2.BackColor = System.Drawing.Color.White
        Me.CheCuad2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheCuad2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheCuad2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheCuad2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheCuad2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheCuad2.Location = New System.Drawing.Point(152, 61)
        Me.CheCuad2.Name = "CheCuad2"
        Me.CheCuad2.Size = New System.Drawing.Size(86, 32)
        Me.CheCuad2.TabIndex = 74
        Me.ToolTip1.SetToolTip(Me.CheCuad2, "Ocultar / Mostrar fase 1")
        Me.CheCuad2.UseVisualStyleBackColor = False
        '
        'CheCuad1
        '
        Me.CheCuad1.BackColor = System.Drawing.Color.White
        Me.CheCuad1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheCuad1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Red
        Me.CheCuad1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.CheCuad1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.CheCuad1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheCuad1.Location = New System.Drawing.Point(56, 61)
        Me.CheCuad1.Name = "CheCuad1"
        Me.CheCuad1.Size = New System.Drawing.Size(86, 32)
        Me.CheCuad1.TabIndex = 73
        Me.ToolTip1.SetToolTip(Me.CheCuad1, "Ocultar / Mostrar fase 1")
        Me.CheCuad1.UseVisualStyleBackColor = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'PicD3Xcolor
        '
        Me.PicD3Xcolor.BackColor = System.Drawing.Color.Magenta
        Me.PicD3Xcolor.Location = New System.Drawing.Point(870, 312)
        Me.PicD3Xcolor.Name = "PicD3Xcolor"
        Me.PicD3Xcolor.Size = New System.Drawing.Size(168, 330)
        Me.PicD3Xcolor.TabIndex = 76
        Me.PicD3Xcolor.TabStop = False
        Me.PicD3Xcolor.Visible = False
        '
        'DgvTratamientos
        '
        Me.DgvTratamientos.AllowUserToAddRows = False
        Me.DgvTratamientos.AllowUserToDeleteRows = False
        Me.DgvTratamientos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvTratamientos.Location = New System.Drawing.Point(4, 35)
        Me.DgvTratamientos.MultiSelect = False
        Me.DgvTratamientos.Name = "DgvTratamientos"
        Me.DgvTratamientos.ReadOnly = True
        Me.DgvTratamientos.RowHeadersVisible = False
        Me.DgvTratamientos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvTratamientos.Size = New System.Drawing.Size(399, 166)
        Me.DgvTratamientos.TabIndex = 77
        '
        'PanelTratamientos
        '
        Me.PanelTratamientos.BackColor = System.Drawing.Color.Black
        Me.PanelTratamientos.Controls.Add(Me.ButtonCancelaPanelTratamiento)
        Me.PanelTratamientos.Controls.Add(Me.DgvTratamientos)
        Me.PanelTratamientos.Location = New System.Drawing.Point(338, 447)
        Me.PanelTratamientos.Name = "PanelTratamientos"
        Me.PanelTratamientos.Size = New System.Drawing.Size(406, 204)
        Me.PanelTratamientos.TabIndex = 78
        Me.PanelTratamientos.Visible = False
        '
        'ButtonCancelaPanelTratamiento
        '
        Me.ButtonCancelaPanelTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancelaPanelTratamiento.Image = My.Resources.Resources.cancelar
        Me.ButtonCancelaPanelTratamiento.Location = New System.Drawing.Point(367, 5)
        Me.ButtonCancelaPanelTratamiento.Name = "ButtonCancelaPanelTratamiento"
        Me.ButtonCancelaPanelTratamiento.Size = New System.Drawing.Size(33, 27)
        Me.ButtonCancelaPanelTratamiento.TabIndex = 78
        Me.ButtonCancelaPanelTratamiento.UseVisualStyleBackColor = True
        '
        'PanCuad
        '
        Me.PanCuad.BackColor = System.Drawing.Color.Gray
        Me.PanCuad.Controls.Add(Me.LabTttuloCuad)
        Me.PanCuad.Controls.Add(Me.CheCuad3)
        Me.PanCuad.Controls.Add(Me.CheCuad4)
        Me.PanCuad.Controls.Add(Me.CheCuad2)
        Me.PanCuad.Controls.Add(Me.CheCuad1)
        Me.PanCuad.Controls.Add(Me.BtnAceptarCuad)
        Me.PanCuad.Controls.Add(Me.BtnCancelarCuad)
        Me.PanCuad.Controls.Add(Me.PicCuadrantes)
        Me.PanCuad.Location = New System.Drawing.Point(1006, 411)
        Me.PanCuad.Name = "PanCuad"
        Me.PanCuad.Size = New System.Drawing.Size(296, 231)
        Me.PanCuad.TabIndex = 79
        Me.PanCuad.Visible = False
        '
        'LabTttuloCuad
        '
        Me.LabTttuloCuad.AutoSize = True
        Me.LabTttuloCuad.BackColor = System.Drawing.Color.Gray
        Me.LabTttuloCuad.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTttuloCuad.ForeColor = System.Drawing.Color.White
        Me.LabTttuloCuad.Location = New System.Drawing.Point(12, 9)
        Me.LabTttuloCuad.Name = "LabTttuloCuad"
        Me.LabTttuloCuad.Size = New System.Drawing.Size(153, 20)
        Me.LabTttuloCuad.TabIndex = 77
        Me.LabTttuloCuad.Text = "¿TRATAMIENTO?"
        Me.LabTttuloCuad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnAceptarCuad
        '
        Me.BtnAceptarCuad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAceptarCuad.FlatAppearance.BorderSize = 0
        Me.BtnAceptarCuad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAceptarCuad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAceptarCuad.ForeColor = System.Drawing.Color.Maroon
        Me.BtnAceptarCuad.Image = CType(resources.GetObject("BtnAceptarCuad.Image"), System.Drawing.Image)
        Me.BtnAceptarCuad.Location = New System.Drawing.Point(208, 182)
        Me.BtnAceptarCuad.Name = "BtnAceptarCuad"
        Me.BtnAceptarCuad.Size = New System.Drawing.Size(75, 36)
        Me.BtnAceptarCuad.TabIndex = 72
        Me.BtnAceptarCuad.TabStop = False
        Me.BtnAceptarCuad.UseVisualStyleBackColor = False
        '
        'BtnCancelarCuad
        '
        Me.BtnCancelarCuad.FlatAppearance.BorderSize = 0
        Me.BtnCancelarCuad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelarCuad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancelarCuad.ForeColor = System.Drawing.Color.Maroon
        Me.BtnCancelarCuad.Image = CType(resources.GetObject("BtnCancelarCuad.Image"), System.Drawing.Image)
        Me.BtnCancelarCuad.Location = New System.Drawing.Point(13, 182)
        Me.BtnCancelarCuad.Name = "BtnCancelarCuad"
        Me.BtnCancelarCuad.Size = New System.Drawing.Size(75, 36)
        Me.BtnCancelarCuad.TabIndex = 71
        Me.BtnCancelarCuad.TabStop = False
        Me.BtnCancelarCuad.UseVisualStyleBackColor = False
        '
        'PicCuadrantes
        '
        Me.PicCuadrantes.BackColor = System.Drawing.Color.White
        Me.PicCuadrantes.Image = CType(resources.GetObject("PicCuadrantes.Image"), System.Drawing.Image)
        Me.PicCuadrantes.Location = New System.Drawing.Point(53, 56)
        Me.PicCuadrantes.Name = "PicCuadrantes"
        Me.PicCuadrantes.Size = New System.Drawing.Size(187, 108)
        Me.PicCuadrantes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicCuadrantes.TabIndex = 70
        Me.PicCuadrantes.TabStop = False
        '
        'CmbPieza
        '
        Me.CmbPieza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPieza.FormattingEnabled = True
        Me.CmbPieza.Location = New System.Drawing.Point(750, 574)
        Me.CmbPieza.Name = "CmbPieza"
        Me.CmbPieza.Size = New System.Drawing.Size(62, 21)
        Me.CmbPieza.TabIndex = 81
        Me.CmbPieza.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(755, 609)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(109, 20)
        Me.DateTimePicker1.TabIndex = 80
        Me.DateTimePicker1.Visible = False
        '
        'TimerAlertas
        '
        Me.TimerAlertas.Interval = 500
        '
        'FormOdontograma
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1092, 730)
        Me.Controls.Add(Me.CmbPieza)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.PanCuad)
        Me.Controls.Add(Me.PanelTratamientos)
        Me.Controls.Add(Me.PicD3Xcolor)
        Me.Controls.Add(Me.panBoca)
        Me.Controls.Add(Me.PanDiente3X)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanCambioFaseDGV)
        Me.Controls.Add(Me.PicOinfantil)
        Me.Controls.Add(Me.PicO)
        Me.Controls.Add(Me.PanelFases)
        Me.Controls.Add(Me.PanelTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormOdontograma"
        Me.Text = "Odontograma"
        Me.PanelTitulo.ResumeLayout(False)
        Me.PanelTitulo.PerformLayout()
        Me.PanelFases.ResumeLayout(False)
        Me.PanelFases.PerformLayout()
        CType(Me.PicO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicOinfantil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanCambioFaseDGV.ResumeLayout(False)
        Me.PanelDown.ResumeLayout(False)
        Me.PanelDown.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanDiente3X.ResumeLayout(False)
        Me.PanDiente3X.PerformLayout()
        CType(Me.PicD3X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicD3Xcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvTratamientos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTratamientos.ResumeLayout(False)
        Me.PanCuad.ResumeLayout(False)
        Me.PanCuad.PerformLayout()
        CType(Me.PicCuadrantes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
