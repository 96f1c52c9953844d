Public Class FormUsuarioDetalle
    Public cUsuario As New ClassUsuario                 ' Clase del usuario activo y de la tabla Usuario
    Public seGrabo As Boolean = False                   ' Si ha habido grabación, si llamante = usuarios habrá que recargar diccionarios
    Public titulo As String = "Usuario. Detalle"        ' Título del formulario
    Dim iniciandoForm As Boolean = True                 ' Para los checked/unchecked que cambian al cargar datos    
    Dim hayCambioClave As Boolean = False               ' Inicializar cambio clave
    Dim esAdministrador As Boolean = False              ' Es el usuario actual es administrador
    Dim lTratamientos As List(Of String)                ' Usada en paciente. Lista de nombres de tratamientos
    Dim _HayCambios As Boolean = False                  ' Para activar botón grabar

#Region "PROPIEDADES"

    Private Property HayCambios As Boolean
        Get
            Return _HayCambios
        End Get
        Set(value As Boolean)
            _HayCambios = value
        End Set
    End Property

#End Region

#Region "GNERALES DE MENSAJÍN, SELECCIÓN TRATAMIENTO O DOCUMENTO"

    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)

        ' ********************************************************************************************************************
        ' Fija propiedades texto y colores mensajín, luego hace visible y activa temporizador para que se borre (ApagarMensajin)
        ' ********************************************************************************************************************
        '
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True

    End Sub

    Private Sub PararMensajin()

        ' *********************************************************************************
        ' Para el temporizador de borrado del mensajín y pone visible a False. También Text
        ' *********************************************************************************
        '
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False

    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick

        ' ****************************
        ' Apaga el mensajin al acabar
        ' ****************************
        '
        PararMensajin()

    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click

        ' ******************************************************************************
        ' Al clicar sobre mensajín para el temporizador para que pueda seguir leyéndose
        ' ******************************************************************************
        '
        PararMensajin()

    End Sub

    Private Sub CheckBoxMedico_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxMedico.CheckedChanged

        ' ********************************************************************************************
        ' Si es o no médico muestra /oculta nº de colegiado. Siempre hay cambios salvo en inicialización
        ' ********************************************************************************************
        If iniciandoForm Then Exit Sub
        If CType(sender, CheckBox).Checked Then
            PanelEsMedico.Visible = True
            CheckBoxRecetator.Checked = False
            PanelRecetator.Visible = True
            CheckBoxAccesoOdontograma.Checked = True
        Else
            PanelEsMedico.Visible = False
            CheckBoxRecetator.Checked = False
            PanelRecetator.Visible = False
            CheckBoxAccesoOdontograma.Checked = False
        End If
        HayCambios = True

    End Sub

#End Region

#Region "CARGA DE DATOS Y GRABACIÓN"

    Private Sub FormUsuarioDetalle_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' ***************************************************************
        ' Todo lo inicial de carga. Interfaz, pone datos o deja en blanco
        ' *****************************************************************
        '
        ' *****************************************************************************
        ' Rutina para cambiar color de fondo formulario y controles label y checkbox
        ' *****************************************************************************
        '
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Or TypeOf ctrl Is CheckBox Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctrl As Control In PanelRecetator.Controls
            If TypeOf ctrl Is Label Or TypeOf ctrl Is CheckBox Or TypeOf ctrl Is RadioButton Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctrl As Control In PanelEsMedico.Controls
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        '
        ' *********************************************************************************************
        ' Centrado del formulario en el monitor y MAXIMOS o centrado usando con variable formsPrincipal
        ' *********************************************************************************************
        '
        If Modal Then
            Dim pantalla As Rectangle = My.Computer.Screen.Bounds
            Dim x As Integer = (pantalla.Width - Me.Width) \ 2
            Dim y As Integer = (pantalla.Height - Me.Height) \ 2
            Me.Location = New Point(x, y)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Else
            Me.Location = New Point(0, 0)
        End If
        If Not String.IsNullOrEmpty(titulo) Then Me.Text = titulo
        '
        ' *****************************************************************
        ' Prepara interfaz y presenta datos si no es registro nuevo (id=0)
        ' *****************************************************************
        '
        PreparaInterfaz()
        If cUsuario.eUsuario.Id > 0 Then PresentaDatos()
        '
        ' *****************************
        ' Resetea variables de control
        ' *****************************
        '
        iniciandoForm = False
        HayCambios = False

    End Sub

    Private Sub PreparaInterfaz()

        ' *********************************************************
        ' Creación de nuevo usario activa cajas de contraseña
        ' *********************************************************
        '
        If cUsuario.eUsuario.Id = 0 Then
            TbClave.Visible = True
            TbClaveRepita.Visible = True
        Else
            TbClave.Visible = False
            TbClaveRepita.Visible = False
        End If
        '
        ' *******************************************************************************
        ' El checkbox de médico marcado muestra los paneles de colegiado y recetas
        ' *******************************************************************************
        '
        If cUsuario.eUsuario.EsMedico Then
            PanelRecetator.Visible = True
            PanelEsMedico.Visible = True
        Else
            PanelRecetator.Visible = False
            PanelEsMedico.Visible = False
        End If
        '
        ' *********************************************************************************************
        ' En modificación las cajas de clave y repita serán invisibles y se verá el botón modificar clave
        ' *********************************************************************************************
        '
        If cUsuario.eUsuario.Id > 0 Then
            LabelClave.Visible = False
            LabelRepitaClave.Visible = False
            TbClave.Visible = False
            TbClaveRepita.Visible = False
            ButtonCambiarClave.Visible = True
            hayCambioClave = False
        Else
            ButtonCambiarClave.Visible = False
            hayCambioClave = True
        End If
        '
        ' *********************************************************************************************
        ' Para discriminar el comportamiento generalizado del botón ver/asociar ficha cuerdo usuario
        ' *********************************************************************************************
        '
        If cUsuario.eUsuario.Id = 0 Then ButtonVerFicha.Text = "Asociar ficha"
        '
        ' *********************************************************************************************
        ' Permite o no al usuario acceder al odontograma
        ' *********************************************************************************************
        '
        If cUsuario.eUsuario.AccesoOdontograma Then CheckBoxAccesoOdontograma.Checked = True Else _
        CheckBoxAccesoOdontograma.Checked = False

    End Sub

    Private Sub PresentaDatos()

        ' ******************************************************************************************
        ' Para rellenar los datos iniciales del usuario si no es la creación de un nuevo registro
        ' ******************************************************************************************
        '
        ' ***************************************
        ' Presenta datos en cajas de texto y var
        ' ***************************************
        '
        TbNombre.Text = cUsuario.eUsuario.Nombre
        TbNombreCorto.Text = cUsuario.eUsuario.NombreCorto
        TbIniciales.Text = cUsuario.eUsuario.Iniciales
        TbClave.Text = cUsuario.eUsuario.Clave
        TbClaveRepita.Text = cUsuario.eUsuario.Clave
        If cUsuario.eUsuario.Genero Then
            ComboBoxGenero.SelectedItem = "Hombre"
        Else
            ComboBoxGenero.SelectedItem = "Mujer"
        End If
        '
        ' ***********************************************************
        ' Presenta datos en CheckBox. Médico activa el panel recetas
        ' ************************************************************
        '
        If cUsuario.eUsuario.EjecutarPrograma Then
            CheckBoxEjecutar.Checked = True
        Else
            CheckBoxEjecutar.Checked = False
        End If
        If cUsuario.eUsuario.EsMedico Then
            CheckBoxMedico.Checked = True
            PanelRecetator.Visible = True
        Else
            CheckBoxMedico.Checked = False
            PanelRecetator.Visible = False
        End If
        If cUsuario.eUsuario.EsAdministrador Then
            CheckBoxAdministrador.Checked = True
        Else
            CheckBoxAdministrador.Checked = False
        End If
        If cUsuario.eUsuario.TieneAgenda Then
            CheckBoxAgenda.Checked = True
        Else
            CheckBoxAgenda.Checked = False
        End If
        If cUsuario.eUsuario.Activo Then
            CheckBoxActivo.Checked = True
        Else
            CheckBoxActivo.Checked = False
        End If
        TbColegiado.Text = cUsuario.eUsuario.NumColegiado
        '
        ' ****************************************************************
        ' Acceso a fotos
        ' ****************************************************************
        '
        If cUsuario.eUsuario.AccesoFotos Then
            CheckBoxAccesoFotos.Checked = True
        Else
            CheckBoxAccesoFotos.Checked = False
        End If
        '
        ' ****************************************************************
        ' Es higienista y notas
        ' ****************************************************************
        '
        If cUsuario.eUsuario.EsATS Then
            CheckBoxATS.Checked = True
        Else
            CheckBoxATS.Checked = False
        End If
        TextBoxNotas.Text = cUsuario.eUsuario.Notas
        '
        ' *************************************************************************
        ' Tenga o no ficha lo avisa con el texto del botón asociar o ver respect.
        ' *************************************************************************
        '
        If cUsuario.eUsuario.Id = 0 Then
            ButtonVerFicha.Text = "Asociar ficha"
        ElseIf cUsuario.eUsuario.FichaId = 0 Then
            ButtonVerFicha.Text = "Asociar ficha"
        Else
            ButtonVerFicha.Text = "Ver ficha"
        End If
        '
        ' *********************************************************
        ' Checkbox de odontólogo y recetator sólo si lo es
        ' *********************************************************
        '
        If cUsuario.eUsuario.EsMedico Then
            If cUsuario.eUsuario.Recetator Then
                Me.CheckBoxRecetator.Checked = True
            Else
                Me.CheckBoxRecetator.Checked = False
            End If
            If cUsuario.eUsuario.RecetatorEnPrograma Then
                Me.RbRecetatorEnServidor.Checked = True
                Me.RbRecetatorEnPendrive.Checked = False
            Else
                Me.RbRecetatorEnServidor.Checked = False
                Me.RbRecetatorEnPendrive.Checked = True
            End If
        End If
        '
        ' ****************************************************
        ' Indica si el usuario cargado era administrador
        ' ****************************************************
        '
        If cUsuario.eUsuario.EsAdministrador Then
            esAdministrador = True
        Else
            esAdministrador = False
        End If

    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click

        ' **********************************************************************************************
        ' Dejará grabar sólo si se han hecho cambios, hace comprobaciones finales, y pide el insert
        ' o el update
        ' ***********************************************************************************************
        '
        Me.Cursor = Cursors.WaitCursor
        '
        ' *************************************
        ' No hay cambios se sale sin grabar
        ' *************************************
        '
        If HayCambios = False Then
            Me.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        '
        ' ***************************************
        ' comprobaciones que fallan salen sin más
        ' ***************************************
        '
        If Comprobaciones() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            '
            ' *************************************************************************************
            ' Hace los ajustes de acceso por programa en función administrador y activo necesarios
            ' *************************************************************************************
            '
            Asignaciones()
            If cUsuario.eUsuario.Id = 0 Then
                '
                ' ******************************************************************
                ' Flag false : comprueba solo coincidencia de nombre, iniciales e id
                ' ******************************************************************
                '
                If cUsuario.ComprobarExistencia(False) Then
                    Mensajin("EXISTE OTRO USUARIO CON MISMO NOMBRE, NOMBRE CORTO O INICIALES")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                ElseIf cUsuario.InsertarUsuario Then
                    HayCambios = False
                    seGrabo = True
                    If CargaUsuarios() Then
                        CrearDiccionarios()
                        Mensajin("GRABACIÓN SATISFACTORIA", False)
                    Else
                        Mensajin("OK. APLICAR CAMBIOS REQUIERE REINICIAR", False)
                    End If
                Else
                    Mensajin("EL REGISTRO NO SE GRABÓ")
                End If
            Else
                '
                ' ***************************************************************
                ' Flag true : comprueba coincidencia de nombre, iniciales e id
                ' y clave si el usuario no ha cambiado la suya
                ' ***************************************************************
                '
                If cUsuario.ComprobarExistencia(True) Then
                    Mensajin("EXISTE OTRO USUARIO CON MISMO NOMBRE, NOMBRE CORTO O INICIALES")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                ElseIf esAdministrador And Not cUsuario.eUsuario.EsAdministrador Then
                    ' ********************************************************************************
                    ' Se quita la marca de administrador a quien la tenía: si no hay otro
                    ' administrador se mantiene como administrador activo
                    ' ********************************************************************************
                    '
                    If Not cUsuario.ComprobarExistenciaAdministrador(cUsuario.eUsuario.Id) Then
                        CheckBoxAdministrador.Checked = True
                        CheckBoxActivo.Checked = True
                        CheckBoxEjecutar.Checked = True
                        cUsuario.eUsuario.EsAdministrador = True
                        cUsuario.eUsuario.Activo = True
                        cUsuario.eUsuario.EjecutarPrograma = True
                    End If
                End If
                If cUsuario.ActualizarUsuario Then
                    HayCambios = False
                    seGrabo = True
                    If CargaUsuarios() Then
                        CrearDiccionarios()
                        Mensajin("ACTUALIZACIÓN SATISFACTORIA", False)
                    Else
                        Mensajin("OK. APLICAR CAMBIOS REQUIERE REINICIAR", False)
                    End If
                End If
            End If
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Function Comprobaciones() As Boolean

        ' **************************************************
        ' Devuelve false cuando alguna comprobación no pasa
        ' *************************************************
        '
        Dim resultado As Boolean = False
        '
        ' *****************************************
        ' Mensajes de error activos dan el resultado
        ' *****************************************
        '
        If TbNombre.Text.Trim.Length = 0 Then
            Mensajin("NOMBRE USUARIO OBLIGATORIO")
            TbNombre.Focus()
            Return resultado
        End If
        If TbNombreCorto.Text.Trim.Length = 0 Then
            Mensajin("NOMBRE CORTO USUARIO OLIGATORIO")
            TbNombreCorto.Focus()
            Return resultado
        End If
        If TbIniciales.Text.Trim.Length = 0 Then
            Mensajin("INICIALES USUARIO OBLIGATORIO")
            TbIniciales.Focus()
            Return resultado
        End If
        If hayCambioClave Then
            If TbClave.Text.Trim.Length = 0 Then
                Mensajin("USAR CONTRASEÑA OBLIGATORIO")
                TbClave.Focus()
                Return resultado
            End If
            If String.Compare(TbClave.Text, TbClaveRepita.Text) <> 0 Then
                Mensajin("LAS CONTRASEÑAS NO COINCIDEN")
                TbClave.Text = ""
                TbClaveRepita.Text = ""
                TbClave.Focus()
                Return resultado
            End If
        End If
        '
        ' *****************************************************************
        ' Si no ha dado ningún alto devuelve resultado true, se puede grabar
        ' *****************************************************************
        '
        resultado = True
        Return resultado

    End Function

    Private Sub Asignaciones()

        ' ******************************************************************
        ' Carga valores tras cambios
        ' ******************************************************************
        '
        ' *********************************
        ' Asignaciones desde cajas de texto
        ' *********************************
        '
        cUsuario.eUsuario.Nombre = TbNombre.Text
        cUsuario.eUsuario.Iniciales = TbIniciales.Text
        cUsuario.eUsuario.NombreCorto = TbNombreCorto.Text
        '
        ' ********************************
        ' Asignaciones desde checkBox
        ' ********************************
        '
        ' Que sea administrador es exclusivo, no da acceso a recetas ni lo demás
        '
        If CheckBoxAdministrador.Checked Then
            cUsuario.eUsuario.EsAdministrador = True
        Else
            'el usuario menguar ya se ha validado la imposibilidad de dejar sin administrador
            cUsuario.eUsuario.EsAdministrador = False
        End If
        '
        ' ***************************************************
        ' Si hay que asignar clave se graba sin codificar
        ' ***************************************************
        '
        If hayCambioClave Then cUsuario.eUsuario.Clave = TbClave.Text
        '
        ' ******************************************************
        ' El resto de asignaciones accediendo al checkbox marcado
        ' ******************************************************
        '
        If CStr(ComboBoxGenero.SelectedItem) = "Hombre" Then
            cUsuario.eUsuario.Genero = True
        Else
            cUsuario.eUsuario.Genero = False
        End If
        '
        ' *******************************************************
        ' Permisos de programa requieren estar activado
        '  y siempre es activado si es administrador
        ' *******************************************************
        '
        If CheckBoxEjecutar.Checked Then
            cUsuario.eUsuario.EjecutarPrograma = True
        ElseIf cUsuario.eUsuario.EsAdministrador Then
            'Previsto en validaciones que un administrador no se pueda desactivar
            'o ser eliminado. Pero como por programa admin puede asignar/desasgnar nuevo admin
            'se coloca en privatista esta protección por si acaso.
            cUsuario.eUsuario.EjecutarPrograma = True
            CheckBoxEjecutar.Checked = True
        Else
            cUsuario.eUsuario.EjecutarPrograma = False
        End If
        '
        ' ******************************************************
        ' Médico requiere colegiado
        ' Si se quita médico se forza borrado número colegiado
        ' ******************************************************
        '
        If CheckBoxMedico.Checked Then
            cUsuario.eUsuario.EsMedico = True
            cUsuario.eUsuario.NumColegiado = TbColegiado.Text
        Else
            cUsuario.eUsuario.EsMedico = False
            cUsuario.eUsuario.NumColegiado = ""
        End If
        '
        ' ********************************************************
        ' El acceso a la agenda de pacientes
        ' ********************************************************
        '
        If CheckBoxAgenda.Checked Then
            cUsuario.eUsuario.TieneAgenda = True
        Else
            cUsuario.eUsuario.TieneAgenda = False
        End If
        '
        ' ********************************************************
        ' Activo es necesario para mantenerse ejecutando programa
        ' ********************************************************
        '
        If CheckBoxActivo.Checked Then
            cUsuario.eUsuario.Activo = True
        ElseIf cUsuario.eUsuario.EsAdministrador Then
            CheckBoxActivo.Checked = True
            cUsuario.eUsuario.Activo = True
        Else
            cUsuario.eUsuario.Activo = False
        End If
        '
        ' ********************************************************
        ' Acceso a fotos
        ' ********************************************************
        '
        If CheckBoxAccesoFotos.Checked Then
            cUsuario.eUsuario.AccesoFotos = True
        Else
            cUsuario.eUsuario.AccesoFotos = False
        End If
        '
        ' ********************************************************
        ' Es ATS
        ' ********************************************************
        '
        If CheckBoxATS.Checked Then
            cUsuario.eUsuario.EsATS = True
        Else
            cUsuario.eUsuario.EsATS = False
        End If
        '
        ' ****************************************************************
        ' Mapeo simple de las notas
        ' ****************************************************************
        '
        cUsuario.eUsuario.Notas = TextBoxNotas.Text
        '
        ' ****************************************************************
        ' Recetator asigna uso y tipo
        ' ****************************************************************
        '
        If CheckBoxRecetator.Checked Then
            cUsuario.eUsuario.Recetator = True
        Else
            cUsuario.eUsuario.Recetator = False
        End If
        If RbRecetatorEnServidor.Checked Then
            cUsuario.eUsuario.RecetatorEnPrograma = True
        Else
            cUsuario.eUsuario.RecetatorEnPrograma = False
        End If
        '
        ' ********************************************************************
        ' El acceso o no al odontograma
        ' ********************************************************************
        '
        If CheckBoxAccesoOdontograma.Checked Then
            cUsuario.eUsuario.AccesoOdontograma = True
        Else
            cUsuario.eUsuario.AccesoOdontograma = False
        End If
        '
        ' ******************************************************************************
        ' Los admin id=1 son especiales: siempre permite acceso y es el más admin de todos
        ' ******************************************************************************
        '
        If cUsuario.eUsuario.Id = 1 Then
            cUsuario.eUsuario.EsAdministrador = True
            cUsuario.eUsuario.Activo = True
            cUsuario.eUsuario.EjecutarPrograma = True
            CheckBoxAdministrador.Checked = True
            CheckBoxEjecutar.Checked = True
            CheckBoxActivo.Checked = True
        End If

    End Sub

#End Region

#Region "TEXTO DE CONTRASEÑA, VER FICHA, SUPRIMIR, COLOR CAJAS DE TEXTO"

    Private Sub ButtonCambiarClave_Click(sender As Object, e As EventArgs) Handles ButtonCambiarClave.Click

        ' *********************************************************************
        ' Muestra cajas clave y repita, vacía cajas, y sitúa foco en clave.
        ' *********************************************************************
        '
        LabelClave.Visible = True
        LabelRepitaClave.Visible = True
        TbClave.Visible = True
        TbClaveRepita.Visible = True
        iniciandoForm = True
        TbClave.Text = ""
        TbClaveRepita.Text = ""
        iniciandoForm = False
        TbClave.Focus()

    End Sub

    Private Sub TbClave_TextChanged(sender As Object, e As EventArgs) Handles TbClave.TextChanged

        ' **********************************************************************************
        ' Cuando se modifica clave pq se ha pulsado el botón de cambiar clave activa cambios
        ' **********************************************************************************
        '
        If iniciandoForm Then
        Else
            hayCambioClave = True
        End If
        HayCambios = True

    End Sub

    Private Sub TbClaveRepita_TextChanged(sender As Object, e As EventArgs) Handles TbClaveRepita.TextChanged

        ' *********************************************************************************
        ' Cuando se modifica clave repita es que se ha machacado el password, hay cambios
        ' ********************************************************************************
        '
        If iniciandoForm Then
        Else
            hayCambioClave = True
        End If
        HayCambios = True

    End Sub

    Private Sub ButtonVerFicha_Click(sender As Object, e As EventArgs) Handles ButtonVerFicha.Click

        ' ***********************************************************************
        ' Si el operador no está ligado a una ficha, el botón sirve para ligarlo
        ' al abrir ficha y simplemente seleccionar sin insertar
        ' ***********************************************************************
        '
        If cUsuario.eUsuario.FichaId = 0 Then
            Me.Cursor = Cursors.WaitCursor
            Dim f As New FormPacientes
            f.modoCaptura = True
            f.ShowDialog()
            If Not f.Epaciente Is Nothing Then
                cUsuario.eUsuario.FichaId = f.Epaciente.PacienteCp
                ButtonVerFicha.Text = "Ver ficha"
                HayCambios = True
            End If
            f.Dispose()
            Me.Cursor = Cursors.Default
        Else
            Dim f As New FormPaciente
            f.ClasePaciente.EntidadPaciente.PacienteCp = cUsuario.eUsuario.FichaId
            f.ModoCaptura = True
            f.ShowDialog()
            f.Dispose()
        End If

    End Sub

    Private Sub CajaObtieneFoco(sender As Object, e As EventArgs) Handles TbNombre.GotFocus, TbNombreCorto.GotFocus, TbIniciales.GotFocus, TbClave.GotFocus, TbClaveRepita.GotFocus, TbColegiado.GotFocus, TextBoxNotas.GotFocus

        ' *********************************************************************
        ' Pone en amarillo las cajas que obtienen foco
        ' *********************************************************************
        '
        CType(sender, TextBox).BackColor = Color.Yellow

    End Sub

    Private Sub CajaPierdeFoco(sender As Object, e As EventArgs) Handles TbNombre.LostFocus, TbNombreCorto.LostFocus, TbIniciales.LostFocus, TbClave.LostFocus, TbClaveRepita.LostFocus, TbColegiado.LostFocus, TextBoxNotas.LostFocus

        ' *********************************************************************
        ' Pone color blanco de fondo a las cajas que pierden foco
        ' *********************************************************************
        '
        CType(sender, TextBox).BackColor = Color.White

    End Sub

#End Region

#Region "ACTIVACIÓN DE CAMBIOS"

    Private Sub TbNombre_TextChanged(sender As Object, e As EventArgs) Handles TbNombre.TextChanged

        ' ************************************************
        ' Cambio en nombre del usuario
        ' ************************************************
        '
        HayCambios = True

    End Sub

    Private Sub TbNombreCorto_TextChanged(sender As Object, e As EventArgs) Handles TbNombreCorto.TextChanged

        ' ************************************************
        ' Cambio en nombre corto del usuario
        ' ************************************************
        '
        HayCambios = True

    End Sub

    Private Sub TbIniciales_TextChanged(sender As Object, e As EventArgs) Handles TbIniciales.TextChanged

        ' ************************************************
        ' Cambio en iniciales del usuario
        ' ************************************************
        '
        HayCambios = True

    End Sub

    Private Sub ComboBoxGenero_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxGenero.SelectionChangeCommitted

        ' ****************************************************************
        ' Cambio en sexo del usuario . Nota SelectedIndexChanged TB saltta
        ' en inicio al asignar valor normal.
        ' *****************************************************************
        '
        HayCambios = True

    End Sub

    Private Sub CheckBoxAdministrador_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAdministrador.CheckedChanged

        ' **********************************************************
        ' Si es administrador debe tener el resto de flags activos
        ' **********************************************************
        '
        If CType(sender, CheckBox).Checked Then
            CheckBoxEjecutar.Checked = True
            CheckBoxActivo.Checked = True
        End If
        HayCambios = True

    End Sub

    Private Sub CheckBoxAgenda_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAgenda.CheckedChanged

        ' *********************************************************************
        ' Cambio en acceso de agenda
        ' *********************************************************************
        '
        HayCambios = True

    End Sub

    Private Sub CheckBoxActivo_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxActivo.CheckedChanged

        ' ******************************************************************
        ' Cambio activación
        ' ******************************************************************
        '
        HayCambios = True

    End Sub

    Private Sub CheckBoxATS_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxATS.CheckedChanged

        '********************************************************************
        ' Cambio en higienista
        '********************************************************************
        '
        HayCambios = True

    End Sub

    Private Sub CheckBoxAccesoOdontograma_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAccesoOdontograma.CheckedChanged

        '***************************************************
        ' Permitir o no al usuario entrar al odontograma
        '***************************************************
        HayCambios = True

    End Sub


    Private Sub CheckBoxRecetator_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxRecetator.CheckedChanged

        '****************************************************
        ' Para activar grabar
        '****************************************************
        '
        HayCambios = True

    End Sub


    Private Sub RbRecetatorEnPendrive_CheckedChanged(sender As Object, e As EventArgs) Handles RbRecetatorEnPendrive.CheckedChanged

        '*********************************************************
        ' Para activar al grabar
        '*********************************************************
        '
        HayCambios = True

    End Sub

    Private Sub RbRecetatorEnServidor_CheckedChanged(sender As Object, e As EventArgs) Handles RbRecetatorEnServidor.CheckedChanged

        ' *********************************
        ' Para activar al grabar
        ' **********************************
        '
        HayCambios = True

    End Sub

    Private Sub TextBoxNotas_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNotas.TextChanged

        ' *********************
        ' Para activar al grabar
        ' **********************
        '
        HayCambios = True

    End Sub

    Private Sub CheckBoxEjecutar_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxEjecutar.CheckedChanged

        ' ***************************
        ' Para activar botón grabar
        ' ***************************
        '
        HayCambios = True

    End Sub

    Private Sub CheckBoxAccesoFotos_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAccesoFotos.CheckedChanged

        ' ***************************
        ' Para activar botón grabar
        ' ***************************
        '
        HayCambios = True

    End Sub

    Private Sub TbColegiado_TextChanged(sender As Object, e As EventArgs) Handles TbColegiado.TextChanged

        ' ***************************
        ' Para activar botón grabar
        ' ***************************
        '
        HayCambios = True

    End Sub

#End Region

End Class
