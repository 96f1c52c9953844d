<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRegistro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRegistro))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TexRegistro = New System.Windows.Forms.TextBox()
        Me.LabelActivarModoAlquiler = New System.Windows.Forms.Label()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.BtnAceptar = New System.Windows.Forms.Button()
        Me.ButtonComprobarEnLinea = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(677, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Introduzca el código de activación que ha recibido o pulse el botón para obtener " & _
            "desde internet"
        '
        'TexRegistro
        '
        Me.TexRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexRegistro.Location = New System.Drawing.Point(25, 96)
        Me.TexRegistro.Name = "TexRegistro"
        Me.TexRegistro.Size = New System.Drawing.Size(720, 26)
        Me.TexRegistro.TabIndex = 1
        '
        'LabelActivarModoAlquiler
        '
        Me.LabelActivarModoAlquiler.AutoSize = True
        Me.LabelActivarModoAlquiler.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelActivarModoAlquiler.Location = New System.Drawing.Point(12, 227)
        Me.LabelActivarModoAlquiler.Name = "LabelActivarModoAlquiler"
        Me.LabelActivarModoAlquiler.Size = New System.Drawing.Size(176, 16)
        Me.LabelActivarModoAlquiler.TabIndex = 6
        Me.LabelActivarModoAlquiler.Text = "Activar en modo alquiler"
        Me.LabelActivarModoAlquiler.Visible = False
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancelar.Image = CType(resources.GetObject("BtnCancelar.Image"), System.Drawing.Image)
        Me.BtnCancelar.Location = New System.Drawing.Point(561, 214)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(89, 42)
        Me.BtnCancelar.TabIndex = 3
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAceptar.Image = CType(resources.GetObject("BtnAceptar.Image"), System.Drawing.Image)
        Me.BtnAceptar.Location = New System.Drawing.Point(656, 213)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(89, 42)
        Me.BtnAceptar.TabIndex = 2
        Me.BtnAceptar.UseVisualStyleBackColor = True
        '
        'ButtonComprobarEnLinea
        '
        Me.ButtonComprobarEnLinea.Location = New System.Drawing.Point(25, 128)
        Me.ButtonComprobarEnLinea.Name = "ButtonComprobarEnLinea"
        Me.ButtonComprobarEnLinea.Size = New System.Drawing.Size(720, 36)
        Me.ButtonComprobarEnLinea.TabIndex = 7
        Me.ButtonComprobarEnLinea.Text = "Obtener código de activación desde www.lanletec.example"
        Me.ButtonComprobarEnLinea.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(70, 167)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(601, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Obtener desde la web requiere registro en Lanletec y tener configurado su códig" & _
            "o de cliente en los parámetros del programa"
        '
        'FormRegistro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 268)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonComprobarEnLinea)
        Me.Controls.Add(Me.LabelActivarModoAlquiler)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.BtnAceptar)
        Me.Controls.Add(Me.TexRegistro)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRegistro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activación de la aplicación OdonGes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TexRegistro As System.Windows.Forms.TextBox
    Friend WithEvents BtnAceptar As System.Windows.Forms.Button
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents LabelActivarModoAlquiler As System.Windows.Forms.Label
    Friend WithEvents ButtonComprobarEnLinea As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
