<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReceta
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
    Friend WithEvents BtnImprimir As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormReceta))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnFechaHoy = New System.Windows.Forms.Button()
        Me.BtnImprimirTrasera = New System.Windows.Forms.Button()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.BtnImprimirRO = New System.Windows.Forms.Button()
        Me.BtnRecetas = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.LabelDni = New System.Windows.Forms.Label()
        Me.LabelNacimiento = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonHistorialRecetado = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(700, 325)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Trasera"
        Me.Label2.Visible = False
        '
        'BtnFechaHoy
        '
        Me.BtnFechaHoy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFechaHoy.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnFechaHoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFechaHoy.Image = CType(resources.GetObject("BtnFechaHoy.Image"), System.Drawing.Image)
        Me.BtnFechaHoy.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnFechaHoy.Location = New System.Drawing.Point(701, 271)
        Me.BtnFechaHoy.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnFechaHoy.Name = "BtnFechaHoy"
        Me.BtnFechaHoy.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnFechaHoy.Size = New System.Drawing.Size(128, 52)
        Me.BtnFechaHoy.TabIndex = 42
        Me.BtnFechaHoy.TabStop = False
        Me.BtnFechaHoy.Text = "Fecha"
        Me.BtnFechaHoy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnFechaHoy, "Poner la fecha a la receta")
        Me.BtnFechaHoy.UseVisualStyleBackColor = False
        Me.BtnFechaHoy.Visible = False
        '
        'BtnImprimirTrasera
        '
        Me.BtnImprimirTrasera.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnImprimirTrasera.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimirTrasera.Image = CType(resources.GetObject("BtnImprimirTrasera.Image"), System.Drawing.Image)
        Me.BtnImprimirTrasera.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnImprimirTrasera.Location = New System.Drawing.Point(701, 384)
        Me.BtnImprimirTrasera.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnImprimirTrasera.Name = "BtnImprimirTrasera"
        Me.BtnImprimirTrasera.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnImprimirTrasera.Size = New System.Drawing.Size(128, 52)
        Me.BtnImprimirTrasera.TabIndex = 4
        Me.BtnImprimirTrasera.TabStop = False
        Me.BtnImprimirTrasera.Text = "Imprimir"
        Me.BtnImprimirTrasera.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnImprimirTrasera, "Imprime la parte trasera de la receta.  Tecla F3")
        Me.BtnImprimirTrasera.UseVisualStyleBackColor = False
        Me.BtnImprimirTrasera.Visible = False
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimir.Image = CType(resources.GetObject("BtnImprimir.Image"), System.Drawing.Image)
        Me.BtnImprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnImprimir.Location = New System.Drawing.Point(697, 69)
        Me.BtnImprimir.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnImprimir.Size = New System.Drawing.Size(128, 52)
        Me.BtnImprimir.TabIndex = 4
        Me.BtnImprimir.TabStop = False
        Me.BtnImprimir.Text = "Imprimir"
        Me.BtnImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnImprimir, "Imprime la parte delantera de la receta.  Tecla F")
        Me.BtnImprimir.UseVisualStyleBackColor = False
        '
        'BtnImprimirRO
        '
        Me.BtnImprimirRO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnImprimirRO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnImprimirRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimirRO.Image = CType(resources.GetObject("BtnImprimirRO.Image"), System.Drawing.Image)
        Me.BtnImprimirRO.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnImprimirRO.Location = New System.Drawing.Point(699, 125)
        Me.BtnImprimirRO.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnImprimirRO.Name = "BtnImprimirRO"
        Me.BtnImprimirRO.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnImprimirRO.Size = New System.Drawing.Size(128, 57)
        Me.BtnImprimirRO.TabIndex = 51
        Me.BtnImprimirRO.TabStop = False
        Me.BtnImprimirRO.Text = "Imprimir R.O."
        Me.BtnImprimirRO.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnImprimirRO, "Imprimir Receta Oficial")
        Me.BtnImprimirRO.UseVisualStyleBackColor = False
        '
        'BtnRecetas
        '
        Me.BtnRecetas.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnRecetas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRecetas.Location = New System.Drawing.Point(602, 12)
        Me.BtnRecetas.Name = "BtnRecetas"
        Me.BtnRecetas.Size = New System.Drawing.Size(221, 31)
        Me.BtnRecetas.TabIndex = 0
        Me.BtnRecetas.TabStop = False
        Me.BtnRecetas.Text = "F1  Seleccionar Medicamentos"
        Me.BtnRecetas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnRecetas.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 69)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(680, 367)
        Me.TextBox1.TabIndex = 2
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(702, 344)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(109, 37)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 16)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Paciente"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(178, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "Año nacimiento"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 16)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "DNI"
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Location = New System.Drawing.Point(73, 5)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(95, 16)
        Me.LabelPaciente.TabIndex = 55
        Me.LabelPaciente.Text = "LabelPaciente"
        '
        'LabelDni
        '
        Me.LabelDni.AutoSize = True
        Me.LabelDni.Location = New System.Drawing.Point(73, 24)
        Me.LabelDni.Name = "LabelDni"
        Me.LabelDni.Size = New System.Drawing.Size(62, 16)
        Me.LabelDni.TabIndex = 56
        Me.LabelDni.Text = "LabelDni"
        '
        'LabelNacimiento
        '
        Me.LabelNacimiento.AutoSize = True
        Me.LabelNacimiento.Location = New System.Drawing.Point(284, 24)
        Me.LabelNacimiento.Name = "LabelNacimiento"
        Me.LabelNacimiento.Size = New System.Drawing.Size(110, 16)
        Me.LabelNacimiento.TabIndex = 57
        Me.LabelNacimiento.Text = "LabelNacimiento"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Delantera"
        Me.Label1.Visible = False
        '
        'ButtonHistorialRecetado
        '
        Me.ButtonHistorialRecetado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonHistorialRecetado.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonHistorialRecetado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonHistorialRecetado.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonHistorialRecetado.Location = New System.Drawing.Point(699, 186)
        Me.ButtonHistorialRecetado.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonHistorialRecetado.Name = "ButtonHistorialRecetado"
        Me.ButtonHistorialRecetado.Padding = New System.Windows.Forms.Padding(4)
        Me.ButtonHistorialRecetado.Size = New System.Drawing.Size(128, 52)
        Me.ButtonHistorialRecetado.TabIndex = 58
        Me.ButtonHistorialRecetado.TabStop = False
        Me.ButtonHistorialRecetado.Text = "Historial Recetado"
        Me.ButtonHistorialRecetado.UseVisualStyleBackColor = False
        '
        'FormReceta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.ClientSize = New System.Drawing.Size(833, 448)
        Me.Controls.Add(Me.ButtonHistorialRecetado)
        Me.Controls.Add(Me.LabelNacimiento)
        Me.Controls.Add(Me.LabelDni)
        Me.Controls.Add(Me.LabelPaciente)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnImprimirRO)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.BtnFechaHoy)
        Me.Controls.Add(Me.BtnRecetas)
        Me.Controls.Add(Me.BtnImprimirTrasera)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnImprimir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormReceta"
        Me.Text = "Receta"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnImprimirTrasera As System.Windows.Forms.Button
    Friend WithEvents BtnRecetas As System.Windows.Forms.Button
    Friend WithEvents BtnFechaHoy As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents BtnImprimirRO As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LabelPaciente As System.Windows.Forms.Label
    Friend WithEvents LabelDni As System.Windows.Forms.Label
    Friend WithEvents LabelNacimiento As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonHistorialRecetado As System.Windows.Forms.Button
End Class
