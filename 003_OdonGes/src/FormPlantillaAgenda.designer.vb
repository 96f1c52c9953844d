<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPlantillaAgenda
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
        Me.DgvPlantilla = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxIntervalo = New System.Windows.Forms.ComboBox()
        Me.TextBoxDesde = New System.Windows.Forms.TextBox()
        Me.TextBoxHasta = New System.Windows.Forms.TextBox()
        Me.ButtonGenerarPlantilla = New System.Windows.Forms.Button()
        Me.CmsMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Tsm1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tsm3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ComboBoxOperarios = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ClbDias = New System.Windows.Forms.CheckedListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UcSeleccionarHora = New OdonGes.UcSeleccionarHora()
        CType(Me.DgvPlantilla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CmsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'DgvPlantilla
        '
        Me.DgvPlantilla.AllowUserToAddRows = False
        Me.DgvPlantilla.AllowUserToDeleteRows = False
        Me.DgvPlantilla.AllowUserToResizeColumns = False
        Me.DgvPlantilla.AllowUserToResizeRows = False
        Me.DgvPlantilla.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DgvPlantilla.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvPlantilla.Location = New System.Drawing.Point(230, 12)
        Me.DgvPlantilla.Name = "DgvPlantilla"
        Me.DgvPlantilla.ReadOnly = True
        Me.DgvPlantilla.RowHeadersVisible = False
        Me.DgvPlantilla.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvPlantilla.Size = New System.Drawing.Size(284, 461)
        Me.DgvPlantilla.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Intervalo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Desde"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(85, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Hasta"
        '
        'ComboBoxIntervalo
        '
        Me.ComboBoxIntervalo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxIntervalo.FormattingEnabled = True
        Me.ComboBoxIntervalo.Items.AddRange(New Object() {"5", "10", "15", "30", "60"})
        Me.ComboBoxIntervalo.Location = New System.Drawing.Point(12, 70)
        Me.ComboBoxIntervalo.Name = "ComboBoxIntervalo"
        Me.ComboBoxIntervalo.Size = New System.Drawing.Size(67, 21)
        Me.ComboBoxIntervalo.TabIndex = 4
        '
        'TextBoxDesde
        '
        Me.TextBoxDesde.BackColor = System.Drawing.Color.LightSkyBlue
        Me.TextBoxDesde.Location = New System.Drawing.Point(15, 111)
        Me.TextBoxDesde.MaxLength = 5
        Me.TextBoxDesde.Name = "TextBoxDesde"
        Me.TextBoxDesde.ReadOnly = True
        Me.TextBoxDesde.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxDesde.TabIndex = 5
        Me.TextBoxDesde.Text = "09:00"
        Me.TextBoxDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxHasta
        '
        Me.TextBoxHasta.BackColor = System.Drawing.Color.LightSkyBlue
        Me.TextBoxHasta.Location = New System.Drawing.Point(85, 111)
        Me.TextBoxHasta.MaxLength = 5
        Me.TextBoxHasta.Name = "TextBoxHasta"
        Me.TextBoxHasta.ReadOnly = True
        Me.TextBoxHasta.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxHasta.TabIndex = 6
        Me.TextBoxHasta.Text = "21:00"
        Me.TextBoxHasta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonGenerarPlantilla
        '
        Me.ButtonGenerarPlantilla.Location = New System.Drawing.Point(9, 265)
        Me.ButtonGenerarPlantilla.Name = "ButtonGenerarPlantilla"
        Me.ButtonGenerarPlantilla.Size = New System.Drawing.Size(212, 23)
        Me.ButtonGenerarPlantilla.TabIndex = 7
        Me.ButtonGenerarPlantilla.Text = "Generar Plantilla"
        Me.ButtonGenerarPlantilla.UseVisualStyleBackColor = True
        '
        'CmsMain
        '
        Me.CmsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tsm1, Me.Tsm3})
        Me.CmsMain.Name = "CmsMain"
        Me.CmsMain.Size = New System.Drawing.Size(283, 48)
        '
        'Tsm1
        '
        Me.Tsm1.Name = "Tsm1"
        Me.Tsm1.Size = New System.Drawing.Size(282, 22)
        Me.Tsm1.Text = "Quitar intervalo NO DISPONIBLE"
        '
        'Tsm3
        '
        Me.Tsm3.Name = "Tsm3"
        Me.Tsm3.Size = New System.Drawing.Size(282, 22)
        Me.Tsm3.Text = "Marcar como intervalo NO DISPONIBLE"
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(12, 450)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(212, 23)
        Me.ButtonGrabar.TabIndex = 10
        Me.ButtonGrabar.Text = "Grabar Plantilla"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ComboBoxOperarios
        '
        Me.ComboBoxOperarios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxOperarios.FormattingEnabled = True
        Me.ComboBoxOperarios.Location = New System.Drawing.Point(9, 25)
        Me.ComboBoxOperarios.Name = "ComboBoxOperarios"
        Me.ComboBoxOperarios.Size = New System.Drawing.Size(212, 21)
        Me.ComboBoxOperarios.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Titular de la agenda"
        '
        'ClbDias
        '
        Me.ClbDias.CheckOnClick = True
        Me.ClbDias.FormattingEnabled = True
        Me.ClbDias.Items.AddRange(New Object() {"Lunes", "Martes", "Miércoles", "Jueves", "Viernes", "Sábado", "Domingo"})
        Me.ClbDias.Location = New System.Drawing.Point(12, 150)
        Me.ClbDias.Name = "ClbDias"
        Me.ClbDias.Size = New System.Drawing.Size(120, 109)
        Me.ClbDias.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Día/s"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(85, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Minutos"
        '
        'UcSeleccionarHora
        '
        Me.UcSeleccionarHora.HoraInicial = ""
        Me.UcSeleccionarHora.HoraSeleccionada = ""
        Me.UcSeleccionarHora.Intervalo = 1
        Me.UcSeleccionarHora.Location = New System.Drawing.Point(158, 70)
        Me.UcSeleccionarHora.Name = "UcSeleccionarHora"
        Me.UcSeleccionarHora.ObjetoDestino = Nothing
        Me.UcSeleccionarHora.Ocultar5Minutos = False
        Me.UcSeleccionarHora.Size = New System.Drawing.Size(261, 189)
        Me.UcSeleccionarHora.SumarMinuto = True
        Me.UcSeleccionarHora.TabIndex = 18
        Me.UcSeleccionarHora.Visible = False
        '
        'FormPlantillaAgenda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 485)
        Me.Controls.Add(Me.UcSeleccionarHora)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ClbDias)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboBoxOperarios)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.ButtonGenerarPlantilla)
        Me.Controls.Add(Me.TextBoxHasta)
        Me.Controls.Add(Me.TextBoxDesde)
        Me.Controls.Add(Me.ComboBoxIntervalo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DgvPlantilla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPlantillaAgenda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Plantilla Agenda"
        CType(Me.DgvPlantilla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CmsMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DgvPlantilla As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxIntervalo As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxDesde As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxHasta As System.Windows.Forms.TextBox
    Friend WithEvents ButtonGenerarPlantilla As System.Windows.Forms.Button
    Friend WithEvents CmsMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Tsm1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents ComboBoxOperarios As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ClbDias As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Tsm3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UcSeleccionarHora As OdonGes.UcSeleccionarHora
End Class
