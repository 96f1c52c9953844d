<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcSeleccionarHora
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelHora = New System.Windows.Forms.Label()
        Me.LabelMinutos = New System.Windows.Forms.Label()
        Me.ButtonHoraMas = New System.Windows.Forms.Button()
        Me.ButtonMinutosMenos = New System.Windows.Forms.Button()
        Me.ButtonMinutosMas = New System.Windows.Forms.Button()
        Me.ButtonHoraMenos = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonMasCinco = New System.Windows.Forms.Button()
        Me.ButtonMenosCinco = New System.Windows.Forms.Button()
        Me.ButtonCancela = New System.Windows.Forms.Button()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "HORA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(151, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "MINUTOS"
        '
        'LabelHora
        '
        Me.LabelHora.BackColor = System.Drawing.Color.SteelBlue
        Me.LabelHora.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHora.ForeColor = System.Drawing.Color.White
        Me.LabelHora.Location = New System.Drawing.Point(27, 71)
        Me.LabelHora.Name = "LabelHora"
        Me.LabelHora.Size = New System.Drawing.Size(40, 34)
        Me.LabelHora.TabIndex = 2
        Me.LabelHora.Text = "00"
        Me.LabelHora.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelMinutos
        '
        Me.LabelMinutos.BackColor = System.Drawing.Color.SteelBlue
        Me.LabelMinutos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelMinutos.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMinutos.ForeColor = System.Drawing.Color.White
        Me.LabelMinutos.Location = New System.Drawing.Point(157, 71)
        Me.LabelMinutos.Name = "LabelMinutos"
        Me.LabelMinutos.Size = New System.Drawing.Size(40, 34)
        Me.LabelMinutos.TabIndex = 3
        Me.LabelMinutos.Text = "00"
        Me.LabelMinutos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonHoraMas
        '
        Me.ButtonHoraMas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHoraMas.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Bold)
        Me.ButtonHoraMas.Location = New System.Drawing.Point(68, 71)
        Me.ButtonHoraMas.Name = "ButtonHoraMas"
        Me.ButtonHoraMas.Size = New System.Drawing.Size(20, 34)
        Me.ButtonHoraMas.TabIndex = 4
        Me.ButtonHoraMas.Text = "+"
        Me.ButtonHoraMas.UseVisualStyleBackColor = True
        '
        'ButtonMinutosMenos
        '
        Me.ButtonMinutosMenos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMinutosMenos.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMinutosMenos.Location = New System.Drawing.Point(103, 90)
        Me.ButtonMinutosMenos.Name = "ButtonMinutosMenos"
        Me.ButtonMinutosMenos.Size = New System.Drawing.Size(52, 34)
        Me.ButtonMinutosMenos.TabIndex = 5
        Me.ButtonMinutosMenos.Text = "-60"
        Me.ButtonMinutosMenos.UseVisualStyleBackColor = True
        '
        'ButtonMinutosMas
        '
        Me.ButtonMinutosMas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMinutosMas.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMinutosMas.Location = New System.Drawing.Point(199, 90)
        Me.ButtonMinutosMas.Name = "ButtonMinutosMas"
        Me.ButtonMinutosMas.Size = New System.Drawing.Size(52, 34)
        Me.ButtonMinutosMas.TabIndex = 6
        Me.ButtonMinutosMas.Text = "+60"
        Me.ButtonMinutosMas.UseVisualStyleBackColor = True
        '
        'ButtonHoraMenos
        '
        Me.ButtonHoraMenos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHoraMenos.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Bold)
        Me.ButtonHoraMenos.Location = New System.Drawing.Point(6, 71)
        Me.ButtonHoraMenos.Name = "ButtonHoraMenos"
        Me.ButtonHoraMenos.Size = New System.Drawing.Size(20, 34)
        Me.ButtonHoraMenos.TabIndex = 7
        Me.ButtonHoraMenos.Text = "-"
        Me.ButtonHoraMenos.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ButtonMasCinco)
        Me.Panel1.Controls.Add(Me.ButtonMenosCinco)
        Me.Panel1.Controls.Add(Me.ButtonCancela)
        Me.Panel1.Controls.Add(Me.ButtonOk)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ButtonHoraMenos)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ButtonMinutosMas)
        Me.Panel1.Controls.Add(Me.LabelHora)
        Me.Panel1.Controls.Add(Me.ButtonMinutosMenos)
        Me.Panel1.Controls.Add(Me.LabelMinutos)
        Me.Panel1.Controls.Add(Me.ButtonHoraMas)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(261, 192)
        Me.Panel1.TabIndex = 8
        '
        'ButtonMasCinco
        '
        Me.ButtonMasCinco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMasCinco.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMasCinco.Location = New System.Drawing.Point(199, 54)
        Me.ButtonMasCinco.Name = "ButtonMasCinco"
        Me.ButtonMasCinco.Size = New System.Drawing.Size(52, 34)
        Me.ButtonMasCinco.TabIndex = 12
        Me.ButtonMasCinco.Text = "+5"
        Me.ButtonMasCinco.UseVisualStyleBackColor = True
        '
        'ButtonMenosCinco
        '
        Me.ButtonMenosCinco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMenosCinco.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMenosCinco.Location = New System.Drawing.Point(103, 54)
        Me.ButtonMenosCinco.Name = "ButtonMenosCinco"
        Me.ButtonMenosCinco.Size = New System.Drawing.Size(52, 34)
        Me.ButtonMenosCinco.TabIndex = 11
        Me.ButtonMenosCinco.Text = "-5"
        Me.ButtonMenosCinco.UseVisualStyleBackColor = True
        '
        'ButtonCancela
        '
        Me.ButtonCancela.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancela.Image = My.Resources.Resources.cancelar
        Me.ButtonCancela.Location = New System.Drawing.Point(223, 3)
        Me.ButtonCancela.Name = "ButtonCancela"
        Me.ButtonCancela.Size = New System.Drawing.Size(33, 27)
        Me.ButtonCancela.TabIndex = 10
        Me.ButtonCancela.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOk.Image = My.Resources.Resources.check
        Me.ButtonOk.Location = New System.Drawing.Point(188, 140)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(63, 42)
        Me.ButtonOk.TabIndex = 9
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'UcSeleccionarHora
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "UcSeleccionarHora"
        Me.Size = New System.Drawing.Size(261, 192)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelHora As System.Windows.Forms.Label
    Friend WithEvents LabelMinutos As System.Windows.Forms.Label
    Friend WithEvents ButtonHoraMas As System.Windows.Forms.Button
    Friend WithEvents ButtonMinutosMenos As System.Windows.Forms.Button
    Friend WithEvents ButtonMinutosMas As System.Windows.Forms.Button
    Friend WithEvents ButtonHoraMenos As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancela As System.Windows.Forms.Button
    Friend WithEvents ButtonMasCinco As System.Windows.Forms.Button
    Friend WithEvents ButtonMenosCinco As System.Windows.Forms.Button

End Class
