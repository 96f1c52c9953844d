<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFestivos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFestivos))
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.PanNuevo = New System.Windows.Forms.Panel()
        Me.LabTituloPanel = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.CmbNombre = New System.Windows.Forms.ComboBox()
        Me.BtnMotivo = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.BtnAceptar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.TexMotivo = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnBorrar = New System.Windows.Forms.Button()
        Me.BtnNuevo = New System.Windows.Forms.Button()
        Me.ButtonPasados = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BtnCerrar = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanNuevo.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(12, 28)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.Size = New System.Drawing.Size(585, 307)
        Me.DGV.TabIndex = 0
        '
        'PanNuevo
        '
        Me.PanNuevo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanNuevo.Controls.Add(Me.LabTituloPanel)
        Me.PanNuevo.Controls.Add(Me.Label5)
        Me.PanNuevo.Controls.Add(Me.Label4)
        Me.PanNuevo.Controls.Add(Me.DateTimePicker2)
        Me.PanNuevo.Controls.Add(Me.CmbNombre)
        Me.PanNuevo.Controls.Add(Me.BtnMotivo)
        Me.PanNuevo.Controls.Add(Me.BtnCancelar)
        Me.PanNuevo.Controls.Add(Me.BtnAceptar)
        Me.PanNuevo.Controls.Add(Me.Label3)
        Me.PanNuevo.Controls.Add(Me.Label2)
        Me.PanNuevo.Controls.Add(Me.Label1)
        Me.PanNuevo.Controls.Add(Me.DateTimePicker1)
        Me.PanNuevo.Controls.Add(Me.TexMotivo)
        Me.PanNuevo.Location = New System.Drawing.Point(186, 42)
        Me.PanNuevo.Name = "PanNuevo"
        Me.PanNuevo.Size = New System.Drawing.Size(539, 272)
        Me.PanNuevo.TabIndex = 3
        Me.PanNuevo.Visible = False
        '
        'LabTituloPanel
        '
        Me.LabTituloPanel.AutoSize = True
        Me.LabTituloPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTituloPanel.Location = New System.Drawing.Point(33, 41)
        Me.LabTituloPanel.Name = "LabTituloPanel"
        Me.LabTituloPanel.Size = New System.Drawing.Size(113, 16)
        Me.LabTituloPanel.TabIndex = 15
        Me.LabTituloPanel.Text = "LabTituloPanel"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(539, 22)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Festivos y Días inhábiles"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(267, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Hasta"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(319, 86)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(110, 22)
        Me.DateTimePicker2.TabIndex = 12
        '
        'CmbNombre
        '
        Me.CmbNombre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbNombre.FormattingEnabled = True
        Me.CmbNombre.Location = New System.Drawing.Point(138, 158)
        Me.CmbNombre.Name = "CmbNombre"
        Me.CmbNombre.Size = New System.Drawing.Size(308, 24)
        Me.CmbNombre.TabIndex = 11
        '
        'BtnMotivo
        '
        Me.BtnMotivo.Image = CType(resources.GetObject("BtnMotivo.Image"), System.Drawing.Image)
        Me.BtnMotivo.Location = New System.Drawing.Point(394, 121)
        Me.BtnMotivo.Name = "BtnMotivo"
        Me.BtnMotivo.Size = New System.Drawing.Size(32, 23)
        Me.BtnMotivo.TabIndex = 10
        Me.BtnMotivo.UseVisualStyleBackColor = True
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancelar.Image = CType(resources.GetObject("BtnCancelar.Image"), System.Drawing.Image)
        Me.BtnCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCancelar.Location = New System.Drawing.Point(304, 214)
        Me.BtnCancelar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(100, 42)
        Me.BtnCancelar.TabIndex = 9
        Me.BtnCancelar.TabStop = False
        Me.BtnCancelar.Text = "Cancelar"
        Me.BtnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAceptar.Image = CType(resources.GetObject("BtnAceptar.Image"), System.Drawing.Image)
        Me.BtnAceptar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAceptar.Location = New System.Drawing.Point(416, 214)
        Me.BtnAceptar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(100, 42)
        Me.BtnAceptar.TabIndex = 8
        Me.BtnAceptar.TabStop = False
        Me.BtnAceptar.Text = "Aceptar"
        Me.BtnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnAceptar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(75, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Afecta a"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(84, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Motivo"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Fecha Desde"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(138, 86)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(110, 22)
        Me.DateTimePicker1.TabIndex = 2
        '
        'TexMotivo
        '
        Me.TexMotivo.Location = New System.Drawing.Point(138, 122)
        Me.TexMotivo.MaxLength = 25
        Me.TexMotivo.Name = "TexMotivo"
        Me.TexMotivo.Size = New System.Drawing.Size(250, 22)
        Me.TexMotivo.TabIndex = 0
        '
        'BtnBorrar
        '
        Me.BtnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnBorrar.Image = CType(resources.GetObject("BtnBorrar.Image"), System.Drawing.Image)
        Me.BtnBorrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnBorrar.Location = New System.Drawing.Point(121, 343)
        Me.BtnBorrar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnBorrar.Name = "BtnBorrar"
        Me.BtnBorrar.Size = New System.Drawing.Size(164, 42)
        Me.BtnBorrar.TabIndex = 11
        Me.BtnBorrar.TabStop = False
        Me.BtnBorrar.Text = "Borrar seleccionados"
        Me.BtnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnBorrar, "Borrar registros seleccionados")
        Me.BtnBorrar.UseVisualStyleBackColor = True
        '
        'BtnNuevo
        '
        Me.BtnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnNuevo.Image = CType(resources.GetObject("BtnNuevo.Image"), System.Drawing.Image)
        Me.BtnNuevo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnNuevo.Location = New System.Drawing.Point(13, 343)
        Me.BtnNuevo.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnNuevo.Name = "BtnNuevo"
        Me.BtnNuevo.Size = New System.Drawing.Size(100, 42)
        Me.BtnNuevo.TabIndex = 10
        Me.BtnNuevo.TabStop = False
        Me.BtnNuevo.Text = "Nuevo"
        Me.BtnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnNuevo, "Añadir nuevo día festivo o inhábil")
        Me.BtnNuevo.UseVisualStyleBackColor = True
        '
        'ButtonPasados
        '
        Me.ButtonPasados.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonPasados.Image = CType(resources.GetObject("ButtonPasados.Image"), System.Drawing.Image)
        Me.ButtonPasados.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonPasados.Location = New System.Drawing.Point(292, 342)
        Me.ButtonPasados.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonPasados.Name = "ButtonPasados"
        Me.ButtonPasados.Size = New System.Drawing.Size(164, 42)
        Me.ButtonPasados.TabIndex = 13
        Me.ButtonPasados.TabStop = False
        Me.ButtonPasados.Text = "Borrar pasados"
        Me.ButtonPasados.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.ButtonPasados, "Borrar registros seleccionados")
        Me.ButtonPasados.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'BtnCerrar
        '
        Me.BtnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCerrar.Image = CType(resources.GetObject("BtnCerrar.Image"), System.Drawing.Image)
        Me.BtnCerrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCerrar.Location = New System.Drawing.Point(500, 343)
        Me.BtnCerrar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnCerrar.Name = "BtnCerrar"
        Me.BtnCerrar.Size = New System.Drawing.Size(100, 42)
        Me.BtnCerrar.TabIndex = 12
        Me.BtnCerrar.TabStop = False
        Me.BtnCerrar.Text = "Cerrar"
        Me.BtnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCerrar.UseVisualStyleBackColor = True
        '
        'FormFestivos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 390)
        Me.Controls.Add(Me.ButtonPasados)
        Me.Controls.Add(Me.PanNuevo)
        Me.Controls.Add(Me.BtnCerrar)
        Me.Controls.Add(Me.BtnBorrar)
        Me.Controls.Add(Me.BtnNuevo)
        Me.Controls.Add(Me.DGV)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormFestivos"
        Me.Text = "Festivos y Días inhábiles"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanNuevo.ResumeLayout(False)
        Me.PanNuevo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents PanNuevo As System.Windows.Forms.Panel
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TexMotivo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents BtnAceptar As System.Windows.Forms.Button
    Friend WithEvents BtnMotivo As System.Windows.Forms.Button
    Friend WithEvents CmbNombre As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BtnNuevo As System.Windows.Forms.Button
    Friend WithEvents BtnBorrar As System.Windows.Forms.Button
    Friend WithEvents BtnCerrar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LabTituloPanel As System.Windows.Forms.Label
    Friend WithEvents ButtonPasados As System.Windows.Forms.Button
End Class
