<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTarjetaRegaloAplicacion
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
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.ButtonTodo = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.TextBoxImporte = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelSaldoDisponible = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxTarjeta = New System.Windows.Forms.TextBox()
        Me.ButtonLocalizarTarjeta = New System.Windows.Forms.Button()
        Me.ButtonJusto = New System.Windows.Forms.Button()
        Me.SuspendLayout()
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
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 246)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(351, 26)
        Me.LabelMensajin.TabIndex = 25
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'ButtonTodo
        '
        Me.ButtonTodo.Image = My.Resources.Resources.flecha_abajo_32
        Me.ButtonTodo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonTodo.Location = New System.Drawing.Point(155, 83)
        Me.ButtonTodo.Name = "ButtonTodo"
        Me.ButtonTodo.Size = New System.Drawing.Size(83, 40)
        Me.ButtonTodo.TabIndex = 34
        Me.ButtonTodo.Text = "TODO"
        Me.ButtonTodo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonTodo.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Image = My.Resources.Resources.cancelar_negro_32
        Me.ButtonCancelar.Location = New System.Drawing.Point(243, 205)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(40, 40)
        Me.ButtonCancelar.TabIndex = 33
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Image = My.Resources.Resources.aceptar32x32
        Me.ButtonAceptar.Location = New System.Drawing.Point(289, 205)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(40, 40)
        Me.ButtonAceptar.TabIndex = 32
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'TextBoxImporte
        '
        Me.TextBoxImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxImporte.Location = New System.Drawing.Point(16, 162)
        Me.TextBoxImporte.Name = "TextBoxImporte"
        Me.TextBoxImporte.Size = New System.Drawing.Size(125, 29)
        Me.TextBoxImporte.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 20)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Importe a aplicar"
        '
        'LabelSaldoDisponible
        '
        Me.LabelSaldoDisponible.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSaldoDisponible.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSaldoDisponible.Location = New System.Drawing.Point(14, 93)
        Me.LabelSaldoDisponible.Name = "LabelSaldoDisponible"
        Me.LabelSaldoDisponible.Size = New System.Drawing.Size(127, 23)
        Me.LabelSaldoDisponible.TabIndex = 29
        Me.LabelSaldoDisponible.Tag = "0"
        Me.LabelSaldoDisponible.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 20)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Saldo disponible"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 20)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Nº TARJETA REGALO"
        '
        'TextBoxTarjeta
        '
        Me.TextBoxTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTarjeta.Location = New System.Drawing.Point(16, 32)
        Me.TextBoxTarjeta.Name = "TextBoxTarjeta"
        Me.TextBoxTarjeta.Size = New System.Drawing.Size(169, 29)
        Me.TextBoxTarjeta.TabIndex = 0
        '
        'ButtonLocalizarTarjeta
        '
        Me.ButtonLocalizarTarjeta.Image = My.Resources.Resources.lupa16x16
        Me.ButtonLocalizarTarjeta.Location = New System.Drawing.Point(191, 21)
        Me.ButtonLocalizarTarjeta.Name = "ButtonLocalizarTarjeta"
        Me.ButtonLocalizarTarjeta.Size = New System.Drawing.Size(40, 40)
        Me.ButtonLocalizarTarjeta.TabIndex = 36
        Me.ButtonLocalizarTarjeta.UseVisualStyleBackColor = True
        '
        'ButtonJusto
        '
        Me.ButtonJusto.Image = My.Resources.Resources.flecha_abajo_32
        Me.ButtonJusto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonJusto.Location = New System.Drawing.Point(244, 83)
        Me.ButtonJusto.Name = "ButtonJusto"
        Me.ButtonJusto.Size = New System.Drawing.Size(83, 40)
        Me.ButtonJusto.TabIndex = 37
        Me.ButtonJusto.Text = "JUSTO"
        Me.ButtonJusto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonJusto.UseVisualStyleBackColor = True
        '
        'FormTarjetaRegaloAplicacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 272)
        Me.Controls.Add(Me.ButtonJusto)
        Me.Controls.Add(Me.ButtonLocalizarTarjeta)
        Me.Controls.Add(Me.TextBoxTarjeta)
        Me.Controls.Add(Me.ButtonTodo)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonAceptar)
        Me.Controls.Add(Me.TextBoxImporte)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelSaldoDisponible)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelMensajin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTarjetaRegaloAplicacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aplicación de saldo de tarjeta regalo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents ButtonTodo As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents TextBoxImporte As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelSaldoDisponible As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTarjeta As System.Windows.Forms.TextBox
    Friend WithEvents ButtonLocalizarTarjeta As System.Windows.Forms.Button
    Friend WithEvents ButtonJusto As System.Windows.Forms.Button
End Class
