' Declares the controls and working state of a Windows Forms form, creates the controls in the
' constructor and releases its component container when disposed. Apart from the controls, only
' the three public fields can be reached from outside the class; the rest is private state for the
' form's own code.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports GesFacProMini.FuncionesGlobales
Imports GesFacProMini.Tablas
Imports FuncionesPropias
Imports GesFacProMini.PublicacionesModule


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormDFactura
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabSuma As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents LabTotalConIgic As System.Windows.Forms.Label
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents PanelCobrosPagos As System.Windows.Forms.Panel
    Friend WithEvents ButtonCobroPago As System.Windows.Forms.Button
    Friend WithEvents LabelImportePendiente As System.Windows.Forms.Label
    Friend WithEvents LabelTituloImportePendiente As System.Windows.Forms.Label
    Friend WithEvents DtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonNotas As System.Windows.Forms.Button
    Friend WithEvents ButtonImprimir As System.Windows.Forms.Button
    Friend WithEvents ButtonAnticipo As System.Windows.Forms.Button
    Friend WithEvents ButtonBono As System.Windows.Forms.Button
    Friend WithEvents ButtonAplicarTarjeta As System.Windows.Forms.Button

    Public cFactura As New ClassFactura
    Public eTitularDesdeVinculada As New ClassEntidadCliente
    Public quienLlama As String = ""

#Region "Variables"

    Private cLinea As New ClassEntidadLinea
    Private cLineaOld As New ClassEntidadLinea

    Private dicUsuarios As New Generic.Dictionary(Of Integer, String)
    Private dicOperarios As New Generic.Dictionary(Of Integer, String)

    ''' <summary>
    ''' Starts at -1, a value no zero-based index can take.
    ''' </summary>
    Private indiceLinea As Integer = -1

    Private clienteTipoPVP As Byte = 1
    Private evitarEvento As Boolean = False

    ''' <summary>
    ''' Uses the same -1 starting value as indiceLinea.
    ''' </summary>
    Private idLineaEnProcesoDeBorrado As Integer = -1

    ''' <summary>
    ''' Stays Nothing until assigned, so code reading it must check for Nothing first.
    ''' </summary>
    Private localListaBasesImponibles As List(Of ClassBaseImponible) = Nothing

    Private hayCambioFecha As Boolean = False

    ''' <summary>
    ''' Created empty here, unlike localListaBasesImponibles, so items can be added without a
    ''' Nothing check.
    ''' </summary>
    Private listaAsientosBorrados As List(Of ClassEntidadAsientoBorrado) = New List(Of ClassEntidadAsientoBorrado)
    Private documentoRecuperado As Boolean = False
    Private saldoAnticipo As Single = 0

    Private cerrarFormulario As Boolean = False

    ''' <summary>
    ''' Nothing until assigned, because it is declared without New.
    ''' </summary>
    Private Tarjeta As ClassEntidadTarjetaRegalo

    Private mensajeGeneraLineasDesdeTratamientos As String = ""

#End Region

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent runs, so it must come
    ''' before any use of them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if components.Dispose throws.
        Try
            ' The container is disposed only on an explicit Dispose call, where disposing is True,
            ' not during finalization, and only if it was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
