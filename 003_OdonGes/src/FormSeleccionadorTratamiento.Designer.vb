<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSeleccionadorTratamiento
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
        Me.ButtonBuscar = New System.Windows.Forms.Button()
        Me.TextBoxBusca = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnFase1 = New System.Windows.Forms.Button()
        Me.BtnFase4 = New System.Windows.Forms.Button()
        Me.BtnFase2 = New System.Windows.Forms.Button()
        Me.BtnFase3 = New System.Windows.Forms.Button()
        Me.LabelFaseSeleccionada = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.LabelTratamientoSeleccionado = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DgvGrupos = New System.Windows.Forms.DataGridView()
        Me.DgvSubgrupos = New System.Windows.Forms.DataGridView()
        Me.PicImagen = New System.Windows.Forms.PictureBox()
        Me.LabSubGrupo = New System.Windows.Forms.Label()
        Me.LabGrupo = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.DgvGrupos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvSubgrupos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonBuscar)
        Me.PanelUp.Controls.Add(Me.TextBoxBusca)
        Me.PanelUp.Controls.Add(Me.Label2)
        Me.PanelUp.Controls.Add(Me.BtnFase1)
        Me.PanelUp.Controls.Add(Me.BtnFase4)
        Me.PanelUp.Controls.Add(Me.BtnFase2)
        Me.PanelUp.Controls.Add(Me.BtnFase3)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(846, 61)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonBuscar
        '
        Me.ButtonBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonBuscar.Image = Global.OdonGes.My.Resources.Resources.lupa16x16
        Me.ButtonBuscar.Location = New System.Drawing.Point(541, 35)
        Me.ButtonBuscar.Name = "ButtonBuscar"
        Me.ButtonBuscar.Size = New System.Drawing.Size(26, 25)
        Me.ButtonBuscar.TabIndex = 110
        Me.ButtonBuscar.UseVisualStyleBackColor = False
        '
        'TextBoxBusca
        '
        Me.TextBoxBusca.Location = New System.Drawing.Point(264, 38)
        Me.TextBoxBusca.Name = "TextBoxBusca"
        Me.TextBoxBusca.Size = New System.Drawing.Size(271, 20)
        Me.TextBoxBusca.TabIndex = 72
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Localizar tratamiento"
        '
        'BtnFase1
        '
        Me.BtnFase1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnFase1.FlatAppearance.BorderSize = 0
        Me.BtnFase1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFase1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFase1.ForeColor = System.Drawing.Color.White
        Me.BtnFase1.Location = New System.Drawing.Point(12, 10)
        Me.BtnFase1.Name = "BtnFase1"
        Me.BtnFase1.Size = New System.Drawing.Size(42, 42)
        Me.BtnFase1.TabIndex = 67
        Me.BtnFase1.TabStop = False
        Me.BtnFase1.Tag = "1"
        Me.BtnFase1.Text = "1"
        Me.BtnFase1.UseVisualStyleBackColor = False
        '
        'BtnFase4
        '
        Me.BtnFase4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.BtnFase4.FlatAppearance.BorderSize = 0
        Me.BtnFase4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFase4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFase4.ForeColor = System.Drawing.Color.White
        Me.BtnFase4.Location = New System.Drawing.Point(156, 10)
        Me.BtnFase4.Name = "BtnFase4"
        Me.BtnFase4.Size = New System.Drawing.Size(42, 42)
        Me.BtnFase4.TabIndex = 70
        Me.BtnFase4.TabStop = False
        Me.BtnFase4.Tag = "4"
        Me.BtnFase4.Text = "4"
        Me.BtnFase4.UseVisualStyleBackColor = False
        '
        'BtnFase2
        '
        Me.BtnFase2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnFase2.FlatAppearance.BorderSize = 0
        Me.BtnFase2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFase2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFase2.ForeColor = System.Drawing.Color.White
        Me.BtnFase2.Location = New System.Drawing.Point(60, 10)
        Me.BtnFase2.Name = "BtnFase2"
        Me.BtnFase2.Size = New System.Drawing.Size(42, 42)
        Me.BtnFase2.TabIndex = 68
        Me.BtnFase2.TabStop = False
        Me.BtnFase2.Tag = "2"
        Me.BtnFase2.Text = "2"
        Me.BtnFase2.UseVisualStyleBackColor = False
        '
        'BtnFase3
        '
        Me.BtnFase3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnFase3.FlatAppearance.BorderSize = 0
        Me.BtnFase3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFase3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFase3.ForeColor = System.Drawing.Color.White
        Me.BtnFase3.Location = New System.Drawing.Point(108, 10)
        Me.BtnFase3.Name = "BtnFase3"
        Me.BtnFase3.Size = New System.Drawing.Size(42, 42)
        Me.BtnFase3.TabIndex = 69
        Me.BtnFase3.TabStop = False
        Me.BtnFase3.Tag = "3"
        Me.BtnFase3.Text = "3"
        Me.BtnFase3.UseVisualStyleBackColor = False
        '
        'LabelFaseSeleccionada
        '
        Me.LabelFaseSeleccionada.BackColor = System.Drawing.Color.Silver
        Me.LabelFaseSeleccionada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelFaseSeleccionada.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFaseSeleccionada.ForeColor = System.Drawing.Color.White
        Me.LabelFaseSeleccionada.Location = New System.Drawing.Point(81, 5)
        Me.LabelFaseSeleccionada.Name = "LabelFaseSeleccionada"
        Me.LabelFaseSeleccionada.Size = New System.Drawing.Size(42, 42)
        Me.LabelFaseSeleccionada.TabIndex = 1
        Me.LabelFaseSeleccionada.Text = "0"
        Me.LabelFaseSeleccionada.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Controls.Add(Me.ButtonCancelar)
        Me.PanelDown.Controls.Add(Me.ButtonAceptar)
        Me.PanelDown.Controls.Add(Me.LabelTratamientoSeleccionado)
        Me.PanelDown.Controls.Add(Me.Label3)
        Me.PanelDown.Controls.Add(Me.LabelFaseSeleccionada)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 548)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(846, 76)
        Me.PanelDown.TabIndex = 1
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 50)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(846, 26)
        Me.LabelMensajin.TabIndex = 126
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(678, 16)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 5
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Location = New System.Drawing.Point(759, 16)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAceptar.TabIndex = 4
        Me.ButtonAceptar.Text = "Aceptar"
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'LabelTratamientoSeleccionado
        '
        Me.LabelTratamientoSeleccionado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelTratamientoSeleccionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTratamientoSeleccionado.Location = New System.Drawing.Point(138, 12)
        Me.LabelTratamientoSeleccionado.Name = "LabelTratamientoSeleccionado"
        Me.LabelTratamientoSeleccionado.Size = New System.Drawing.Size(469, 29)
        Me.LabelTratamientoSeleccionado.TabIndex = 3
        Me.LabelTratamientoSeleccionado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "SELECCIÓN"
        '
        'DgvGrupos
        '
        Me.DgvGrupos.AllowUserToAddRows = False
        Me.DgvGrupos.AllowUserToDeleteRows = False
        Me.DgvGrupos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvGrupos.Location = New System.Drawing.Point(12, 86)
        Me.DgvGrupos.MultiSelect = False
        Me.DgvGrupos.Name = "DgvGrupos"
        Me.DgvGrupos.ReadOnly = True
        Me.DgvGrupos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvGrupos.Size = New System.Drawing.Size(240, 432)
        Me.DgvGrupos.TabIndex = 2
        '
        'DgvSubgrupos
        '
        Me.DgvSubgrupos.AllowUserToAddRows = False
        Me.DgvSubgrupos.AllowUserToDeleteRows = False
        Me.DgvSubgrupos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvSubgrupos.Location = New System.Drawing.Point(258, 86)
        Me.DgvSubgrupos.MultiSelect = False
        Me.DgvSubgrupos.Name = "DgvSubgrupos"
        Me.DgvSubgrupos.ReadOnly = True
        Me.DgvSubgrupos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvSubgrupos.Size = New System.Drawing.Size(406, 432)
        Me.DgvSubgrupos.TabIndex = 3
        '
        'PicImagen
        '
        Me.PicImagen.BackColor = System.Drawing.Color.White
        Me.PicImagen.Location = New System.Drawing.Point(670, 86)
        Me.PicImagen.Name = "PicImagen"
        Me.PicImagen.Size = New System.Drawing.Size(167, 329)
        Me.PicImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImagen.TabIndex = 36
        Me.PicImagen.TabStop = False
        '
        'LabSubGrupo
        '
        Me.LabSubGrupo.AutoSize = True
        Me.LabSubGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabSubGrupo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabSubGrupo.Location = New System.Drawing.Point(261, 67)
        Me.LabSubGrupo.Name = "LabSubGrupo"
        Me.LabSubGrupo.Size = New System.Drawing.Size(77, 16)
        Me.LabSubGrupo.TabIndex = 38
        Me.LabSubGrupo.Text = "SubGrupo"
        '
        'LabGrupo
        '
        Me.LabGrupo.AutoSize = True
        Me.LabGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabGrupo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabGrupo.Location = New System.Drawing.Point(15, 67)
        Me.LabGrupo.Name = "LabGrupo"
        Me.LabGrupo.Size = New System.Drawing.Size(50, 16)
        Me.LabGrupo.TabIndex = 37
        Me.LabGrupo.Text = "Grupo"
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormSeleccionadorTratamiento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(846, 624)
        Me.Controls.Add(Me.LabSubGrupo)
        Me.Controls.Add(Me.LabGrupo)
        Me.Controls.Add(Me.PicImagen)
        Me.Controls.Add(Me.DgvSubgrupos)
        Me.Controls.Add(Me.DgvGrupos)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormSeleccionadorTratamiento"
        Me.Text = "Selección de tratamiento"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        Me.PanelDown.PerformLayout()
        CType(Me.DgvGrupos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvSubgrupos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents BtnFase1 As System.Windows.Forms.Button
    Friend WithEvents BtnFase4 As System.Windows.Forms.Button
    Friend WithEvents BtnFase2 As System.Windows.Forms.Button
    Friend WithEvents BtnFase3 As System.Windows.Forms.Button
    Friend WithEvents LabelFaseSeleccionada As System.Windows.Forms.Label
    Friend WithEvents TextBoxBusca As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonBuscar As System.Windows.Forms.Button
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents DgvGrupos As System.Windows.Forms.DataGridView
    Friend WithEvents DgvSubgrupos As System.Windows.Forms.DataGridView
    Friend WithEvents PicImagen As System.Windows.Forms.PictureBox
    Friend WithEvents LabSubGrupo As System.Windows.Forms.Label
    Friend WithEvents LabGrupo As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LabelTratamientoSeleccionado As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
End Class
