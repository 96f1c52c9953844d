<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTarjetaRegaloVenta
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
        Me.ButtonSeleccionarCliente = New System.Windows.Forms.Button()
        Me.LabelNumTarjeta = New System.Windows.Forms.Label()
        Me.LabelFechaAlta = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelCliente = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxBeneficiario = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxImporte = New System.Windows.Forms.TextBox()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonFacturar = New System.Windows.Forms.Button()
        Me.ButtonBorrar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ButtonSeleccionarCliente
        '
        Me.ButtonSeleccionarCliente.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarCliente.Location = New System.Drawing.Point(435, 19)
        Me.ButtonSeleccionarCliente.Name = "ButtonSeleccionarCliente"
        Me.ButtonSeleccionarCliente.Size = New System.Drawing.Size(30, 30)
        Me.ButtonSeleccionarCliente.TabIndex = 20
        Me.ButtonSeleccionarCliente.UseVisualStyleBackColor = True
        '
        'LabelNumTarjeta
        '
        Me.LabelNumTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNumTarjeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelNumTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumTarjeta.Location = New System.Drawing.Point(551, 9)
        Me.LabelNumTarjeta.Name = "LabelNumTarjeta"
        Me.LabelNumTarjeta.Size = New System.Drawing.Size(101, 23)
        Me.LabelNumTarjeta.TabIndex = 19
        Me.LabelNumTarjeta.Tag = "0"
        Me.LabelNumTarjeta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelFechaAlta
        '
        Me.LabelFechaAlta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFechaAlta.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelFechaAlta.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFechaAlta.Location = New System.Drawing.Point(551, 41)
        Me.LabelFechaAlta.Name = "LabelFechaAlta"
        Me.LabelFechaAlta.Size = New System.Drawing.Size(101, 23)
        Me.LabelFechaAlta.TabIndex = 18
        Me.LabelFechaAlta.Tag = "0"
        Me.LabelFechaAlta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(503, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "FECHA"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(475, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Nº TARJETA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "CLIENTE"
        '
        'LabelCliente
        '
        Me.LabelCliente.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCliente.Location = New System.Drawing.Point(12, 22)
        Me.LabelCliente.Name = "LabelCliente"
        Me.LabelCliente.Size = New System.Drawing.Size(417, 23)
        Me.LabelCliente.TabIndex = 15
        Me.LabelCliente.Tag = "0"
        Me.LabelCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "BENEFICIARIO"
        '
        'TextBoxBeneficiario
        '
        Me.TextBoxBeneficiario.Location = New System.Drawing.Point(16, 95)
        Me.TextBoxBeneficiario.MaxLength = 50
        Me.TextBoxBeneficiario.Name = "TextBoxBeneficiario"
        Me.TextBoxBeneficiario.Size = New System.Drawing.Size(413, 20)
        Me.TextBoxBeneficiario.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(435, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "IMPORTE"
        '
        'TextBoxImporte
        '
        Me.TextBoxImporte.Location = New System.Drawing.Point(438, 95)
        Me.TextBoxImporte.MaxLength = 8
        Me.TextBoxImporte.Name = "TextBoxImporte"
        Me.TextBoxImporte.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxImporte.TabIndex = 24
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
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 163)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(664, 26)
        Me.LabelMensajin.TabIndex = 25
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Location = New System.Drawing.Point(15, 137)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 26
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonFacturar
        '
        Me.ButtonFacturar.Location = New System.Drawing.Point(96, 137)
        Me.ButtonFacturar.Name = "ButtonFacturar"
        Me.ButtonFacturar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonFacturar.TabIndex = 27
        Me.ButtonFacturar.Text = "Facturar"
        Me.ButtonFacturar.UseVisualStyleBackColor = True
        '
        'ButtonBorrar
        '
        Me.ButtonBorrar.Location = New System.Drawing.Point(177, 137)
        Me.ButtonBorrar.Name = "ButtonBorrar"
        Me.ButtonBorrar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBorrar.TabIndex = 28
        Me.ButtonBorrar.Text = "Borrar"
        Me.ButtonBorrar.UseVisualStyleBackColor = True
        '
        'FormTarjetaRegaloVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 189)
        Me.Controls.Add(Me.ButtonBorrar)
        Me.Controls.Add(Me.ButtonFacturar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.TextBoxImporte)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBoxBeneficiario)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ButtonSeleccionarCliente)
        Me.Controls.Add(Me.LabelNumTarjeta)
        Me.Controls.Add(Me.LabelFechaAlta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelCliente)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTarjetaRegaloVenta"
        Me.Text = "Tarjeta Regalo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonSeleccionarCliente As System.Windows.Forms.Button
    Friend WithEvents LabelNumTarjeta As System.Windows.Forms.Label
    Friend WithEvents LabelFechaAlta As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelCliente As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxBeneficiario As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxImporte As System.Windows.Forms.TextBox
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents ButtonFacturar As System.Windows.Forms.Button
    Friend WithEvents ButtonBorrar As System.Windows.Forms.Button
End Class
