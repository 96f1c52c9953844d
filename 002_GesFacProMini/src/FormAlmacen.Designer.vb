<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAlmacen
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
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelBusqueda = New System.Windows.Forms.Panel()
        Me.CheckBoxBaja = New System.Windows.Forms.CheckBox()
        Me.TextBoxCadenaBuscar = New System.Windows.Forms.TextBox()
        Me.ButtonBuscar = New System.Windows.Forms.Button()
        Me.RadioButtonEmpieza = New System.Windows.Forms.RadioButton()
        Me.RadioButtonContenga = New System.Windows.Forms.RadioButton()
        Me.PanelFamilia = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxFamilias = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSubFamilias = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFiltro = New System.Windows.Forms.ComboBox()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.TextBoxCantidad = New System.Windows.Forms.TextBox()
        Me.LabelCantidad = New System.Windows.Forms.Label()
        Me.ButtonCaptura = New System.Windows.Forms.Button()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.ButtonDetalle = New System.Windows.Forms.Button()
        Me.LabelNumRegistros = New System.Windows.Forms.Label()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBoxAlmacenes = New System.Windows.Forms.ComboBox()
        Me.PanelUp.SuspendLayout()
        Me.PanelBusqueda.SuspendLayout()
        Me.PanelFamilia.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.Label4)
        Me.PanelUp.Controls.Add(Me.ComboBoxAlmacenes)
        Me.PanelUp.Controls.Add(Me.Label3)
        Me.PanelUp.Controls.Add(Me.PanelBusqueda)
        Me.PanelUp.Controls.Add(Me.PanelFamilia)
        Me.PanelUp.Controls.Add(Me.ComboBoxFiltro)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(884, 75)
        Me.PanelUp.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Filtro"
        '
        'PanelBusqueda
        '
        Me.PanelBusqueda.Controls.Add(Me.CheckBoxBaja)
        Me.PanelBusqueda.Controls.Add(Me.TextBoxCadenaBuscar)
        Me.PanelBusqueda.Controls.Add(Me.ButtonBuscar)
        Me.PanelBusqueda.Controls.Add(Me.RadioButtonEmpieza)
        Me.PanelBusqueda.Controls.Add(Me.RadioButtonContenga)
        Me.PanelBusqueda.Location = New System.Drawing.Point(198, 10)
        Me.PanelBusqueda.Name = "PanelBusqueda"
        Me.PanelBusqueda.Size = New System.Drawing.Size(359, 57)
        Me.PanelBusqueda.TabIndex = 14
        '
        'CheckBoxBaja
        '
        Me.CheckBoxBaja.AutoSize = True
        Me.CheckBoxBaja.Location = New System.Drawing.Point(270, 34)
        Me.CheckBoxBaja.Name = "CheckBoxBaja"
        Me.CheckBoxBaja.Size = New System.Drawing.Size(82, 17)
        Me.CheckBoxBaja.TabIndex = 9
        Me.CheckBoxBaja.Text = "Incluir bajas"
        Me.CheckBoxBaja.UseVisualStyleBackColor = True
        '
        'TextBoxCadenaBuscar
        '
        Me.TextBoxCadenaBuscar.Location = New System.Drawing.Point(5, 5)
        Me.TextBoxCadenaBuscar.MaxLength = 50
        Me.TextBoxCadenaBuscar.Name = "TextBoxCadenaBuscar"
        Me.TextBoxCadenaBuscar.Size = New System.Drawing.Size(265, 20)
        Me.TextBoxCadenaBuscar.TabIndex = 2
        '
        'ButtonBuscar
        '
        Me.ButtonBuscar.Location = New System.Drawing.Point(276, 3)
        Me.ButtonBuscar.Name = "ButtonBuscar"
        Me.ButtonBuscar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBuscar.TabIndex = 4
        Me.ButtonBuscar.Text = "Buscar"
        Me.ButtonBuscar.UseVisualStyleBackColor = True
        '
        'RadioButtonEmpieza
        '
        Me.RadioButtonEmpieza.AutoSize = True
        Me.RadioButtonEmpieza.Checked = True
        Me.RadioButtonEmpieza.Location = New System.Drawing.Point(9, 32)
        Me.RadioButtonEmpieza.Name = "RadioButtonEmpieza"
        Me.RadioButtonEmpieza.Size = New System.Drawing.Size(88, 17)
        Me.RadioButtonEmpieza.TabIndex = 7
        Me.RadioButtonEmpieza.TabStop = True
        Me.RadioButtonEmpieza.Text = "Que empiece"
        Me.RadioButtonEmpieza.UseVisualStyleBackColor = True
        '
        'RadioButtonContenga
        '
        Me.RadioButtonContenga.AutoSize = True
        Me.RadioButtonContenga.Location = New System.Drawing.Point(103, 32)
        Me.RadioButtonContenga.Name = "RadioButtonContenga"
        Me.RadioButtonContenga.Size = New System.Drawing.Size(93, 17)
        Me.RadioButtonContenga.TabIndex = 8
        Me.RadioButtonContenga.Text = "Que contenga"
        Me.RadioButtonContenga.UseVisualStyleBackColor = True
        '
        'PanelFamilia
        '
        Me.PanelFamilia.Controls.Add(Me.Label1)
        Me.PanelFamilia.Controls.Add(Me.Label2)
        Me.PanelFamilia.Controls.Add(Me.ComboBoxFamilias)
        Me.PanelFamilia.Controls.Add(Me.ComboBoxSubFamilias)
        Me.PanelFamilia.Location = New System.Drawing.Point(563, 15)
        Me.PanelFamilia.Name = "PanelFamilia"
        Me.PanelFamilia.Size = New System.Drawing.Size(267, 51)
        Me.PanelFamilia.TabIndex = 13
        Me.PanelFamilia.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Familia"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(131, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Subfamilia"
        '
        'ComboBoxFamilias
        '
        Me.ComboBoxFamilias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFamilias.FormattingEnabled = True
        Me.ComboBoxFamilias.Location = New System.Drawing.Point(7, 24)
        Me.ComboBoxFamilias.Name = "ComboBoxFamilias"
        Me.ComboBoxFamilias.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxFamilias.TabIndex = 9
        '
        'ComboBoxSubFamilias
        '
        Me.ComboBoxSubFamilias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSubFamilias.FormattingEnabled = True
        Me.ComboBoxSubFamilias.Location = New System.Drawing.Point(134, 24)
        Me.ComboBoxSubFamilias.Name = "ComboBoxSubFamilias"
        Me.ComboBoxSubFamilias.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxSubFamilias.TabIndex = 10
        '
        'ComboBoxFiltro
        '
        Me.ComboBoxFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFiltro.FormattingEnabled = True
        Me.ComboBoxFiltro.Location = New System.Drawing.Point(64, 42)
        Me.ComboBoxFiltro.Name = "ComboBoxFiltro"
        Me.ComboBoxFiltro.Size = New System.Drawing.Size(128, 21)
        Me.ComboBoxFiltro.TabIndex = 6
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.TextBoxCantidad)
        Me.PanelDown.Controls.Add(Me.LabelCantidad)
        Me.PanelDown.Controls.Add(Me.ButtonCaptura)
        Me.PanelDown.Controls.Add(Me.ButtonNuevo)
        Me.PanelDown.Controls.Add(Me.ButtonDetalle)
        Me.PanelDown.Controls.Add(Me.LabelNumRegistros)
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 390)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(884, 60)
        Me.PanelDown.TabIndex = 4
        '
        'TextBoxCantidad
        '
        Me.TextBoxCantidad.Location = New System.Drawing.Point(64, 8)
        Me.TextBoxCantidad.MaxLength = 5
        Me.TextBoxCantidad.Name = "TextBoxCantidad"
        Me.TextBoxCantidad.Size = New System.Drawing.Size(49, 20)
        Me.TextBoxCantidad.TabIndex = 6
        Me.TextBoxCantidad.Text = "1"
        '
        'LabelCantidad
        '
        Me.LabelCantidad.AutoSize = True
        Me.LabelCantidad.Location = New System.Drawing.Point(9, 11)
        Me.LabelCantidad.Name = "LabelCantidad"
        Me.LabelCantidad.Size = New System.Drawing.Size(49, 13)
        Me.LabelCantidad.TabIndex = 5
        Me.LabelCantidad.Text = "Cantidad"
        '
        'ButtonCaptura
        '
        Me.ButtonCaptura.Location = New System.Drawing.Point(119, 6)
        Me.ButtonCaptura.Name = "ButtonCaptura"
        Me.ButtonCaptura.Size = New System.Drawing.Size(123, 23)
        Me.ButtonCaptura.TabIndex = 4
        Me.ButtonCaptura.Text = "Selecciona"
        Me.ButtonCaptura.UseVisualStyleBackColor = True
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.Location = New System.Drawing.Point(529, 5)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(122, 23)
        Me.ButtonNuevo.TabIndex = 3
        Me.ButtonNuevo.Text = "Nuevo artículo"
        Me.ButtonNuevo.UseVisualStyleBackColor = True
        Me.ButtonNuevo.Visible = False
        '
        'ButtonDetalle
        '
        Me.ButtonDetalle.Location = New System.Drawing.Point(657, 5)
        Me.ButtonDetalle.Name = "ButtonDetalle"
        Me.ButtonDetalle.Size = New System.Drawing.Size(122, 23)
        Me.ButtonDetalle.TabIndex = 2
        Me.ButtonDetalle.Text = "Ver artículo"
        Me.ButtonDetalle.UseVisualStyleBackColor = True
        Me.ButtonDetalle.Visible = False
        '
        'LabelNumRegistros
        '
        Me.LabelNumRegistros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNumRegistros.AutoSize = True
        Me.LabelNumRegistros.Location = New System.Drawing.Point(794, 10)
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
        Me.LabelMensajin.Size = New System.Drawing.Size(884, 26)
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
        Me.Dgv.Size = New System.Drawing.Size(884, 315)
        Me.Dgv.TabIndex = 5
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Almacén"
        '
        'ComboBoxAlmacenes
        '
        Me.ComboBoxAlmacenes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAlmacenes.FormattingEnabled = True
        Me.ComboBoxAlmacenes.Location = New System.Drawing.Point(64, 15)
        Me.ComboBoxAlmacenes.Name = "ComboBoxAlmacenes"
        Me.ComboBoxAlmacenes.Size = New System.Drawing.Size(128, 21)
        Me.ComboBoxAlmacenes.TabIndex = 18
        '
        'FormAlmacen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 450)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelUp)
        Me.Controls.Add(Me.PanelDown)
        Me.Name = "FormAlmacen"
        Me.Text = "Almacén"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelBusqueda.ResumeLayout(False)
        Me.PanelBusqueda.PerformLayout()
        Me.PanelFamilia.ResumeLayout(False)
        Me.PanelFamilia.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        Me.PanelDown.PerformLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonContenga As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonEmpieza As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBoxFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonBuscar As System.Windows.Forms.Button
    Friend WithEvents TextBoxCadenaBuscar As System.Windows.Forms.TextBox
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents ButtonCaptura As System.Windows.Forms.Button
    Friend WithEvents ButtonNuevo As System.Windows.Forms.Button
    Friend WithEvents ButtonDetalle As System.Windows.Forms.Button
    Friend WithEvents LabelNumRegistros As System.Windows.Forms.Label
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSubFamilias As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFamilias As System.Windows.Forms.ComboBox
    Friend WithEvents PanelFamilia As System.Windows.Forms.Panel
    Friend WithEvents PanelBusqueda As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCantidad As System.Windows.Forms.TextBox
    Friend WithEvents LabelCantidad As System.Windows.Forms.Label
    Friend WithEvents CheckBoxBaja As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAlmacenes As System.Windows.Forms.ComboBox
End Class
