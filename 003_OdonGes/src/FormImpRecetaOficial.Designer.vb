<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImpRecetaOficial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormImpRecetaOficial))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.TexNacimiento = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TexNIF = New System.Windows.Forms.TextBox()
        Me.TexNombre = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabPaciente = New System.Windows.Forms.Label()
        Me.LabImprimiendo = New System.Windows.Forms.Label()
        Me.ButtonAbrirRecetator = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(151, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Cumplimentar e imprimir"
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancelar.Image = CType(resources.GetObject("BtnCancelar.Image"), System.Drawing.Image)
        Me.BtnCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCancelar.Location = New System.Drawing.Point(12, 307)
        Me.BtnCancelar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnCancelar.Size = New System.Drawing.Size(134, 52)
        Me.BtnCancelar.TabIndex = 12
        Me.BtnCancelar.Text = "Cancelar"
        Me.BtnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(12, 109)
        Me.DGV.Name = "DGV"
        Me.DGV.Size = New System.Drawing.Size(726, 191)
        Me.DGV.TabIndex = 10
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimir.Image = CType(resources.GetObject("BtnImprimir.Image"), System.Drawing.Image)
        Me.BtnImprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnImprimir.Location = New System.Drawing.Point(604, 307)
        Me.BtnImprimir.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnImprimir.Size = New System.Drawing.Size(134, 52)
        Me.BtnImprimir.TabIndex = 54
        Me.BtnImprimir.Text = "Imprimir"
        Me.BtnImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnImprimir.UseVisualStyleBackColor = True
        '
        'TexNacimiento
        '
        Me.TexNacimiento.Location = New System.Drawing.Point(582, 48)
        Me.TexNacimiento.MaxLength = 4
        Me.TexNacimiento.Name = "TexNacimiento"
        Me.TexNacimiento.Size = New System.Drawing.Size(97, 22)
        Me.TexNacimiento.TabIndex = 60
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(579, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "Año nacimiento"
        '
        'TexNIF
        '
        Me.TexNIF.Location = New System.Drawing.Point(16, 48)
        Me.TexNIF.MaxLength = 9
        Me.TexNIF.Name = "TexNIF"
        Me.TexNIF.Size = New System.Drawing.Size(100, 22)
        Me.TexNIF.TabIndex = 55
        '
        'TexNombre
        '
        Me.TexNombre.Location = New System.Drawing.Point(133, 48)
        Me.TexNombre.MaxLength = 45
        Me.TexNombre.Name = "TexNombre"
        Me.TexNombre.Size = New System.Drawing.Size(443, 22)
        Me.TexNombre.TabIndex = 56
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "D.N.I."
        '
        'LabPaciente
        '
        Me.LabPaciente.AutoSize = True
        Me.LabPaciente.Location = New System.Drawing.Point(137, 29)
        Me.LabPaciente.Name = "LabPaciente"
        Me.LabPaciente.Size = New System.Drawing.Size(61, 16)
        Me.LabPaciente.TabIndex = 57
        Me.LabPaciente.Text = "Paciente"
        '
        'LabImprimiendo
        '
        Me.LabImprimiendo.AutoSize = True
        Me.LabImprimiendo.BackColor = System.Drawing.Color.Black
        Me.LabImprimiendo.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabImprimiendo.ForeColor = System.Drawing.Color.GreenYellow
        Me.LabImprimiendo.Location = New System.Drawing.Point(397, 326)
        Me.LabImprimiendo.Name = "LabImprimiendo"
        Me.LabImprimiendo.Size = New System.Drawing.Size(200, 31)
        Me.LabImprimiendo.TabIndex = 61
        Me.LabImprimiendo.Text = "Imprimiendo..."
        Me.LabImprimiendo.Visible = False
        '
        'ButtonAbrirRecetator
        '
        Me.ButtonAbrirRecetator.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonAbrirRecetator.Location = New System.Drawing.Point(153, 307)
        Me.ButtonAbrirRecetator.Name = "ButtonAbrirRecetator"
        Me.ButtonAbrirRecetator.Size = New System.Drawing.Size(152, 52)
        Me.ButtonAbrirRecetator.TabIndex = 62
        Me.ButtonAbrirRecetator.Text = "Abrir Recetator"
        Me.ButtonAbrirRecetator.UseVisualStyleBackColor = True
        Me.ButtonAbrirRecetator.Visible = False
        '
        'FormImpRecetaOficial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Salmon
        Me.ClientSize = New System.Drawing.Size(750, 371)
        Me.Controls.Add(Me.ButtonAbrirRecetator)
        Me.Controls.Add(Me.LabImprimiendo)
        Me.Controls.Add(Me.TexNacimiento)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TexNIF)
        Me.Controls.Add(Me.TexNombre)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LabPaciente)
        Me.Controls.Add(Me.BtnImprimir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.DGV)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormImpRecetaOficial"
        Me.Text = "Impresión Receta Oficial"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents BtnImprimir As System.Windows.Forms.Button
    Friend WithEvents TexNacimiento As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TexNIF As System.Windows.Forms.TextBox
    Friend WithEvents TexNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabPaciente As System.Windows.Forms.Label
    Friend WithEvents LabImprimiendo As System.Windows.Forms.Label
    Friend WithEvents ButtonAbrirRecetator As System.Windows.Forms.Button

End Class
