<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOdontograma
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

    Friend WithEvents PanelTitulo As System.Windows.Forms.Panel
    Friend WithEvents PanelFases As System.Windows.Forms.Panel
    Friend WithEvents ButtonSeleccionarTratamiento As System.Windows.Forms.Button
    Friend WithEvents LabelPaciente As System.Windows.Forms.Label
    Friend WithEvents LabelTitular As System.Windows.Forms.Label
    Friend WithEvents LabelTratamiento As System.Windows.Forms.Label
    Friend WithEvents PicO As System.Windows.Forms.PictureBox
    Friend WithEvents PicOinfantil As System.Windows.Forms.PictureBox
    Friend WithEvents LabelFaseSeleccionada As System.Windows.Forms.Label
    Friend WithEvents CheInfantil As System.Windows.Forms.CheckBox
    Friend WithEvents CheFaseTodas As System.Windows.Forms.CheckBox
    Friend WithEvents CheFase4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheFase3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheFase2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheFase1 As System.Windows.Forms.CheckBox
    Friend WithEvents PanCambioFaseDGV As System.Windows.Forms.Panel
    Friend WithEvents BtnCambioF4 As System.Windows.Forms.Button
    Friend WithEvents BtnCambioF3 As System.Windows.Forms.Button
    Friend WithEvents BtnCambioF2 As System.Windows.Forms.Button
    Friend WithEvents BtnCambioF1 As System.Windows.Forms.Button
    Friend WithEvents BBtnCambioFcancelar As System.Windows.Forms.Button
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents PanDiente3X As System.Windows.Forms.Panel
    Friend WithEvents PicD3X As System.Windows.Forms.PictureBox
    Friend WithEvents LabNumPieza As System.Windows.Forms.Label
    Friend WithEvents BtnAceptarPic3X As System.Windows.Forms.Button
    Friend WithEvents BtnCerrarPic3X As System.Windows.Forms.Button
    Friend WithEvents panBoca As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents PicD3Xcolor As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxBuscar As System.Windows.Forms.TextBox
    Friend WithEvents DgvTratamientos As System.Windows.Forms.DataGridView
    Friend WithEvents PanelTratamientos As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancelaPanelTratamiento As System.Windows.Forms.Button
    Friend WithEvents BtnAmpliarDGV As System.Windows.Forms.Button
    Friend WithEvents BtnImprimir As System.Windows.Forms.Button
    Friend WithEvents BtnPaciente As System.Windows.Forms.Button
    Friend WithEvents BtnRecetas As System.Windows.Forms.Button
    Friend WithEvents BtnFacturar As System.Windows.Forms.Button
    Friend WithEvents BtnPresupuestar As System.Windows.Forms.Button
    Friend WithEvents BtnBorrar As System.Windows.Forms.Button
    Friend WithEvents PanCuad As System.Windows.Forms.Panel
    Friend WithEvents LabTttuloCuad As System.Windows.Forms.Label
    Friend WithEvents CheCuad3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheCuad4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheCuad2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheCuad1 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnAceptarCuad As System.Windows.Forms.Button
    Friend WithEvents BtnCancelarCuad As System.Windows.Forms.Button
    Friend WithEvents PicCuadrantes As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonBuscarTratamiento As System.Windows.Forms.Button
    Friend WithEvents ButtonFiltrarPorTratamiento As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFiltrarTrata As System.Windows.Forms.TextBox
    Friend WithEvents CmbPieza As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
End Class
