<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPlantillaDia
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ButtonGenerarPlantilla = New System.Windows.Forms.Button()
        Me.ComboBoxIntervalo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.LabelTitular = New System.Windows.Forms.Label()
        Me.LabelDesde = New System.Windows.Forms.Label()
        Me.LabelHasta = New System.Windows.Forms.Label()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.UcSeleccionarHora1 = New OdonGes.UcSeleccionarHora()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(85, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Minutos"
        '
        'ButtonGenerarPlantilla
        '
        Me.ButtonGenerarPlantilla.Location = New System.Drawing.Point(11, 228)
        Me.ButtonGenerarPlantilla.Name = "ButtonGenerarPlantilla"
        Me.ButtonGenerarPlantilla.Size = New System.Drawing.Size(354, 23)
        Me.ButtonGenerarPlantilla.TabIndex = 22
        Me.ButtonGenerarPlantilla.Text = "Generar Plantilla"
        Me.ButtonGenerarPlantilla.UseVisualStyleBackColor = True
        '
        'ComboBoxIntervalo
        '
        Me.ComboBoxIntervalo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxIntervalo.FormattingEnabled = True
        Me.ComboBoxIntervalo.Items.AddRange(New Object() {"5", "10", "15", "30", "60"})
        Me.ComboBoxIntervalo.Location = New System.Drawing.Point(12, 109)
        Me.ComboBoxIntervalo.Name = "ComboBoxIntervalo"
        Me.ComboBoxIntervalo.Size = New System.Drawing.Size(67, 21)
        Me.ComboBoxIntervalo.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(85, 134)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Hasta"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 134)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Desde"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Intervalo entre citas"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Fecha"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Titular"
        '
        'LabelFecha
        '
        Me.LabelFecha.BackColor = System.Drawing.Color.LightGray
        Me.LabelFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFecha.Location = New System.Drawing.Point(74, 10)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(131, 23)
        Me.LabelFecha.TabIndex = 28
        '
        'LabelTitular
        '
        Me.LabelTitular.BackColor = System.Drawing.Color.LightGray
        Me.LabelTitular.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitular.Location = New System.Drawing.Point(73, 38)
        Me.LabelTitular.Name = "LabelTitular"
        Me.LabelTitular.Size = New System.Drawing.Size(292, 23)
        Me.LabelTitular.TabIndex = 29
        '
        'LabelDesde
        '
        Me.LabelDesde.BackColor = System.Drawing.Color.LightSkyBlue
        Me.LabelDesde.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDesde.Location = New System.Drawing.Point(12, 150)
        Me.LabelDesde.Name = "LabelDesde"
        Me.LabelDesde.Size = New System.Drawing.Size(72, 23)
        Me.LabelDesde.TabIndex = 31
        Me.LabelDesde.Text = "09:00"
        Me.LabelDesde.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelHasta
        '
        Me.LabelHasta.BackColor = System.Drawing.Color.LightSkyBlue
        Me.LabelHasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHasta.Location = New System.Drawing.Point(90, 150)
        Me.LabelHasta.Name = "LabelHasta"
        Me.LabelHasta.Size = New System.Drawing.Size(72, 23)
        Me.LabelHasta.TabIndex = 32
        Me.LabelHasta.Text = "21:00"
        Me.LabelHasta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(290, 267)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 33
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'UcSeleccionarHora1
        '
        Me.UcSeleccionarHora1.HoraInicial = ""
        Me.UcSeleccionarHora1.HoraSeleccionada = ""
        Me.UcSeleccionarHora1.Intervalo = 1
        Me.UcSeleccionarHora1.Location = New System.Drawing.Point(266, 10)
        Me.UcSeleccionarHora1.Name = "UcSeleccionarHora1"
        Me.UcSeleccionarHora1.ObjetoDestino = Nothing
        Me.UcSeleccionarHora1.Ocultar5Minutos = False
        Me.UcSeleccionarHora1.Size = New System.Drawing.Size(262, 195)
        Me.UcSeleccionarHora1.SumarMinuto = True
        Me.UcSeleccionarHora1.TabIndex = 30
        Me.UcSeleccionarHora1.Visible = False
        '
        'FormPlantillaDia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 302)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.UcSeleccionarHora1)
        Me.Controls.Add(Me.LabelHasta)
        Me.Controls.Add(Me.LabelDesde)
        Me.Controls.Add(Me.LabelTitular)
        Me.Controls.Add(Me.LabelFecha)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ButtonGenerarPlantilla)
        Me.Controls.Add(Me.ComboBoxIntervalo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPlantillaDia"
        Me.Text = "Generar plantilla día específico"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ButtonGenerarPlantilla As System.Windows.Forms.Button
    Friend WithEvents ComboBoxIntervalo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LabelFecha As System.Windows.Forms.Label
    Friend WithEvents LabelTitular As System.Windows.Forms.Label
    Friend WithEvents UcSeleccionarHora1 As OdonGes.UcSeleccionarHora
    Friend WithEvents LabelDesde As System.Windows.Forms.Label
    Friend WithEvents LabelHasta As System.Windows.Forms.Label
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
End Class
