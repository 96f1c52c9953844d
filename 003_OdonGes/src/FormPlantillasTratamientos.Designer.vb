<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPlantillasTratamientos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPlantillasTratamientos))
        Me.DGVgrupos = New System.Windows.Forms.DataGridView()
        Me.DGVsubGrupos = New System.Windows.Forms.DataGridView()
        Me.LabGrupo = New System.Windows.Forms.Label()
        Me.LabSubGrupo = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PicImagen = New System.Windows.Forms.PictureBox()
        Me.LisAmbito = New System.Windows.Forms.ListBox()
        Me.TexBuscar = New System.Windows.Forms.TextBox()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnExportarCG = New System.Windows.Forms.Button()
        Me.PanelGrupo = New System.Windows.Forms.Panel()
        Me.LabelGrupoColorCodigo = New System.Windows.Forms.Label()
        Me.LabelTituloPanelGrupo = New System.Windows.Forms.Label()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.LabelGrupoColor = New System.Windows.Forms.Label()
        Me.TextBoxGrupoNombre = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxGrupoCodigo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonNuevoGrupo = New System.Windows.Forms.Button()
        Me.ButtonEditarGrupo = New System.Windows.Forms.Button()
        Me.ButtonEditarTratamiento = New System.Windows.Forms.Button()
        Me.ButtonNuevoTratamiento = New System.Windows.Forms.Button()
        Me.PanelTratamiento = New System.Windows.Forms.Panel()
        Me.ComboBoxGrupos = New System.Windows.Forms.ComboBox()
        Me.LabelTratamientoCodigoGrupo = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxTratamientoGrupo = New System.Windows.Forms.TextBox()
        Me.LabelTratamientoImagen = New System.Windows.Forms.Label()
        Me.ButtonAceptarTratamiento = New System.Windows.Forms.Button()
        Me.ButtonCancelarTratamiento = New System.Windows.Forms.Button()
        Me.PictureBoxTratamientoImagen = New System.Windows.Forms.PictureBox()
        Me.ComboBoxTratamientoAmbito = New System.Windows.Forms.ComboBox()
        Me.TextBoxTratamientoPC = New System.Windows.Forms.TextBox()
        Me.TextBoxTratamientoPVP = New System.Windows.Forms.TextBox()
        Me.TextBoxTratamientoNombre = New System.Windows.Forms.TextBox()
        Me.TextBoxTratamientoCodigo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelTituloPanelTratamiento = New System.Windows.Forms.Label()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.DGVgrupos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVsubGrupos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrupo.SuspendLayout()
        Me.PanelTratamiento.SuspendLayout()
        CType(Me.PictureBoxTratamientoImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVgrupos
        '
        Me.DGVgrupos.AllowUserToAddRows = False
        Me.DGVgrupos.AllowUserToDeleteRows = False
        Me.DGVgrupos.AllowUserToResizeColumns = False
        Me.DGVgrupos.AllowUserToResizeRows = False
        Me.DGVgrupos.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.DGVgrupos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVgrupos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVgrupos.EnableHeadersVisualStyles = False
        Me.DGVgrupos.Location = New System.Drawing.Point(12, 40)
        Me.DGVgrupos.Name = "DGVgrupos"
        Me.DGVgrupos.ReadOnly = True
        Me.DGVgrupos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVgrupos.Size = New System.Drawing.Size(380, 298)
        Me.DGVgrupos.TabIndex = 3
        '
        'DGVsubGrupos
        '
        Me.DGVsubGrupos.AllowUserToAddRows = False
        Me.DGVsubGrupos.AllowUserToDeleteRows = False
        Me.DGVsubGrupos.AllowUserToResizeColumns = False
        Me.DGVsubGrupos.AllowUserToResizeRows = False
        Me.DGVsubGrupos.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.DGVsubGrupos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVsubGrupos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVsubGrupos.EnableHeadersVisualStyles = False
        Me.DGVsubGrupos.Location = New System.Drawing.Point(407, 40)
        Me.DGVsubGrupos.Name = "DGVsubGrupos"
        Me.DGVsubGrupos.ReadOnly = True
        Me.DGVsubGrupos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVsubGrupos.Size = New System.Drawing.Size(554, 640)
        Me.DGVsubGrupos.TabIndex = 6
        '
        'LabGrupo
        '
        Me.LabGrupo.AutoSize = True
        Me.LabGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabGrupo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabGrupo.Location = New System.Drawing.Point(12, 14)
        Me.LabGrupo.Name = "LabGrupo"
        Me.LabGrupo.Size = New System.Drawing.Size(50, 16)
        Me.LabGrupo.TabIndex = 32
        Me.LabGrupo.Text = "Grupo"
        '
        'LabSubGrupo
        '
        Me.LabSubGrupo.AutoSize = True
        Me.LabSubGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabSubGrupo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabSubGrupo.Location = New System.Drawing.Point(405, 14)
        Me.LabSubGrupo.Name = "LabSubGrupo"
        Me.LabSubGrupo.Size = New System.Drawing.Size(77, 16)
        Me.LabSubGrupo.TabIndex = 33
        Me.LabSubGrupo.Text = "SubGrupo"
        '
        'PicImagen
        '
        Me.PicImagen.BackColor = System.Drawing.Color.White
        Me.PicImagen.Location = New System.Drawing.Point(225, 389)
        Me.PicImagen.Name = "PicImagen"
        Me.PicImagen.Size = New System.Drawing.Size(167, 329)
        Me.PicImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImagen.TabIndex = 35
        Me.PicImagen.TabStop = False
        '
        'LisAmbito
        '
        Me.LisAmbito.FormattingEnabled = True
        Me.LisAmbito.ItemHeight = 16
        Me.LisAmbito.Items.AddRange(New Object() {"", "BOCA", "PIEZA", "ZONA", "1 RAIZ", "2 RAIZ", "3 RAIZ", "CUAD"})
        Me.LisAmbito.Location = New System.Drawing.Point(126, 179)
        Me.LisAmbito.Name = "LisAmbito"
        Me.LisAmbito.Size = New System.Drawing.Size(61, 132)
        Me.LisAmbito.TabIndex = 1098
        Me.LisAmbito.Visible = False
        '
        'TexBuscar
        '
        Me.TexBuscar.Location = New System.Drawing.Point(12, 422)
        Me.TexBuscar.Name = "TexBuscar"
        Me.TexBuscar.Size = New System.Drawing.Size(200, 22)
        Me.TexBuscar.TabIndex = 1100
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.DGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.ColumnHeadersVisible = False
        Me.DGV.EnableHeadersVisualStyles = False
        Me.DGV.Location = New System.Drawing.Point(12, 448)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.ShowEditingIcon = False
        Me.DGV.Size = New System.Drawing.Size(199, 306)
        Me.DGV.TabIndex = 1101
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 403)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 16)
        Me.Label1.TabIndex = 1102
        Me.Label1.Text = "Buscar tratamiento..."
        '
        'BtnExportarCG
        '
        Me.BtnExportarCG.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnExportarCG.FlatAppearance.BorderSize = 0
        Me.BtnExportarCG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnExportarCG.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnExportarCG.ForeColor = System.Drawing.Color.Black
        Me.BtnExportarCG.Location = New System.Drawing.Point(407, 733)
        Me.BtnExportarCG.Name = "BtnExportarCG"
        Me.BtnExportarCG.Size = New System.Drawing.Size(196, 23)
        Me.BtnExportarCG.TabIndex = 1104
        Me.BtnExportarCG.Text = "Exportar  a Creagestión"
        Me.BtnExportarCG.UseVisualStyleBackColor = False
        '
        'PanelGrupo
        '
        Me.PanelGrupo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelGrupo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelGrupo.Controls.Add(Me.LabelGrupoColorCodigo)
        Me.PanelGrupo.Controls.Add(Me.LabelTituloPanelGrupo)
        Me.PanelGrupo.Controls.Add(Me.ButtonAceptar)
        Me.PanelGrupo.Controls.Add(Me.ButtonCancelar)
        Me.PanelGrupo.Controls.Add(Me.LabelGrupoColor)
        Me.PanelGrupo.Controls.Add(Me.TextBoxGrupoNombre)
        Me.PanelGrupo.Controls.Add(Me.Label4)
        Me.PanelGrupo.Controls.Add(Me.Label3)
        Me.PanelGrupo.Controls.Add(Me.TextBoxGrupoCodigo)
        Me.PanelGrupo.Controls.Add(Me.Label2)
        Me.PanelGrupo.Location = New System.Drawing.Point(233, 107)
        Me.PanelGrupo.Name = "PanelGrupo"
        Me.PanelGrupo.Size = New System.Drawing.Size(517, 149)
        Me.PanelGrupo.TabIndex = 1106
        Me.PanelGrupo.Visible = False
        '
        'LabelGrupoColorCodigo
        '
        Me.LabelGrupoColorCodigo.AutoSize = True
        Me.LabelGrupoColorCodigo.Location = New System.Drawing.Point(12, 119)
        Me.LabelGrupoColorCodigo.Name = "LabelGrupoColorCodigo"
        Me.LabelGrupoColorCodigo.Size = New System.Drawing.Size(155, 16)
        Me.LabelGrupoColorCodigo.TabIndex = 25
        Me.LabelGrupoColorCodigo.Text = "LabelGrupoColorCodigo"
        Me.LabelGrupoColorCodigo.Visible = False
        '
        'LabelTituloPanelGrupo
        '
        Me.LabelTituloPanelGrupo.AutoSize = True
        Me.LabelTituloPanelGrupo.Location = New System.Drawing.Point(16, 11)
        Me.LabelTituloPanelGrupo.Name = "LabelTituloPanelGrupo"
        Me.LabelTituloPanelGrupo.Size = New System.Drawing.Size(147, 16)
        Me.LabelTituloPanelGrupo.TabIndex = 24
        Me.LabelTituloPanelGrupo.Text = "LabelTituloPanelGrupo"
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonAceptar.ForeColor = System.Drawing.Color.Black
        Me.ButtonAceptar.Location = New System.Drawing.Point(426, 109)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAceptar.TabIndex = 23
        Me.ButtonAceptar.Text = "Aceptar"
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonCancelar.ForeColor = System.Drawing.Color.Black
        Me.ButtonCancelar.Location = New System.Drawing.Point(345, 109)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 22
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'LabelGrupoColor
        '
        Me.LabelGrupoColor.BackColor = System.Drawing.Color.White
        Me.LabelGrupoColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelGrupoColor.Location = New System.Drawing.Point(117, 97)
        Me.LabelGrupoColor.Name = "LabelGrupoColor"
        Me.LabelGrupoColor.Size = New System.Drawing.Size(23, 22)
        Me.LabelGrupoColor.TabIndex = 21
        '
        'TextBoxGrupoNombre
        '
        Me.TextBoxGrupoNombre.Location = New System.Drawing.Point(117, 69)
        Me.TextBoxGrupoNombre.MaxLength = 50
        Me.TextBoxGrupoNombre.Name = "TextBoxGrupoNombre"
        Me.TextBoxGrupoNombre.Size = New System.Drawing.Size(384, 22)
        Me.TextBoxGrupoNombre.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Color"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 16)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Nombre grupo"
        '
        'TextBoxGrupoCodigo
        '
        Me.TextBoxGrupoCodigo.Location = New System.Drawing.Point(117, 41)
        Me.TextBoxGrupoCodigo.MaxLength = 2
        Me.TextBoxGrupoCodigo.Name = "TextBoxGrupoCodigo"
        Me.TextBoxGrupoCodigo.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxGrupoCodigo.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Código"
        '
        'ButtonNuevoGrupo
        '
        Me.ButtonNuevoGrupo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonNuevoGrupo.FlatAppearance.BorderSize = 0
        Me.ButtonNuevoGrupo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonNuevoGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonNuevoGrupo.ForeColor = System.Drawing.Color.Black
        Me.ButtonNuevoGrupo.Location = New System.Drawing.Point(12, 342)
        Me.ButtonNuevoGrupo.Name = "ButtonNuevoGrupo"
        Me.ButtonNuevoGrupo.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNuevoGrupo.TabIndex = 1107
        Me.ButtonNuevoGrupo.Text = "Nuevo"
        Me.ButtonNuevoGrupo.UseVisualStyleBackColor = False
        '
        'ButtonEditarGrupo
        '
        Me.ButtonEditarGrupo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonEditarGrupo.FlatAppearance.BorderSize = 0
        Me.ButtonEditarGrupo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonEditarGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonEditarGrupo.ForeColor = System.Drawing.Color.Black
        Me.ButtonEditarGrupo.Location = New System.Drawing.Point(93, 342)
        Me.ButtonEditarGrupo.Name = "ButtonEditarGrupo"
        Me.ButtonEditarGrupo.Size = New System.Drawing.Size(75, 23)
        Me.ButtonEditarGrupo.TabIndex = 1108
        Me.ButtonEditarGrupo.Text = "Editar"
        Me.ButtonEditarGrupo.UseVisualStyleBackColor = False
        '
        'ButtonEditarTratamiento
        '
        Me.ButtonEditarTratamiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonEditarTratamiento.FlatAppearance.BorderSize = 0
        Me.ButtonEditarTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonEditarTratamiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonEditarTratamiento.ForeColor = System.Drawing.Color.Black
        Me.ButtonEditarTratamiento.Location = New System.Drawing.Point(488, 686)
        Me.ButtonEditarTratamiento.Name = "ButtonEditarTratamiento"
        Me.ButtonEditarTratamiento.Size = New System.Drawing.Size(75, 23)
        Me.ButtonEditarTratamiento.TabIndex = 1110
        Me.ButtonEditarTratamiento.Text = "Editar"
        Me.ButtonEditarTratamiento.UseVisualStyleBackColor = False
        '
        'ButtonNuevoTratamiento
        '
        Me.ButtonNuevoTratamiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonNuevoTratamiento.FlatAppearance.BorderSize = 0
        Me.ButtonNuevoTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonNuevoTratamiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonNuevoTratamiento.ForeColor = System.Drawing.Color.Black
        Me.ButtonNuevoTratamiento.Location = New System.Drawing.Point(407, 686)
        Me.ButtonNuevoTratamiento.Name = "ButtonNuevoTratamiento"
        Me.ButtonNuevoTratamiento.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNuevoTratamiento.TabIndex = 1109
        Me.ButtonNuevoTratamiento.Text = "Nuevo"
        Me.ButtonNuevoTratamiento.UseVisualStyleBackColor = False
        '
        'PanelTratamiento
        '
        Me.PanelTratamiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelTratamiento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTratamiento.Controls.Add(Me.ComboBoxGrupos)
        Me.PanelTratamiento.Controls.Add(Me.LabelTratamientoCodigoGrupo)
        Me.PanelTratamiento.Controls.Add(Me.Label11)
        Me.PanelTratamiento.Controls.Add(Me.TextBoxTratamientoGrupo)
        Me.PanelTratamiento.Controls.Add(Me.LabelTratamientoImagen)
        Me.PanelTratamiento.Controls.Add(Me.ButtonAceptarTratamiento)
        Me.PanelTratamiento.Controls.Add(Me.ButtonCancelarTratamiento)
        Me.PanelTratamiento.Controls.Add(Me.PictureBoxTratamientoImagen)
        Me.PanelTratamiento.Controls.Add(Me.ComboBoxTratamientoAmbito)
        Me.PanelTratamiento.Controls.Add(Me.TextBoxTratamientoPC)
        Me.PanelTratamiento.Controls.Add(Me.TextBoxTratamientoPVP)
        Me.PanelTratamiento.Controls.Add(Me.TextBoxTratamientoNombre)
        Me.PanelTratamiento.Controls.Add(Me.TextBoxTratamientoCodigo)
        Me.PanelTratamiento.Controls.Add(Me.Label10)
        Me.PanelTratamiento.Controls.Add(Me.Label9)
        Me.PanelTratamiento.Controls.Add(Me.Label8)
        Me.PanelTratamiento.Controls.Add(Me.Label7)
        Me.PanelTratamiento.Controls.Add(Me.Label6)
        Me.PanelTratamiento.Controls.Add(Me.Label5)
        Me.PanelTratamiento.Controls.Add(Me.LabelTituloPanelTratamiento)
        Me.PanelTratamiento.Location = New System.Drawing.Point(426, 275)
        Me.PanelTratamiento.Name = "PanelTratamiento"
        Me.PanelTratamiento.Size = New System.Drawing.Size(520, 340)
        Me.PanelTratamiento.TabIndex = 1111
        Me.PanelTratamiento.Visible = False
        '
        'ComboBoxGrupos
        '
        Me.ComboBoxGrupos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGrupos.FormattingEnabled = True
        Me.ComboBoxGrupos.Items.AddRange(New Object() {"BOCA", "PIEZA", "ZONA", "1 RAIZ", "2 RAIZ", "3 RAIZ", "CUAD"})
        Me.ComboBoxGrupos.Location = New System.Drawing.Point(103, 41)
        Me.ComboBoxGrupos.Name = "ComboBoxGrupos"
        Me.ComboBoxGrupos.Size = New System.Drawing.Size(384, 24)
        Me.ComboBoxGrupos.TabIndex = 45
        '
        'LabelTratamientoCodigoGrupo
        '
        Me.LabelTratamientoCodigoGrupo.AutoSize = True
        Me.LabelTratamientoCodigoGrupo.Location = New System.Drawing.Point(191, 225)
        Me.LabelTratamientoCodigoGrupo.Name = "LabelTratamientoCodigoGrupo"
        Me.LabelTratamientoCodigoGrupo.Size = New System.Drawing.Size(195, 16)
        Me.LabelTratamientoCodigoGrupo.TabIndex = 43
        Me.LabelTratamientoCodigoGrupo.Text = "LabelTratamientoCodigoGrupo"
        Me.LabelTratamientoCodigoGrupo.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 16)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "Grupo"
        '
        'TextBoxTratamientoGrupo
        '
        Me.TextBoxTratamientoGrupo.BackColor = System.Drawing.Color.LightGray
        Me.TextBoxTratamientoGrupo.Location = New System.Drawing.Point(195, 244)
        Me.TextBoxTratamientoGrupo.MaxLength = 50
        Me.TextBoxTratamientoGrupo.Name = "TextBoxTratamientoGrupo"
        Me.TextBoxTratamientoGrupo.ReadOnly = True
        Me.TextBoxTratamientoGrupo.Size = New System.Drawing.Size(233, 22)
        Me.TextBoxTratamientoGrupo.TabIndex = 41
        Me.TextBoxTratamientoGrupo.Visible = False
        '
        'LabelTratamientoImagen
        '
        Me.LabelTratamientoImagen.AutoSize = True
        Me.LabelTratamientoImagen.Location = New System.Drawing.Point(191, 203)
        Me.LabelTratamientoImagen.Name = "LabelTratamientoImagen"
        Me.LabelTratamientoImagen.Size = New System.Drawing.Size(159, 16)
        Me.LabelTratamientoImagen.TabIndex = 40
        Me.LabelTratamientoImagen.Text = "LabelTratamientoImagen"
        Me.LabelTratamientoImagen.Visible = False
        '
        'ButtonAceptarTratamiento
        '
        Me.ButtonAceptarTratamiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonAceptarTratamiento.ForeColor = System.Drawing.Color.Black
        Me.ButtonAceptarTratamiento.Location = New System.Drawing.Point(428, 301)
        Me.ButtonAceptarTratamiento.Name = "ButtonAceptarTratamiento"
        Me.ButtonAceptarTratamiento.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAceptarTratamiento.TabIndex = 39
        Me.ButtonAceptarTratamiento.Text = "Aceptar"
        Me.ButtonAceptarTratamiento.UseVisualStyleBackColor = True
        '
        'ButtonCancelarTratamiento
        '
        Me.ButtonCancelarTratamiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonCancelarTratamiento.ForeColor = System.Drawing.Color.Black
        Me.ButtonCancelarTratamiento.Location = New System.Drawing.Point(347, 301)
        Me.ButtonCancelarTratamiento.Name = "ButtonCancelarTratamiento"
        Me.ButtonCancelarTratamiento.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelarTratamiento.TabIndex = 38
        Me.ButtonCancelarTratamiento.Text = "Cancelar"
        Me.ButtonCancelarTratamiento.UseVisualStyleBackColor = True
        '
        'PictureBoxTratamientoImagen
        '
        Me.PictureBoxTratamientoImagen.BackColor = System.Drawing.Color.White
        Me.PictureBoxTratamientoImagen.Location = New System.Drawing.Point(103, 197)
        Me.PictureBoxTratamientoImagen.Name = "PictureBoxTratamientoImagen"
        Me.PictureBoxTratamientoImagen.Size = New System.Drawing.Size(75, 127)
        Me.PictureBoxTratamientoImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxTratamientoImagen.TabIndex = 37
        Me.PictureBoxTratamientoImagen.TabStop = False
        '
        'ComboBoxTratamientoAmbito
        '
        Me.ComboBoxTratamientoAmbito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTratamientoAmbito.FormattingEnabled = True
        Me.ComboBoxTratamientoAmbito.Items.AddRange(New Object() {"BOCA", "PIEZA", "ZONA", "1 RAIZ", "2 RAIZ", "3 RAIZ", "CUAD"})
        Me.ComboBoxTratamientoAmbito.Location = New System.Drawing.Point(103, 167)
        Me.ComboBoxTratamientoAmbito.Name = "ComboBoxTratamientoAmbito"
        Me.ComboBoxTratamientoAmbito.Size = New System.Drawing.Size(140, 24)
        Me.ComboBoxTratamientoAmbito.TabIndex = 36
        '
        'TextBoxTratamientoPC
        '
        Me.TextBoxTratamientoPC.Location = New System.Drawing.Point(103, 142)
        Me.TextBoxTratamientoPC.MaxLength = 8
        Me.TextBoxTratamientoPC.Name = "TextBoxTratamientoPC"
        Me.TextBoxTratamientoPC.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxTratamientoPC.TabIndex = 35
        '
        'TextBoxTratamientoPVP
        '
        Me.TextBoxTratamientoPVP.Location = New System.Drawing.Point(103, 117)
        Me.TextBoxTratamientoPVP.MaxLength = 8
        Me.TextBoxTratamientoPVP.Name = "TextBoxTratamientoPVP"
        Me.TextBoxTratamientoPVP.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxTratamientoPVP.TabIndex = 34
        '
        'TextBoxTratamientoNombre
        '
        Me.TextBoxTratamientoNombre.Location = New System.Drawing.Point(103, 92)
        Me.TextBoxTratamientoNombre.MaxLength = 50
        Me.TextBoxTratamientoNombre.Name = "TextBoxTratamientoNombre"
        Me.TextBoxTratamientoNombre.Size = New System.Drawing.Size(384, 22)
        Me.TextBoxTratamientoNombre.TabIndex = 33
        '
        'TextBoxTratamientoCodigo
        '
        Me.TextBoxTratamientoCodigo.Location = New System.Drawing.Point(103, 68)
        Me.TextBoxTratamientoCodigo.MaxLength = 5
        Me.TextBoxTratamientoCodigo.Name = "TextBoxTratamientoCodigo"
        Me.TextBoxTratamientoCodigo.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxTratamientoCodigo.TabIndex = 32
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 203)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 16)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Imagen"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 16)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Ámbito"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 148)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 16)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "PC"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 16)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "PVP"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 98)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Tratamiento"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 16)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Código"
        '
        'LabelTituloPanelTratamiento
        '
        Me.LabelTituloPanelTratamiento.AutoSize = True
        Me.LabelTituloPanelTratamiento.Location = New System.Drawing.Point(3, 10)
        Me.LabelTituloPanelTratamiento.Name = "LabelTituloPanelTratamiento"
        Me.LabelTituloPanelTratamiento.Size = New System.Drawing.Size(182, 16)
        Me.LabelTituloPanelTratamiento.TabIndex = 25
        Me.LabelTituloPanelTratamiento.Text = "LabelTituloPanelTratamiento"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'FormPlantillasTratamientos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(973, 762)
        Me.Controls.Add(Me.PanelTratamiento)
        Me.Controls.Add(Me.ButtonEditarTratamiento)
        Me.Controls.Add(Me.ButtonNuevoTratamiento)
        Me.Controls.Add(Me.ButtonEditarGrupo)
        Me.Controls.Add(Me.ButtonNuevoGrupo)
        Me.Controls.Add(Me.PanelGrupo)
        Me.Controls.Add(Me.BtnExportarCG)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.TexBuscar)
        Me.Controls.Add(Me.LisAmbito)
        Me.Controls.Add(Me.PicImagen)
        Me.Controls.Add(Me.DGVgrupos)
        Me.Controls.Add(Me.LabSubGrupo)
        Me.Controls.Add(Me.LabGrupo)
        Me.Controls.Add(Me.DGVsubGrupos)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "FormPlantillasTratamientos"
        Me.Text = "Tratamientos"
        CType(Me.DGVgrupos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVsubGrupos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImagen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrupo.ResumeLayout(False)
        Me.PanelGrupo.PerformLayout()
        Me.PanelTratamiento.ResumeLayout(False)
        Me.PanelTratamiento.PerformLayout()
        CType(Me.PictureBoxTratamientoImagen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGVgrupos As System.Windows.Forms.DataGridView
    Friend WithEvents DGVsubGrupos As System.Windows.Forms.DataGridView
    Friend WithEvents LabGrupo As System.Windows.Forms.Label
    Friend WithEvents LabSubGrupo As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PicImagen As System.Windows.Forms.PictureBox
    Friend WithEvents LisAmbito As System.Windows.Forms.ListBox
    Friend WithEvents TexBuscar As System.Windows.Forms.TextBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnExportarCG As System.Windows.Forms.Button
    Friend WithEvents PanelGrupo As System.Windows.Forms.Panel
    Friend WithEvents ButtonNuevoGrupo As System.Windows.Forms.Button
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents LabelGrupoColor As System.Windows.Forms.Label
    Friend WithEvents TextBoxGrupoNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxGrupoCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelTituloPanelGrupo As System.Windows.Forms.Label
    Friend WithEvents LabelGrupoColorCodigo As System.Windows.Forms.Label
    Friend WithEvents ButtonEditarGrupo As System.Windows.Forms.Button
    Friend WithEvents ButtonEditarTratamiento As System.Windows.Forms.Button
    Friend WithEvents ButtonNuevoTratamiento As System.Windows.Forms.Button
    Friend WithEvents PanelTratamiento As System.Windows.Forms.Panel
    Friend WithEvents LabelTituloPanelTratamiento As System.Windows.Forms.Label
    Friend WithEvents PictureBoxTratamientoImagen As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBoxTratamientoAmbito As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxTratamientoPC As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTratamientoPVP As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTratamientoNombre As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTratamientoCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ButtonAceptarTratamiento As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelarTratamiento As System.Windows.Forms.Button
    Friend WithEvents LabelTratamientoImagen As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTratamientoGrupo As System.Windows.Forms.TextBox
    Friend WithEvents LabelTratamientoCodigoGrupo As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGrupos As System.Windows.Forms.ComboBox
End Class
