<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPlantillas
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
        Me.DgvPlantillas = New System.Windows.Forms.DataGridView()
        Me.BtnNuevaPlantilla = New System.Windows.Forms.Button()
        Me.ButtonEditarPlantilla = New System.Windows.Forms.Button()
        CType(Me.DgvPlantillas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DgvPlantillas
        '
        Me.DgvPlantillas.AllowUserToAddRows = False
        Me.DgvPlantillas.AllowUserToDeleteRows = False
        Me.DgvPlantillas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvPlantillas.Location = New System.Drawing.Point(12, 41)
        Me.DgvPlantillas.MultiSelect = False
        Me.DgvPlantillas.Name = "DgvPlantillas"
        Me.DgvPlantillas.ReadOnly = True
        Me.DgvPlantillas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvPlantillas.Size = New System.Drawing.Size(547, 392)
        Me.DgvPlantillas.TabIndex = 0
        '
        'BtnNuevaPlantilla
        '
        Me.BtnNuevaPlantilla.Location = New System.Drawing.Point(12, 12)
        Me.BtnNuevaPlantilla.Name = "BtnNuevaPlantilla"
        Me.BtnNuevaPlantilla.Size = New System.Drawing.Size(128, 23)
        Me.BtnNuevaPlantilla.TabIndex = 1
        Me.BtnNuevaPlantilla.Text = "Nueva Plantilla"
        Me.BtnNuevaPlantilla.UseVisualStyleBackColor = True
        '
        'ButtonEditarPlantilla
        '
        Me.ButtonEditarPlantilla.Location = New System.Drawing.Point(146, 12)
        Me.ButtonEditarPlantilla.Name = "ButtonEditarPlantilla"
        Me.ButtonEditarPlantilla.Size = New System.Drawing.Size(128, 23)
        Me.ButtonEditarPlantilla.TabIndex = 2
        Me.ButtonEditarPlantilla.Text = "Editar Plantilla"
        Me.ButtonEditarPlantilla.UseVisualStyleBackColor = True
        '
        'FormPlantillas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 445)
        Me.Controls.Add(Me.ButtonEditarPlantilla)
        Me.Controls.Add(Me.BtnNuevaPlantilla)
        Me.Controls.Add(Me.DgvPlantillas)
        Me.MaximizeBox = False
        Me.Name = "FormPlantillas"
        Me.Text = "Plantillas de Agenda"
        CType(Me.DgvPlantillas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DgvPlantillas As System.Windows.Forms.DataGridView
    Friend WithEvents BtnNuevaPlantilla As System.Windows.Forms.Button
    Friend WithEvents ButtonEditarPlantilla As System.Windows.Forms.Button
End Class
