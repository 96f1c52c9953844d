<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonComprobar = New System.Windows.Forms.Button()
        Me.ButtonActualizar = New System.Windows.Forms.Button()
        Me.LabelAplicacionActualizar = New System.Windows.Forms.Label()
        Me.LabelAplicacionActualizarVersion = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelNuevaVersion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonComprobar
        '
        Me.ButtonComprobar.Location = New System.Drawing.Point(66, 106)
        Me.ButtonComprobar.Name = "ButtonComprobar"
        Me.ButtonComprobar.Size = New System.Drawing.Size(199, 23)
        Me.ButtonComprobar.TabIndex = 0
        Me.ButtonComprobar.Text = "Comprobar actualización"
        Me.ButtonComprobar.UseVisualStyleBackColor = True
        '
        'ButtonActualizar
        '
        Me.ButtonActualizar.Enabled = False
        Me.ButtonActualizar.Location = New System.Drawing.Point(66, 273)
        Me.ButtonActualizar.Name = "ButtonActualizar"
        Me.ButtonActualizar.Size = New System.Drawing.Size(199, 23)
        Me.ButtonActualizar.TabIndex = 1
        Me.ButtonActualizar.Text = "Actualizar"
        Me.ButtonActualizar.UseVisualStyleBackColor = True
        '
        'LabelAplicacionActualizar
        '
        Me.LabelAplicacionActualizar.AutoSize = True
        Me.LabelAplicacionActualizar.Location = New System.Drawing.Point(15, 27)
        Me.LabelAplicacionActualizar.Name = "LabelAplicacionActualizar"
        Me.LabelAplicacionActualizar.Size = New System.Drawing.Size(113, 13)
        Me.LabelAplicacionActualizar.TabIndex = 2
        Me.LabelAplicacionActualizar.Text = "Aplicación a actualizar"
        '
        'LabelAplicacionActualizarVersion
        '
        Me.LabelAplicacionActualizarVersion.AutoSize = True
        Me.LabelAplicacionActualizarVersion.Location = New System.Drawing.Point(15, 59)
        Me.LabelAplicacionActualizarVersion.Name = "LabelAplicacionActualizarVersion"
        Me.LabelAplicacionActualizarVersion.Size = New System.Drawing.Size(42, 13)
        Me.LabelAplicacionActualizarVersion.TabIndex = 3
        Me.LabelAplicacionActualizarVersion.Text = "Versión"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelAplicacionActualizar)
        Me.GroupBox1.Controls.Add(Me.LabelAplicacionActualizarVersion)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 88)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Aplicación a actualizar"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LabelNuevaVersion)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 145)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(320, 50)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Nueva versión"
        Me.GroupBox2.Visible = False
        '
        'LabelNuevaVersion
        '
        Me.LabelNuevaVersion.AutoSize = True
        Me.LabelNuevaVersion.Location = New System.Drawing.Point(18, 25)
        Me.LabelNuevaVersion.Name = "LabelNuevaVersion"
        Me.LabelNuevaVersion.Size = New System.Drawing.Size(76, 13)
        Me.LabelNuevaVersion.TabIndex = 0
        Me.LabelNuevaVersion.Text = "Nueva versión"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(12, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(2)
        Me.Label1.Size = New System.Drawing.Size(320, 35)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "NOTA: NO ACTUALICE LA VERSIÓN A MENOS QUE SE LE HAYA INDICADO EXPRESAMENTE"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 308)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonActualizar)
        Me.Controls.Add(Me.ButtonComprobar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Lanletec. Actualizador de aplicaciones"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonComprobar As System.Windows.Forms.Button
    Friend WithEvents ButtonActualizar As System.Windows.Forms.Button
    Friend WithEvents LabelAplicacionActualizar As System.Windows.Forms.Label
    Friend WithEvents LabelAplicacionActualizarVersion As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelNuevaVersion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
