<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGenerarConsentimientoTxt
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
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.ButtonSeleccionarConsentimiento = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelMedico = New System.Windows.Forms.Label()
        Me.LabelConsentimiento = New System.Windows.Forms.Label()
        Me.ButtonSeleccionarMedico = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonGenerar = New System.Windows.Forms.Button()
        Me.CheckBoxMembrete = New System.Windows.Forms.CheckBox()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelPaciente
        '
        Me.LabelPaciente.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPaciente.Location = New System.Drawing.Point(102, 9)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(678, 29)
        Me.LabelPaciente.TabIndex = 1
        Me.LabelPaciente.Tag = "0"
        Me.LabelPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonSeleccionarConsentimiento
        '
        Me.ButtonSeleccionarConsentimiento.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarConsentimiento.Location = New System.Drawing.Point(749, 87)
        Me.ButtonSeleccionarConsentimiento.Name = "ButtonSeleccionarConsentimiento"
        Me.ButtonSeleccionarConsentimiento.Size = New System.Drawing.Size(31, 30)
        Me.ButtonSeleccionarConsentimiento.TabIndex = 3
        Me.ButtonSeleccionarConsentimiento.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonSeleccionarConsentimiento.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(17, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(763, 32)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cumplimente los parámetros"
        Me.GroupBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Paciente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Médico"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelMedico
        '
        Me.LabelMedico.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelMedico.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMedico.Location = New System.Drawing.Point(102, 48)
        Me.LabelMedico.Name = "LabelMedico"
        Me.LabelMedico.Size = New System.Drawing.Size(638, 29)
        Me.LabelMedico.TabIndex = 7
        Me.LabelMedico.Tag = "0"
        Me.LabelMedico.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelConsentimiento
        '
        Me.LabelConsentimiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelConsentimiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelConsentimiento.Location = New System.Drawing.Point(99, 88)
        Me.LabelConsentimiento.Name = "LabelConsentimiento"
        Me.LabelConsentimiento.Size = New System.Drawing.Size(641, 29)
        Me.LabelConsentimiento.TabIndex = 8
        Me.LabelConsentimiento.Tag = "0"
        Me.LabelConsentimiento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonSeleccionarMedico
        '
        Me.ButtonSeleccionarMedico.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarMedico.Location = New System.Drawing.Point(749, 47)
        Me.ButtonSeleccionarMedico.Name = "ButtonSeleccionarMedico"
        Me.ButtonSeleccionarMedico.Size = New System.Drawing.Size(31, 30)
        Me.ButtonSeleccionarMedico.TabIndex = 9
        Me.ButtonSeleccionarMedico.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonSeleccionarMedico.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(14, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Consentimiento"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonGenerar
        '
        Me.ButtonGenerar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGenerar.Location = New System.Drawing.Point(586, 176)
        Me.ButtonGenerar.Name = "ButtonGenerar"
        Me.ButtonGenerar.Size = New System.Drawing.Size(204, 23)
        Me.ButtonGenerar.TabIndex = 11
        Me.ButtonGenerar.Text = "Generar consentimiento"
        Me.ButtonGenerar.UseVisualStyleBackColor = True
        '
        'CheckBoxMembrete
        '
        Me.CheckBoxMembrete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxMembrete.AutoSize = True
        Me.CheckBoxMembrete.Checked = True
        Me.CheckBoxMembrete.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxMembrete.Location = New System.Drawing.Point(472, 182)
        Me.CheckBoxMembrete.Name = "CheckBoxMembrete"
        Me.CheckBoxMembrete.Size = New System.Drawing.Size(108, 17)
        Me.CheckBoxMembrete.TabIndex = 12
        Me.CheckBoxMembrete.Text = "Dibujar membrete"
        Me.CheckBoxMembrete.UseVisualStyleBackColor = True
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 207)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(800, 26)
        Me.LabelMensajin.TabIndex = 13
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'FormGenerarConsentimientoTxt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 233)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.CheckBoxMembrete)
        Me.Controls.Add(Me.ButtonGenerar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButtonSeleccionarMedico)
        Me.Controls.Add(Me.LabelConsentimiento)
        Me.Controls.Add(Me.LabelMedico)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonSeleccionarConsentimiento)
        Me.Controls.Add(Me.LabelPaciente)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormGenerarConsentimientoTxt"
        Me.Text = "Generar consentimiento PDF"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelPaciente As System.Windows.Forms.Label
    Friend WithEvents ButtonSeleccionarConsentimiento As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelMedico As System.Windows.Forms.Label
    Friend WithEvents LabelConsentimiento As System.Windows.Forms.Label
    Friend WithEvents ButtonSeleccionarMedico As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonGenerar As System.Windows.Forms.Button
    Friend WithEvents CheckBoxMembrete As System.Windows.Forms.CheckBox
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
End Class
