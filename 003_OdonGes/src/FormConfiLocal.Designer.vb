<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfiLocal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormConfiLocal))
        Me.CmbOperario = New System.Windows.Forms.ComboBox
        Me.LabGrupo = New System.Windows.Forms.Label
        Me.TexRuta = New System.Windows.Forms.TextBox
        Me.BtnCancelar = New System.Windows.Forms.Button
        Me.BtnSalvar = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TexNombreBD = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CmbOperario
        '
        Me.CmbOperario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperario.FormattingEnabled = True
        Me.CmbOperario.Location = New System.Drawing.Point(29, 171)
        Me.CmbOperario.Name = "CmbOperario"
        Me.CmbOperario.Size = New System.Drawing.Size(242, 24)
        Me.CmbOperario.TabIndex = 32
        '
        'LabGrupo
        '
        Me.LabGrupo.AutoSize = True
        Me.LabGrupo.Location = New System.Drawing.Point(26, 35)
        Me.LabGrupo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabGrupo.Name = "LabGrupo"
        Me.LabGrupo.Size = New System.Drawing.Size(624, 16)
        Me.LabGrupo.TabIndex = 31
        Me.LabGrupo.Text = "Ruta a la carpeta de datos en red (Dejar vacío o con la palabra LOCAL si este ord" & _
            "enador es el servidor)"
        '
        'TexRuta
        '
        Me.TexRuta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexRuta.BackColor = System.Drawing.Color.White
        Me.TexRuta.Location = New System.Drawing.Point(29, 55)
        Me.TexRuta.Margin = New System.Windows.Forms.Padding(4)
        Me.TexRuta.Name = "TexRuta"
        Me.TexRuta.Size = New System.Drawing.Size(774, 22)
        Me.TexRuta.TabIndex = 30
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancelar.Image = CType(resources.GetObject("BtnCancelar.Image"), System.Drawing.Image)
        Me.BtnCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCancelar.Location = New System.Drawing.Point(599, 209)
        Me.BtnCancelar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(100, 42)
        Me.BtnCancelar.TabIndex = 29
        Me.BtnCancelar.Text = "Cancelar"
        Me.BtnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'BtnSalvar
        '
        Me.BtnSalvar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSalvar.Image = CType(resources.GetObject("BtnSalvar.Image"), System.Drawing.Image)
        Me.BtnSalvar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnSalvar.Location = New System.Drawing.Point(703, 209)
        Me.BtnSalvar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSalvar.Name = "BtnSalvar"
        Me.BtnSalvar.Size = New System.Drawing.Size(100, 42)
        Me.BtnSalvar.TabIndex = 28
        Me.BtnSalvar.Text = "Salvar"
        Me.BtnSalvar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnSalvar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 152)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(292, 16)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Usuario por defecto de inicio en este ordenador"
        '
        'TexNombreBD
        '
        Me.TexNombreBD.Location = New System.Drawing.Point(29, 111)
        Me.TexNombreBD.Name = "TexNombreBD"
        Me.TexNombreBD.Size = New System.Drawing.Size(191, 22)
        Me.TexNombreBD.TabIndex = 35
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 92)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Nombre de la Base de datos"
        '
        'FormConfiLocal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(816, 261)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TexNombreBD)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbOperario)
        Me.Controls.Add(Me.LabGrupo)
        Me.Controls.Add(Me.TexRuta)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.BtnSalvar)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormConfiLocal"
        Me.Text = "Configuración Local (este PC)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmbOperario As System.Windows.Forms.ComboBox
    Friend WithEvents LabGrupo As System.Windows.Forms.Label
    Friend WithEvents TexRuta As System.Windows.Forms.TextBox
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents BtnSalvar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TexNombreBD As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
