' Runs the main form's booking grid and its magnifier panel. The shift buttons rebuild the grid
' headers and refill the grid. A click on a cell either opens frmNuevaReserva for a free slot or
' loads that booking into fr_lupa, and from fr_lupa a booking can be deleted while a panel
' animates towards cmdEliminar. A cell's Tag, when set, holds a booking number, and
' gridDetalles_MouseUp, tieneMasReservas and btnBorrarReserva_Click all use it to tell a booked
' cell from a free one. While fr_lupa is open, deshabilitarHabilitarBotones(False) locks the grid
' and the buttons until the magnifier is closed or a deletion is confirmed.
Imports LineaHorizontal
Imports System.Data.OleDb
Imports UtilidadesNet
Imports Listados_Principal
Imports System.Resources

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every query and write in this file goes through this connection wrapper.
    ''' </summary>
    Dim _conn As ConexionNet
    ''' <summary>
    ''' Set from the calendar's SelectionEnd; passed to frmNuevaReserva and compared with the
    ''' current time to decide whether to warn about past hours.
    ''' </summary>
    Dim _fecha_Selecionada As DateTime
    Dim _fecha_lista As DateTime
    ''' <summary>
    ''' Toggled by btnAmPm_Click; tmrHora_Tick reads it to choose between the two clock formats.
    ''' </summary>
    Dim _horaSelecCorrectamente As Boolean
    Dim _salon As String
    ''' <summary>
    ''' Set to -1 by comprobarClienteEstaEnBD when the field is null; left unchanged when the query
    ''' finds no row.
    ''' </summary>
    Dim _NumReservasSinWhatsapp As Long
    Dim _correoLupaReserva As String = ""
    Dim _numReservasConfirmadas As Long
    Dim _numReservasSinConfirmar As Long
    ''' <summary>
    ''' Booking number shown in fr_lupa, taken from the clicked cell's Tag.
    ''' </summary>
    Dim _reserva_MostrandoLupa As Long
    Dim _animandoBorrado As Boolean
    ''' <summary>
    ''' This field and the five below hold the deletion animation state: start and end points, the
    ''' slope and intercept of the straight path between them, the signed X step and the panel size
    ''' to restore.
    ''' </summary>
    Dim _Panel_eliminarReserva As Panel
    Dim _ubicacionInicialPanelLupa As Point
    Dim _ubicacionFinalPanelLupa As Point
    Dim _PendienteYPanelLupaBorrada As Double
    Dim _ordenadaOrigen_ReservaBorrada As Double
    Dim _PasoX_Eliminar As Integer
    Dim _tamañoPanelBorrado As Size
    Dim _Conexion As OleDbConnection
    Dim _gestorRedimensionarNet As RedimensionarNet
    Dim _ColoresNet As ColorearNet
    Dim _directorioFicheroBD As String
    Dim _documentDB As String
    Dim _posicionXTactil As Double
    Dim _posicionYTactil As Double
    Dim _videoURL_Videos As String


    Friend WithEvents bt_salir As System.Windows.Forms.Button
    Friend WithEvents gridDetalles As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_salon As System.Windows.Forms.Label
    Friend WithEvents SelFecha As System.Windows.Forms.MonthCalendar
    Friend WithEvents btnHorarioTodos As System.Windows.Forms.Button
    Friend WithEvents btnHorarioCena As System.Windows.Forms.Button
    Friend WithEvents btnHorarioAlmuerzo As System.Windows.Forms.Button
    Friend WithEvents btnHorarioDesayuno As System.Windows.Forms.Button
    Friend WithEvents fr_lupa As System.Windows.Forms.Panel
    Friend WithEvents lbl_telefono As System.Windows.Forms.Label
    Friend WithEvents lbl_nombre As System.Windows.Forms.Label
    Friend WithEvents lbl_hora As System.Windows.Forms.Label
    Friend WithEvents lbl_comensales As System.Windows.Forms.Label
    Friend WithEvents tmrBasura As System.Windows.Forms.Timer
    Friend WithEvents fr_borrando As System.Windows.Forms.Panel
    Friend WithEvents lbl_TelefonoBorrar As System.Windows.Forms.Label
    Friend WithEvents btnConfirmacionReserva As btnOnOff
    Friend WithEvents btnWhatsapp As btnOnOff
    Friend WithEvents btnReenviar As System.Windows.Forms.Button
    Friend WithEvents lbl_Correo As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblFechaLista As System.Windows.Forms.Label
    Friend WithEvents cmdEliminar As System.Windows.Forms.PictureBox
    Friend WithEvents tmrMovimiento As System.Windows.Forms.Timer

    ''' <summary>
    ''' Clears value, Tag and background of every cell. Since a Nothing Tag marks a free cell,
    ''' afterwards every cell opens the new-booking dialog when clicked.
    ''' </summary>
    Private Sub borrardatos()
        For Each row As DataGridViewRow In gridDetalles.Rows
            For Each col As DataGridViewColumn In gridDetalles.Columns
                gridDetalles.Rows(row.Index).Cells(col.Index).Style.BackColor = _ColoresNet.ObtenercolorTextBox
                gridDetalles.Rows(row.Index).Cells(col.Index).Value = Nothing
                gridDetalles.Rows(row.Index).Cells(col.Index).Tag = Nothing
            Next
        Next
    End Sub

    ''' <summary>
    ''' m_Instance is cleared before Close so it no longer refers to this form once it is closed.
    ''' </summary>
    Private Sub bt_salir_Click(sender As Object, e As EventArgs) Handles bt_salir.Click

        m_Instance = Nothing
        Close()

    End Sub

    ''' <summary>
    ''' All four shift handlers share one order: headers are rebuilt, the hour range is set from two
    ''' resource strings, bookings are placed, then every button is reset and the sender
    ''' highlighted. Sender must be the button itself, because its BackColor is set late-bound.
    ''' </summary>
    Private Sub btnHorarioTodos_Click(sender As Object, e As EventArgs) Handles btnHorarioTodos.Click
        CargarCabeceraGrid()
        CargarCabecera_HoraTurno(MensajesResx.Texto14553, MensajesResx.Texto14564)
        PonerReservas()

        QuitarColorBoton()
        sender.BackColor = _ColoresNet.ObtenerColor_Foco
    End Sub

    Private Sub btnHorarioDesayuno_Click(sender As Object, e As EventArgs) Handles btnHorarioDesayuno.Click
        CargarCabeceraGrid()
        CargarCabecera_HoraTurno(MensajesResx.Texto14553, MensajesResx.Texto14594)
        PonerReservas()

        QuitarColorBoton()
        sender.BackColor = _ColoresNet.ObtenerColor_Foco
    End Sub

    Private Sub btnHorarioAlmuerzo_Click(sender As Object, e As EventArgs) Handles btnHorarioAlmuerzo.Click
        CargarCabeceraGrid()
        CargarCabecera_HoraTurno(MensajesResx.Texto14594, MensajesResx.Texto14605)
        PonerReservas()

        QuitarColorBoton()
        sender.BackColor = _ColoresNet.ObtenerColor_Foco
    End Sub

    Private Sub btnHorarioCena_Click(sender As Object, e As EventArgs) Handles btnHorarioCena.Click
        CargarCabeceraGrid()
        CargarCabecera_HoraTurno(MensajesResx.Texto14605, MensajesResx.Texto14564)
        PonerReservas()

        QuitarColorBoton()
        sender.BackColor = _ColoresNet.ObtenerColor_Foco
    End Sub

    ''' <summary>
    ''' Picks a shift from the current hour. 06:00–12:59 gives breakfast and 13:00–18:59 gives
    ''' lunch; anything else gives dinner, so 05:30 (hour 5) also lands on dinner. Each button is
    ''' passed as sender so that its handler can colour it.
    ''' </summary>
    Sub seleccionarHora()
        If Date.Now.Hour >= 6 And Date.Now.Hour < 13 Then
            btnHorarioDesayuno_Click(btnHorarioDesayuno, Nothing)
        ElseIf Date.Now.Hour >= 13 And Date.Now.Hour < 19 Then
            btnHorarioAlmuerzo_Click(btnHorarioAlmuerzo, Nothing)
        Else
            btnHorarioCena_Click(btnHorarioCena, Nothing)
        End If
    End Sub

    Public Sub QuitarColorBoton()
        btnHorarioAlmuerzo.BackColor = _ColoresNet.ObtenercolorFondoBoton
        btnHorarioDesayuno.BackColor = _ColoresNet.ObtenercolorFondoBoton
        btnHorarioCena.BackColor = _ColoresNet.ObtenercolorFondoBoton
        btnHorarioTodos.BackColor = _ColoresNet.ObtenercolorFondoBoton
    End Sub

    ''' <summary>
    ''' Reads the hour from the row header's Tag, the shift from the column header text and the room
    ''' from the column Name, then branches on whether the clicked cell holds a booking.
    ''' </summary>
    Private Sub gridDetalles_MouseUp(sender As Object, e As MouseEventArgs) Handles gridDetalles.MouseUp
        Dim hora As String
        Dim turno As String
        Dim salon As Integer
        Dim filaOculta As Integer
        Dim columnaOculta As Integer
        Dim numreserva As String


        ' A room with no tables has no cell to touch.
        If gridDetalles.CurrentCell Is Nothing Then Exit Sub
        filaOculta = gridDetalles.CurrentCell.RowIndex
        columnaOculta = gridDetalles.CurrentCell.ColumnIndex
        hora = gridDetalles.Rows(filaOculta).HeaderCell.Tag
        turno = gridDetalles.Columns(columnaOculta).HeaderText
        salon = gridDetalles.Columns(columnaOculta).Name
        ' A row header with no Tag yields Nothing, which VB compares equal to "", so such rows do
        ' nothing on click.
        If hora <> "" Then

            If gridDetalles.SelectedCells.Count > 0 Then
                ' A free cell starts a new booking at that hour, shift and room.
                If gridDetalles.Rows(filaOculta).Cells(columnaOculta).Tag Is Nothing Then
                    ' Future dates skip the check. For today or earlier, the message is only a
                    ' notice: the new-booking dialog still opens after it.
                    If _fecha_Selecionada > Date.Now Then
                    Else
                        If Format(hora, MensajesResx.Texto9135) < Format(Date.Now, MensajesResx.Texto9135) Then
                            MsgBox(MensajesResx.Texto14616,
                                    MsgBoxStyle.Information, MensajesResx.Texto14756)
                        End If
                    End If

                    Dim NuevaReserva As New frmNuevaReserva(conexion, disco_global, proc_global,
                                                            idioma_programa, hora, _fecha_Selecionada,
                                                            lbl_salon.Tag, turno, salon, -1)
                    Dim resultadoAltaReserva As DialogResult = NuevaReserva.ShowDialog
                    ' Bookings are reloaded only when the dialog returns OK; a cancelled dialog
                    ' leaves the grid as it was.
                    If resultadoAltaReserva = DialogResult.OK Then
                        CargarReservas()
                    End If
                Else
                    ' A booked cell stores its number and opens the magnifier with that booking's
                    ' data.
                    _reserva_MostrandoLupa = gridDetalles.Rows(filaOculta).Cells(columnaOculta).Tag
                    CargarDatosEnLupa(gridDetalles.Rows(filaOculta).Cells(columnaOculta).Tag)
                    MostrarLupaReserva()

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Centres fr_lupa over the grid. Top adds gridDetalles.Top: with Top 100, Height 400 and a
    ''' 200-high panel, it gives 100 + 200 - 100 = 200. The colour comes from CurrentCell, which
    ''' gridDetalles_MouseUp has already checked is not Nothing.
    ''' </summary>
    Sub MostrarLupaReserva()
        fr_lupa.Top = gridDetalles.Top + (gridDetalles.Height / 2) - (fr_lupa.Height / 2)
        fr_lupa.Left = (gridDetalles.Width / 2) - (fr_lupa.Width / 2)
        fr_lupa.BackColor = gridDetalles.CurrentCell.Style.BackColor
        fr_lupa.Visible = True
        deshabilitarHabilitarBotones(False)

    End Sub

    ''' <summary>
    ''' One flag drives the grid, the four shift buttons and the exit button together, so the form
    ''' cannot be closed or the grid changed while the magnifier is open.
    ''' </summary>
    Sub deshabilitarHabilitarBotones(ByVal habilitar As Boolean)
        gridDetalles.Enabled = habilitar
        btnHorarioTodos.Enabled = habilitar
        btnHorarioDesayuno.Enabled = habilitar
        btnHorarioCena.Enabled = habilitar
        btnHorarioAlmuerzo.Enabled = habilitar
        bt_salir.Enabled = habilitar
    End Sub

    ''' <summary>
    ''' Appends the booking number to a query held in resources and fills the magnifier labels from
    ''' the first row only; with no row the labels keep their previous text.
    ''' </summary>
    Sub CargarDatosEnLupa(ByVal numreserva As String)

        Dim DB As String = MensajesResx.Texto9397
        If _conn IsNot Nothing Then
            If LCase(_conn._conexion.ConnectionString).Contains(MensajesResx.Texto9418) Or
                LCase(_conn._conexion.ConnectionString).Contains(MensajesResx.Texto9427) Then
                DB = MensajesResx.Texto9440
            End If
        End If
        Dim txtDatosBusqueda As String = MensajesResx.Texto9457 & numreserva

        Dim busquedaDatosReserva As DataTableReader = _conn.ConsultaBD_DataTableReader(txtDatosBusqueda)

        If busquedaDatosReserva.Read Then
            lbl_nombre.Text = busquedaDatosReserva.Item(MensajesResx.Texto7991)
            lbl_telefono.Text = busquedaDatosReserva.Item(MensajesResx.Texto3941)
            lbl_comensales.Text = busquedaDatosReserva.Item(MensajesResx.Texto9532)
            lbl_hora.Text = Format(busquedaDatosReserva.Item(MensajesResx.Texto9559), MensajesResx.Texto9135)

            ' Null counts become 0, so the sum below never meets DBNull.
            _numReservasConfirmadas = IIf(IsDBNull(busquedaDatosReserva.Item(MensajesResx.Texto9568)),
                                            0, busquedaDatosReserva.Item(MensajesResx.Texto9568))
            _numReservasSinConfirmar = IIf(IsDBNull(busquedaDatosReserva.Item(MensajesResx.Texto9591)),
                                               0, busquedaDatosReserva.Item(MensajesResx.Texto9591))
            ' + binds tighter than & in VB, so the counts are added before joining: 2 confirmed
            ' and 3 unconfirmed show 5, not 23.
            btnReenviar.Text = MensajesResx.Texto14799 & _numReservasConfirmadas + _numReservasSinConfirmar & MensajesResx.Texto5773
            ' A null field becomes an empty string. The same value is kept in _correoLupaReserva
            ' and shown in lbl_Correo.
            _correoLupaReserva = IIf(IsDBNull(busquedaDatosReserva.Item(MensajesResx.Texto6786)),
                                            "", busquedaDatosReserva.Item(MensajesResx.Texto6786))
            lbl_Correo.Text = _correoLupaReserva
        End If
        ' The reader is closed whether or not a row was read.
        busquedaDatosReserva.Close()

    End Sub

    ''' <summary>
    ''' Returns True when the phone query finds a row. Apostrophes are doubled so the number stays
    ''' one SQL literal, for example O'Neil becomes O''Neil; the same escaped value is used in both
    ''' places of the query.
    ''' </summary>
    Private Function comprobarClienteEstaEnBD(ByVal Telefono As String) As Boolean
        Dim consulta As String
        Dim resultado As DataTableReader
        Dim telefonoSeguro As String = Replace(Telefono, "'", "''")

        comprobarClienteEstaEnBD = False
        consulta = MensajesResx.Texto12779 & telefonoSeguro & _
                   MensajesResx.Texto12858 & telefonoSeguro & MensajesResx.Texto7634
        resultado = _conn.ConsultaBD_DataTableReader(consulta)
        If resultado.Read Then
            _NumReservasSinWhatsapp = IIf(IsDBNull(resultado.Item(MensajesResx.Texto3284)),
                                             -1, resultado.Item(MensajesResx.Texto3284))
            comprobarClienteEstaEnBD = True
        End If
        resultado.Close()

    End Function

    ''' <summary>
    ''' Returns True on the first selected cell that has a Tag, that is, a booking; an empty
    ''' selection returns False.
    ''' </summary>
    Private Function tieneMasReservas(ByVal filasSeleccionadas As DataGridViewSelectedCellCollection) As Boolean
        Dim filaCelda As DataGridViewCell
        Dim tieneMas As Boolean

        tieneMas = False
        For Each filaCelda In gridDetalles.SelectedCells
            If filaCelda.Tag IsNot Nothing Then
                tieneMas = True
                Exit For
            End If
        Next


        tieneMasReservas = tieneMas

    End Function

    ''' <summary>
    ''' Hides the magnifier and unlocks the controls locked by MostrarLupaReserva.
    ''' </summary>
    Private Sub btnSalirLupa_Click(sender As Object, e As EventArgs) Handles btnSalirLupa.Click
        fr_lupa.Visible = False
        deshabilitarHabilitarBotones(True)
    End Sub

    ''' <summary>
    ''' CurrentCell is still the cell that opened the magnifier, because the grid stays disabled
    ''' while fr_lupa is visible.
    ''' </summary>
    Private Sub btnBorrarReserva_Click(sender As Object, e As EventArgs) Handles btnBorrarReserva.Click

        Dim filaOculta As Integer
        Dim columnaOculta As Integer
        Dim numreserva As String
        Dim Salon As String
        filaOculta = gridDetalles.CurrentCell.RowIndex
        columnaOculta = gridDetalles.CurrentCell.ColumnIndex
        numreserva = gridDetalles.Rows(filaOculta).Cells(columnaOculta).Tag
        Salon = _salon

        Dim resultadoBorrado As MsgBoxResult = MsgBox(MensajesResx.Texto14820 &
                Salon & MensajesResx.Texto9889 &
                numreserva & MensajesResx.Texto14897, MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If resultadoBorrado = MsgBoxResult.Yes Then
            ' The row is deleted in the database before any animation starts. The grid still shows
            ' the booking until CargarReservas runs once the panel has reached the bin (tmrEsperaBorrar).
            borrarReserva(gridDetalles.Rows(filaOculta).Cells(columnaOculta).Tag.ToString)
            ' The size is restored from _tamañoPanelBorrado before the panel is shown, and it
            ' starts at fr_lupa's position, so it replaces the magnifier on screen.
            fr_borrando.Size = _tamañoPanelBorrado
            fr_borrando.BringToFront()
            lbl_TelefonoBorrar.Text = lbl_telefono.Text
            fr_borrando.Location = fr_lupa.Location
            fr_borrando.BackColor = gridDetalles.CurrentCell.Style.BackColor
            fr_lupa.Visible = False
            fr_borrando.Visible = True
            fr_borrando.Refresh()

            cmdEliminar.Visible = True

            With fr_borrando
                _Panel_eliminarReserva = fr_borrando
                _Panel_eliminarReserva.Visible = True
                _Panel_eliminarReserva.BringToFront()
                _Panel_eliminarReserva.Refresh()
                _ubicacionInicialPanelLupa = .Location

                _ubicacionFinalPanelLupa = cmdEliminar.Location
                ' The target Y puts the panel half its height above the bin: cmdEliminar.Top 500
                ' and height 120 give 440.
                _ubicacionFinalPanelLupa.Y = cmdEliminar.Top - .Height / 2

                _animandoBorrado = True

                CalcularTrayectoriaBorrado()

            End With

            ' Controls are unlocked straight away; the animation and the reload carry on from the
            ' timers.
            deshabilitarHabilitarBotones(True)
        End If
    End Sub

    ''' <summary>
    ''' Finds the line y = m·x + b through both points. Start (100,200) and end (500,440) give m =
    ''' 240/400 = 0.6 and b = 440 - 0.6·500 = 140, with a step of +100 because the start lies left
    ''' of the end. When both X are equal, / on integers returns a Double, so m becomes infinity or
    ''' NaN rather than raising an error.
    ''' </summary>
    Private Sub CalcularTrayectoriaBorrado()
        _PendienteYPanelLupaBorrada = (_ubicacionFinalPanelLupa.Y - _ubicacionInicialPanelLupa.Y) /
                                (_ubicacionFinalPanelLupa.X - _ubicacionInicialPanelLupa.X)
        _ordenadaOrigen_ReservaBorrada = _ubicacionFinalPanelLupa.Y -
                                            _PendienteYPanelLupaBorrada * _ubicacionFinalPanelLupa.X
        If _ubicacionInicialPanelLupa.X > _ubicacionFinalPanelLupa.X Then
            _PasoX_Eliminar = -100
        Else
            _PasoX_Eliminar = 100
        End If
        tmrMovimiento.Enabled = True

    End Sub

    ''' <summary>
    ''' Appends the booking number to a statement held in resources and runs it through GrabacionBD.
    ''' </summary>
    Sub borrarReserva(ByVal numReserva As String)
        Dim sqlBorrado As String = MensajesResx.Texto14900 & numReserva
        _conn.GrabacionBD(sqlBorrado)

    End Sub

    ''' <summary>
    ''' Moves the panel 5 pixels right per tick until its Left reaches cmdEliminar.Left; Left 400
    ''' and target 420 take four moves. The panel is then hidden and the grid reloaded. If the panel
    ''' already starts at or past the bin, the first tick ends it.
    ''' </summary>
    Private Sub tmrBasura_Tick(sender As Object, e As EventArgs) Handles tmrBasura.Tick
        If fr_borrando.Left >= cmdEliminar.Left Then
            tmrBasura.Enabled = False
            fr_borrando.Visible = False
            CargarReservas()
        Else
            fr_borrando.Left += 5

        End If

    End Sub

    ''' <summary>
    ''' Both branches flip the flag and reload, so each click switches the clock format and
    ''' refreshes the grid.
    ''' </summary>
    Private Sub btnAmPm_Click(sender As Object, e As EventArgs) Handles btnAmPm.Click

        If _horaSelecCorrectamente = False Then
            _horaSelecCorrectamente = True
            CargarReservas()
        Else
            _horaSelecCorrectamente = False
            CargarReservas()
        End If

    End Sub


    ''' <summary>
    ''' SelectionEnd is used, so a range selection takes its last day. Both date fields get the same
    ''' value before the reload.
    ''' </summary>
    Private Sub SelFecha_DateChanged(sender As Object, e As DateRangeEventArgs) Handles SelFecha.DateChanged

        _fecha_Selecionada = SelFecha.SelectionEnd
        _fecha_lista = _fecha_Selecionada

        lblFecha.Text = MensajesResx.Texto13374 & _fecha_Selecionada.ToShortDateString

        lblFechaLista.Text = _fecha_lista.ToShortDateString

        CargarReservas()
    End Sub

    ''' <summary>
    ''' With the flag set, the time is formatted with the invariant culture so its text does not
    ''' depend on the machine's regional settings.
    ''' </summary>
    Private Sub tmrHora_Tick(sender As Object, e As EventArgs) Handles tmrHora.Tick
        Dim _HoraCorrecta As String

        If _horaSelecCorrectamente Then
            _HoraCorrecta = Date.Now.ToString(MensajesResx.Texto14426,
                                        System.Globalization.CultureInfo.InvariantCulture)
            lbl_salon.Text = _salon & MensajesResx.Texto14969 & _HoraCorrecta
        Else
            lbl_salon.Text = _salon & MensajesResx.Texto14969 & Date.Now.ToString(MensajesResx.Texto9135)
        End If
    End Sub

    ''' <summary>
    ''' Both branches run the same first statement. Turning the toggle on also runs two more,
    ''' switches the WhatsApp toggle off so the two stay exclusive, and opens the mail account setup
    ''' when tieneCorreo finds no row.
    ''' </summary>
    Private Sub btnConfirmacionReserva_CambiaValor() Handles btnConfirmacionReserva.CambiaValor
        If btnConfirmacionReserva.Valor = False Then
            _conn.GrabacionBD(MensajesResx.Texto14976)
        Else
            _conn.GrabacionBD(MensajesResx.Texto14976)
            _conn.GrabacionBD(MensajesResx.Texto15108)
            _conn.GrabacionBD(MensajesResx.Texto15246)
            btnWhatsapp.Valor = False

            If tieneCorreo() = False Then
                Dim ConfiguraciónCuenta As New ServicioCorreos.FrmAltaServicio(conexion, _posicionXTactil, _posicionYTactil, disco_global, proc_global)
                ConfiguraciónCuenta.ShowDialog()
            End If


        End If

    End Sub

    ''' <summary>
    ''' True when the fixed query returns at least one row; only the first row is checked, and the
    ''' reader is closed either way.
    ''' </summary>
    Function tieneCorreo() As Boolean
        tieneCorreo = False
        Dim QuerySelect As String
        Dim De As DataTableReader

        QuerySelect = MensajesResx.Texto15357
        De = _conn.ConsultaBD_DataTableReader(QuerySelect)

        If De.Read Then
            tieneCorreo = True
        End If
        De.Close()

    End Function
    ''' <summary>
    ''' Same pattern as tieneCorreo with a different query, used to decide whether the WhatsApp
    ''' account setup must be shown.
    ''' </summary>
    Function tieneWA() As Boolean
        tieneWA = False
        Dim QuerySelect As String
        Dim De As DataTableReader

        QuerySelect = MensajesResx.Texto15424
        De = _conn.ConsultaBD_DataTableReader(QuerySelect)

        If De.Read Then
            tieneWA = True
        End If
        De.Close()

    End Function

    ''' <summary>
    ''' Mirrors btnConfirmacionReserva_CambiaValor: turning this toggle on sets the confirmation
    ''' toggle to False and opens the WhatsApp setup when tieneWA finds no row.
    ''' </summary>
    Private Sub btnWhatsapp_CambiaValor() Handles btnWhatsapp.CambiaValor
        If btnWhatsapp.Valor = False Then
            _conn.GrabacionBD(MensajesResx.Texto15246)
        Else
            _conn.GrabacionBD(MensajesResx.Texto15246)
            _conn.GrabacionBD(MensajesResx.Texto15551)
            _conn.GrabacionBD(MensajesResx.Texto14976)
            btnConfirmacionReserva.Valor = False

            If tieneWA() = False Then
                Dim configuraCuentaWA As New EnvioMensajes.frmAltaServicio(conexion, disco_global, proc_global,
                                            objRedimensionar, idioma_programa)

                configuraCuentaWA.ShowDialog()
            End If

        End If
    End Sub

End Class
