' Runs a booking entry screen: on load it fills the time and date, reads two settings through
' oConexion that turn mail and SMS sending on, and loads an existing booking into the text boxes
' when codigoReserva is positive. An on-screen keypad types into whichever text box last took
' focus, held in txtControl by the GotFocus handlers. On accept, the party size, name and phone
' must all be filled in; it then modifies or creates the booking, may save a client, and sends a
' mail and/or shows an SMS dialog, each followed by an Update_BD_Local call. Option Strict Off is
' what lets the late-bound code below compile, such as comparing Button.Tag with strings,
' CallByName, and assigning the Object result of IIf to typed fields.
Option Strict Off

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports UtilidadesNet.Conversiones
Imports UtilidadesNet.Cadenas
Imports Clientes
Imports UtilidadesNet.Disco
Imports System.IO
Imports LineaHorizontalCalendar
Imports ServicioCorreos

Partial Public Class frmNuevaReserva
    Inherits System.Windows.Forms.Form

#Region "Inicializacion"
    Private Sub frmNuevaReserva_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pantallaPrincipal()
    End Sub

    ''' <summary>
    ''' Builds the screen from the fields hora, fecha and codigoReserva, so these need their values
    ''' before Load. The two flags it sets decide later, in btnAceptar_Click, whether a mail or an
    ''' SMS goes out.
    ''' </summary>
    Public Sub pantallaPrincipal()

        txtHoraReserva.Text = Format(hora, A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9135))

        lblFecha.Text = fecha.ToShortDateString
        ' The Tag keeps the full DateTime, because the label text holds only the short date
        ' string.
        lblFecha.Tag = fecha


        mv_Reserva.SelectionEnd = fecha

        ' Reset before each read, so the flag means only that the reader returned at least one
        ' row. The row's contents are never looked at.
        _chkCorreos = False
        Dim pr As Data.DataTableReader
        pr = oConexion.ConsultaBD_DataTableReader(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9146))

        If pr.Read Then
            _chkCorreos = True
        End If
        pr.Close()

        _chkSMS = False
        pr = oConexion.ConsultaBD_DataTableReader(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9282))

        ' When the SMS setting returns a row, the mail input is hidden. txtCorreo keeps its text,
        ' though, and CargarDatosEnLupa below can still fill it, so mail sending in
        ' btnAceptar_Click still depends on that text's length.
        If pr.Read Then
            _chkSMS = True
            picCorreo.Visible = False
            txtCorreo.Visible = False
            Label6.Visible = False
        End If

        pr.Close()

        ' Read once per call here and handed later to EnviarCorreo as its first text argument.
        _plantillaSMSSinCorreo = Me.ObtenerPlantillaSMSSinCorreo
        If codigoReserva > 0 Then
            CargarDatosEnLupa(codigoReserva)
        End If
    End Sub

    ''' <summary>
    ''' Loads one booking into the form. numreserva goes through Val and then CLng before it is
    ''' joined to the query, so only a whole number reaches the text: "42abc" gives 42, "12.7"
    ''' rounds to 13, and "abc" gives 0.
    ''' </summary>
    Public Sub CargarDatosEnLupa(ByVal numreserva As String)

        Dim tabla As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9397)
        If oConexion IsNot Nothing Then
            If LCase(oConexion._conexion.ConnectionString).Contains(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9418)) Or LCase(oConexion._conexion.ConnectionString).Contains(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9427)) Then tabla = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9440)
        End If
        Dim consultasql As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9457) + CStr(CLng(Val(numreserva)))
        Dim rs As Data.DataTableReader
        rs = oConexion.ConsultaBD_DataTableReader(consultasql)
        ' Only the first row is used. With no row, every box keeps its current value.
        If rs.Read Then
            txtNombre.Text = rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7991))
            txtTelefono.Text = rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3941))
            txtNroComensales.Text = rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9532))
            ' Formatted with the same format that pantallaPrincipal uses for hora, so both paths
            ' show the time the same way.
            txtHoraReserva.Text = Format(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9559)), A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9135))
            ' DBNull becomes 0 here and in the next line; the reservation id is kept in _idreserva
            ' for use outside this method.
            idCliente = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9568))), 0, rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9568)))
            _idreserva = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9591))), 0, rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9591)))
            txtCorreo.Text = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(6786))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(6786)))
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Returns an empty string when there is no row or the column is DBNull, so callers never get
    ''' Nothing from this method.
    ''' </summary>
    Private Function ObtenerPlantillaSMSSinCorreo() As String
        Dim plantillaSMSSinCorreo As String = ""
        Dim consultasql As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7261)
        Dim rs As Data.DataTableReader
        rs = oConexion.ConsultaBD_DataTableReader(consultasql)
        If rs.Read Then
            plantillaSMSSinCorreo = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(6786))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(6786)))
        End If
        rs.Close()
        Return plantillaSMSSinCorreo
    End Function

#End Region

    ''' <summary>
    ''' Key handler shared by every keypad button. tecla must be a Button whose Tag holds the key. A
    ''' Tag whose CallByName property value is above 1 is a named key: one tag maps to code 8
    ''' (backspace) and another to 32 (space). Any other Tag is a single character typed as itself.
    ''' </summary>
    Public Sub EscribirTeclado(ByVal tecla As Object)
        Dim c As Integer
        Dim TeclaPulsada As Button = tecla
        ' A button with this particular caption does nothing.
        If TeclaPulsada.Text = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(989) Then Exit Sub
        If txtControl IsNot Nothing Then
            ' The GotFocus handlers select the whole text, so the first key pressed replaces the
            ' content instead of appending to it. Every edit after that happens at the end of the
            ' text.
            If txtControl.SelectionLength = txtControl.Text.Length Then txtControl.Text = ""
            txtControl.SelectionStart = txtControl.Text.Length

            If CallByName(TeclaPulsada.Tag, A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3571), CallType.Get) > 1 Then
                If TeclaPulsada.Tag = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3144) Then
                    c = 8
                Else
                    If TeclaPulsada.Tag = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3074) Then
                        c = 32
                    End If
                End If
            Else
                Dim tecla_aux As Char = TeclaPulsada.Tag
                ' For the one text box matched by name, the key first passes through
                ' ZonaHoraria.textoSoloNumeros before it becomes a character code.
                Select Case txtControl.Name
                    Case A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7338)
                        tecla_aux = ZonaHoraria.textoSoloNumeros(TeclaPulsada.Tag)
                End Select
                ' Asc gives the character code, for example "7" gives 55, which Chr turns back
                ' into a character below.
                c = Asc(tecla_aux)
            End If

            ' From here to On Error GoTo 0, any exception raised by the edit is skipped and
            ' execution moves to the next statement.
            On Error Resume Next
            If txtControl.ReadOnly = False Then
                ' Backspace on "123" leaves "12". Backspace on empty text goes to the Else branch,
                ' where c <> 8 is false, so nothing changes. Code 13 is never appended.
                If c = 8 And Len(txtControl.Text) > 0 Then
                    txtControl.Text = txtControl.Text.Substring(0, Len(txtControl.Text) - 1)
                Else
                    If c <> 8 And c <> 13 Then
                        txtControl.Text = txtControl.Text & Chr(c)
                    End If
                End If
            End If

            On Error GoTo 0
        End If
    End Sub

    ''' <summary>
    ''' Every keypad button goes through the public overload, so the keys always type into the box
    ''' held in txtControl.
    ''' </summary>
    Private Sub EscribirTeclado(ByVal tecla As Object, ByVal e As System.EventArgs) Handles Button23.Click, bt_8.Click, Button24.Click, bt_9.Click, Button25.Click, bt_6.Click, Button26.Click, bt_5.Click, Button27.Click, bt_4.Click, Button28.Click, bt_1.Click, Button29.Click, _
            bt_2.Click, Button30.Click, bt_3.Click, Button31.Click, bt_7.Click, Button32.Click, bt_0.Click, Button33.Click, bt_ce.Click, _
            Button12.Click, Button11.Click, Button13.Click, Button10.Click, Button14.Click, Button9.Click, Button15.Click, Button8.Click, Button16.Click, Button7.Click, Button17.Click, Button6.Click, Button18.Click, Button5.Click, Button19.Click, _
            Button2.Click, Button20.Click, Button21.Click, Button22.Click, Button34.Click, Button35.Click, Button36.Click

        EscribirTeclado(tecla)
    End Sub

    ''' <summary>
    ''' Each GotFocus handler selects all the text, makes its box the keypad target through
    ''' txtControl, and paints the focus colour. The matching LostFocus handler restores the normal
    ''' colour but leaves txtControl pointing at the box.
    ''' </summary>
    Private Sub txtNroComensales_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNroComensales.GotFocus
        txtNroComensales.SelectionStart = 0
        txtNroComensales.SelectionLength = txtNroComensales.TextLength
        txtControl = CType(sender, TextBox)
        txtNroComensales.BackColor = coloreador.ObtenerColor_Foco
    End Sub

    Private Sub txtNroComensales_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNroComensales.LostFocus
        txtNroComensales.BackColor = coloreador.ObtenercolorTextBox
    End Sub

    Private Sub txtNombre_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.GotFocus
        txtNombre.SelectAll()
        txtControl = CType(sender, TextBox)
        txtNombre.BackColor = coloreador.ObtenerColor_Foco
    End Sub

    Private Sub txtNombre_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.LostFocus
        txtNombre.BackColor = coloreador.ObtenercolorTextBox
    End Sub

    Private Sub txtTelefono_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTelefono.GotFocus
        txtTelefono.SelectAll()
        txtControl = CType(sender, TextBox)
        txtTelefono.BackColor = coloreador.ObtenerColor_Foco
    End Sub

    Private Sub txtTelefono_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTelefono.LostFocus
        txtTelefono.BackColor = coloreador.ObtenercolorTextBox
    End Sub

    ''' <summary>
    ''' Order of steps: save the booking, save the client, send the mail, send the SMS, then close
    ''' with OK. If any of the three required boxes is empty, only the message box is shown and the
    ''' form stays open.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If txtNroComensales.Text.Length > 0 And txtNombre.Text.Length > 0 And txtTelefono.Text.Length > 0 Then

            'si viene num Reserva es porque se debe modificar. Sino crearla
            If codigoReserva > 0 Then
                Me.ModificarReserva()
            Else
                Me.CrearReserva()
            End If

            ' A client is saved only when a mail address was typed and ExisteCorreo reports that
            ' it is not already stored.
            If txtCorreo.Text.Length > 0 Then
                If Me.ExisteCorreo(txtCorreo.Text) = False Then
                    GuardarCliente()
                End If
            End If

            ' Mail needs both the setting flag and an address. DatosLocal runs first because the
            ' subject and the body built by TextoCorreo use _NombreLocal, _TelefonoLocal and
            ' _IBAN.
            If _chkCorreos = True And txtCorreo.Text.Length > 0 Then
                DatosLocal()
                Dim enviarUnCorreo As New ServicioCorreos.EnviarCorreo(oConexion, _plantillaSMSSinCorreo, _NombreLocal & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9606) & fecha.ToShortDateString, Me.TextoCorreo, txtCorreo.Text, Nothing, A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9651), A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9692))
                ' Whatever EnviarSendGrid returns is kept in _EstadoCorreo, and the database
                ' update just below runs no matter what that value is.
                _EstadoCorreo = enviarUnCorreo.EnviarSendGrid()
                oConexion.Update_BD_Local(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9707), A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9724), "", False, A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9777) & idReserva, False, "", "", "", -1)
            End If

            ' The SMS step does not depend on the mail step, so both can run for one booking.
            ' DatosLocal is called again because the mail branch may have been skipped.
            If _chkSMS = True Then
                DatosLocal()
                Dim frmEnvioMensaje As New EnvioMensajes.frmMensaje(conexionBD, disco, proc, redimensionador, idioma, CInt(idCliente), Me.TextoMensaje, txtTelefono.Text)
                ' The SMS form is modal, so the update below runs only after the user closes it.
                ' The form is disposed right after.
                frmEnvioMensaje.ShowDialog()
                frmEnvioMensaje.Dispose()
                oConexion.Update_BD_Local(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9707), A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9792), "", False, A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9777) & idReserva, False, "", "", "", -1)
            End If
            ' DialogResult OK tells the calling form that the booking was saved.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Else
            MsgBox(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7465), MsgBoxStyle.Information, A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7514))
        End If
    End Sub

    ''' <summary>
    ''' Joins the venue name, guest name, date, time, venue phone and IBAN with fixed text pieces.
    ''' The venue fields come from DatosLocal, which btnAceptar_Click calls first.
    ''' </summary>
    Private Function TextoMensaje() As String

        Dim str As String = ""

        str = _NombreLocal & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9829) & txtNombre.Text & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9834) & fecha.ToShortDateString() & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9889) & txtHoraReserva.Text & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9904) & _TelefonoLocal & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9949) & _IBAN

        Return str

    End Function

    ''' <summary>
    ''' When both a header and a footer were loaded, the booking details sit between them. Otherwise
    ''' a plain body is built that also names the venue. Header and footer loaded on an earlier call
    ''' stay in place, because ObtenerEncabezadoYPieCorreos only assigns them and never clears them.
    ''' </summary>
    Private Function TextoCorreo() As String
        ObtenerEncabezadoYPieCorreos()
        Dim str As String = ""

        If _pie.Length > 0 And _cabecera.Length > 0 Then
            str = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9962) & _TelefonoLocal & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10019) & _IBAN & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10110) & txtNombre.Text & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10217) & fecha.ToShortDateString & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10316) & txtHoraReserva.Text & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10365) & txtNroComensales.Text & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10412)
            str = _cabecera & str & _pie
        Else
            str = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10521) & _NombreLocal & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10568) & _TelefonoLocal & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10019) & _IBAN & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10649) & txtNombre.Text & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10756) & fecha.ToShortDateString & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10316) & txtHoraReserva.Text & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10365) & txtNroComensales.Text & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(10845)
        End If
        Return str
    End Function

#Region "cabecera y pie del correo "
    ''' <summary>
    ''' Loads _cabecera and _pie only when the query returns a row, both files exist under the
    ''' application's startup folder, and the row's checked column equals 4. In every other case the
    ''' fields keep their earlier values.
    ''' </summary>
    Private Sub ObtenerEncabezadoYPieCorreos()
        Dim sql As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12013)
        Dim rs As Data.DataTableReader
        rs = oConexion.ConsultaBD_DataTableReader(sql)
        If rs.Read Then
            Dim nombreCarpeta As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12114)
            If File.Exists(Application.StartupPath & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12129) & nombreCarpeta & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12132)) And File.Exists(Application.StartupPath & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12129) & nombreCarpeta & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12157)) Then
                If rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12176)) = 4 Then
                    Dim rutaarchivo As String = Application.StartupPath & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12129) & nombreCarpeta & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12132)
                    ' Each file is read in full as text and used as it is, with no trimming.
                    _cabecera = File.ReadAllText(rutaarchivo)
                    rutaarchivo = Application.StartupPath & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12129) & nombreCarpeta & A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12157)
                    _pie = File.ReadAllText(rutaarchivo)
                End If
            End If
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Every row overwrites the venue fields, so the last row wins. With no rows, the earlier
    ''' values stay. Each DBNull column becomes an empty string.
    ''' </summary>
    Private Sub DatosLocal()
        Dim rs As Data.DataTableReader
        rs = oConexion.ConsultaBD_DataTableReader(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12203))
        Do While rs.Read
            _NombreLocal = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7991))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7991)))
            _IBAN = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3849))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3849)))
            _telefono = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3903))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3903)))
            _EmailLocal = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3922))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3922)))
            _movil = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(8004))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(8004)))
            _Direccion = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3415))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3415)))
            _TelefonoLocal = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3941))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3941)))
            _Horario = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(8009))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(8009)))
            _CodigoPostalCiudad = IIf(IsDBNull(rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(8016))), "", rs(A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(8016)))
        Loop
        rs.Close()
    End Sub

#End Region

End Class
