Imports Reservas

''' <summary>
''' Tests the main window. Most tests build a fresh database and a shown window through Abrir; the
''' instance and language tests open it their own way.
''' </summary>
Public Class PrincipalTests

    ''' <summary>
    ''' Kept from BaseNueva so that tests can read or change rows behind the open window.
    ''' </summary>
    Private datos As UtilidadesNet.ConexionNet

    Private Function Abrir() As frmPrincipal
        datos = BaseNueva()
        ' Built with no arguments. Rows changed through datos still show up in it, so it works on
        ' the same database file.
        Dim principal As New frmPrincipal()
        principal.Show()
        Return principal
    End Function

    ''' <summary>
    ''' Each grid row carries its hour text in HeaderCell.Tag. This returns the index of the first
    ''' row tagged hora, for example 14:00, and First throws if no row has that tag.
    ''' </summary>
    Private Shared Function Fila(principal As frmPrincipal, hora As String) As Integer
        Return principal.gridDetalles.Rows.Cast(Of DataGridViewRow).First(Function(f) f.HeaderCell.Tag = hora).Index
    End Function

    ''' <summary>A touch on a cell of the grid.</summary>
    Private Shared Sub Tocar(principal As frmPrincipal, hora As String, columna As Integer)
        ' The cell is made current first and then the button release is raised, so the window acts
        ' on that cell. The coordinates 5,5 only fill the MouseEventArgs.
        principal.gridDetalles.CurrentCell = principal.gridDetalles.Rows(Fila(principal, hora)).Cells(columna)
        Lanzar(principal.gridDetalles, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    ''' <summary>
    ''' Polls hasta every 20 ms for up to 10 seconds, pumping messages so the window's timers can
    ''' tick. It returns the last check, so a timeout shows as a failed Assert.True.
    ''' </summary>
    Private Shared Function Esperar(hasta As Func(Of Boolean)) As Boolean
        Dim limite = Date.Now.AddSeconds(10)
        While Not hasta() And Date.Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return hasta()
    End Function

    <Fact>
    Sub Inicio_MuestraSalonesVisiblesMesasYReservasDelDia()
        Dim principal = Abrir()
        ' Only the visible rooms become panel objects, in order Terraza then Comedor, each
        ' carrying its Salon in Valor.
        Dim salones = principal.PanelTactilSalones.Controls.Cast(Of PanelTactil2017.ObjetoPanel).ToList()
        Assert.Equal({"Terraza", "Comedor"}, salones.Select(Function(s) CType(s.Valor, Salon).nombre))
        Assert.Equal("Terraza", principal.lbl_salon.Text)
        Assert.Equal({"T1", "T2", "T3"}, principal.gridDetalles.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
        ' The grid has one row per time slot, 84 in all. The turn tests show that this count does
        ' not change with the turn.
        Assert.Equal(84, principal.gridDetalles.RowCount)
        ' The booking at 14:00 fills three rows of the first table's column with its name, a note
        ' and the diner count. Each of those cells is tagged with the booking's code, 1.
        Dim celdas = Enumerable.Range(Fila(principal, "14:00"), 3).Select(Function(i) principal.gridDetalles.Rows(i).Cells(0)).ToList()
        Assert.Equal({"Lucía Pérez", "Cumpleaños", "4"}, celdas.Select(Function(c) CStr(c.Value)))
        Assert.All(celdas, Sub(c) Assert.Equal("1", CStr(c.Tag)))
        ' A booked cell is coloured differently from the free slot just before it and from the
        ' second table's 21:00 cell.
        Assert.NotEqual(principal.gridDetalles.Rows(Fila(principal, "13:45")).Cells(0).Style.BackColor, celdas(0).Style.BackColor)
        Assert.NotEqual(celdas(0).Style.BackColor, principal.gridDetalles.Rows(Fila(principal, "21:00")).Cells(1).Style.BackColor)
        ' The switches' starting state comes from the sample data: confirmation is on and Whatsapp
        ' is off.
        Assert.True(principal.btnConfirmacionReserva.Valor)
        Assert.False(principal.btnWhatsapp.Valor)
        principal.Close()
    End Sub

    <Fact>
    Sub Salon_OtroBotonMuestraSusMesasYReservas()
        Dim principal = Abrir()
        ' Controls(1) is Comedor's panel object, and its first child is the button that selects
        ' the room.
        CType(principal.PanelTactilSalones.Controls(1).Controls(0), Button).PerformClick()
        Assert.Equal("Comedor", principal.lbl_salon.Text)
        Assert.Equal({"Mesa 1", "Mesa 2", "Mesa 3"}, principal.gridDetalles.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
        Assert.Equal("Elena Gil", principal.gridDetalles.Rows(Fila(principal, "21:30")).Cells(1).Value)
        ' A room with no table in order shows an empty grid, and touching it does nothing.
        datos.GrabacionBD("UPDATE salonesmesas SET orden = 0 WHERE codsalon = 2")
        CType(principal.PanelTactilSalones.Controls(0).Controls(0), Button).PerformClick()
        ' The room now shows no columns, and raising the mouse-up and double-click handlers on the
        ' empty grid must not throw.
        Assert.Equal(0, principal.gridDetalles.ColumnCount)
        Lanzar(principal.gridDetalles, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Lanzar(principal.gridDetalles, "OnDoubleClick", EventArgs.Empty)
        principal.Close()
    End Sub

    <Fact>
    Sub Turnos_CadaBotonRehaceLasHorasYSeResalta()
        Dim principal = Abrir()
        Dim turnos = {principal.btnHorarioDesayuno, principal.btnHorarioAlmuerzo, principal.btnHorarioCena, principal.btnHorarioTodos}
        For Each turno In turnos
            ' A marker is written in row 0 before each turn button. Afterwards the row must be
            ' empty again and still tagged 06:00, with 84 rows and the 14:00 booking reloaded,
            ' which shows the grid was rebuilt.
            principal.gridDetalles.Rows(0).Cells(0).Value = "x"
            turno.PerformClick()
            Assert.Equal("06:00", principal.gridDetalles.Rows(0).HeaderCell.Tag)
            Assert.Equal(84, principal.gridDetalles.RowCount)
            Assert.Null(principal.gridDetalles.Rows(0).Cells(0).Value)
            Assert.Equal("Lucía Pérez", principal.gridDetalles.Rows(Fila(principal, "14:00")).Cells(0).Value)
            ' Only the pressed turn button is painted Khaki.
            Assert.Equal({turno}, turnos.Where(Function(b) b.BackColor = Color.Khaki))
        Next
        principal.Close()
    End Sub

    <Fact>
    Sub Calendario_MuestraElDiaElegidoYSusReservas()
        Dim principal = Abrir()
        Dim manana = Date.Today.AddDays(1)
        ' Picking tomorrow reloads the grid: tomorrow's 13:30 booking shows, and today's 14:00
        ' booking is gone.
        principal.SelFecha.SetDate(manana)
        Assert.EndsWith(manana.ToShortDateString, principal.lblFecha.Text)
        Assert.Equal("Pablo Sanz", principal.gridDetalles.Rows(Fila(principal, "13:30")).Cells(2).Value)
        Assert.Null(principal.gridDetalles.Rows(Fila(principal, "14:00")).Cells(0).Value)
        principal.Close()
    End Sub

    ''' <summary>Answers the reservation dialog by filling its boxes and accepting; any other dialog with OK.</summary>
    Private Shared Function Reservar(dialogo As Form) As DialogResult
        ' Runs inside Responder's timer tick. It fills the booking dialog and accepts it with its
        ' own button; every other dialog is simply answered OK.
        Dim nueva = TryCast(dialogo, frmNuevaReserva)
        If nueva IsNot Nothing Then
            nueva.txtNroComensales.Text = "3"
            nueva.txtNombre.Text = "Ana Ruiz"
            nueva.txtTelefono.Text = "611222333"
            nueva.btnAceptar.PerformClick()
        End If
        Return DialogResult.OK
    End Function

    <Fact>
    Sub CeldaLibre_ReservaElDiaElegidoYLaPoneEnSuCelda()
        Dim principal = Abrir()
        Dim manana = Date.Today.AddDays(1)
        principal.SelFecha.SetDate(manana)
        ' Touching a free cell opens a new booking for the chosen day. It is saved with room 2 and
        ' table 6, and the hour is stored on the base date 30/12/1899.
        Dim dialogos = Responder(Sub() Tocar(principal, "20:00", 1), AddressOf Reservar)
        Assert.Single(dialogos.OfType(Of frmNuevaReserva))
        Assert.Equal("Ana Ruiz", principal.gridDetalles.Rows(Fila(principal, "20:00")).Cells(1).Value)
        Assert.Equal({manana, #12/30/1899 8:00:00 PM#, 2L, 6L}, datos.ConsultaBD_DataTable("select fecha, hora, codsalon, mesa from reservas where nombre='Ana Ruiz'").Rows(0).ItemArray)
        principal.Close()
    End Sub

    <Fact>
    Sub DobleClic_EditaLaReservaDeLaCelda()
        Dim principal = Abrir()
        Tocar(principal, "14:00", 0)
        ' Double-clicking a booked cell opens the dialog on that booking. Accepting renames
        ' booking 1 without adding a row, refreshes the cell, and leaves the lupa panel closed.
        Dim dialogos = Responder(Sub() Lanzar(principal.gridDetalles, "OnDoubleClick", EventArgs.Empty), AddressOf Reservar)
        Assert.Single(dialogos.OfType(Of frmNuevaReserva))
        Assert.Equal("Ana Ruiz", Valor(datos, "select nombre from reservas where codigo=1"))
        Assert.Equal(4L, Valor(datos, "select count(*) from reservas"))
        Assert.Equal("Ana Ruiz", principal.gridDetalles.Rows(Fila(principal, "14:00")).Cells(0).Value)
        Assert.False(principal.fr_lupa.Visible)
        principal.Close()
    End Sub

    <Fact>
    Sub Lupa_AbreSobreUnaReservaYSeCierra()
        Dim principal = Abrir()
        ' 14:15 is inside booking 1's three rows, so the touch opens the lupa panel. The panel
        ' disables the grid and the turn buttons until btnSalirLupa is pressed.
        Tocar(principal, "14:15", 0)
        Assert.True(principal.fr_lupa.Visible)
        Assert.False(principal.gridDetalles.Enabled Or principal.btnHorarioCena.Enabled)
        principal.btnSalirLupa.PerformClick()
        Assert.False(principal.fr_lupa.Visible)
        Assert.True(principal.gridDetalles.Enabled And principal.btnHorarioCena.Enabled)
        principal.Close()
    End Sub

    <Fact>
    Sub Borrar_ConSiLlevaElPanelALaPapeleraYRecarga_ConNoNada()
        Dim principal = Abrir()
        Tocar(principal, "14:00", 0)
        ' Answering No keeps the panel open and does not start tmrMovimiento.
        Responder(Sub() principal.btnBorrarReserva.PerformClick(), Function(d) DialogResult.No)
        Assert.True(principal.fr_lupa.Visible)
        Assert.False(principal.tmrMovimiento.Enabled)

        Dim inicio = principal.fr_lupa.Location
        ' Answering Yes hides the lupa and shows fr_borrando moving toward cmdEliminar. The test
        ' waits until it is within 100 px and checks that its height on screen changed. It then
        ' waits for the animation to hide both and re-enable the grid.
        Responder(Sub() principal.btnBorrarReserva.PerformClick(), Function(d) DialogResult.Yes)
        Assert.False(principal.fr_lupa.Visible)
        Assert.True(principal.fr_borrando.Visible And principal.cmdEliminar.Visible)
        Assert.True(Esperar(Function() principal.fr_borrando.Left > principal.cmdEliminar.Left - 100))
        Assert.NotEqual(inicio.Y, principal.fr_borrando.Top)
        Assert.True(Esperar(Function() Not principal.cmdEliminar.Visible))
        Assert.False(principal.fr_borrando.Visible)
        Assert.True(principal.gridDetalles.Enabled)
        principal.Close()
    End Sub

    <Fact>
    Sub Reenviar_SinMensajeriaAvisaYConMensajeriaAbreElMensaje()
        Dim principal = Abrir()
        Tocar(principal, "14:00", 0)
        ' With Whatsapp off, Reenviar shows one notice, which is not the message dialog.
        Dim dialogos = Responder(Sub() principal.btnReenviar.PerformClick(), Function(d) DialogResult.OK)
        Assert.IsNotType(Of EnvioMensajes.frmMensaje)(dialogos.Single())

        principal.btnWhatsapp.Valor = True
        Tocar(principal, "14:00", 0)
        ' The lupa's query is hidden, so its diners are set here.
        principal.lbl_comensales.Text = "4"
        ' Cancelling the message leaves confirmacion_whatsapp false. Sending it with OK sets the
        ' flag, and the text includes the diner count taken from lbl_comensales.
        Responder(Sub() principal.btnReenviar.PerformClick(), Function(d) DialogResult.Cancel)
        Assert.False(CBool(Valor(datos, "select confirmacion_whatsapp from R_reserva where id=1")))
        dialogos = Responder(Sub() principal.btnReenviar.PerformClick(), Function(d) DialogResult.OK)
        Assert.Contains("Casa Reservas, le confirma su reserva", TextoDe(dialogos.OfType(Of EnvioMensajes.frmMensaje).Single()))
        Assert.Contains("para 4 comensales", TextoDe(dialogos.OfType(Of EnvioMensajes.frmMensaje).Single()))
        Assert.True(CBool(Valor(datos, "select confirmacion_whatsapp from R_reserva where id=1")))
        principal.Close()
    End Sub

    <Fact>
    Sub Interruptores_EncenderUnoApagaElOtroYPideLaCuenta()
        Dim principal = Abrir()
        ' Switching Whatsapp on turns the confirmation switch off and opens the service sign-up
        ' dialog; after Cancel the switch stays on. The same holds the other way round, with the
        ' mail service's sign-up dialog.
        Dim dialogos = Responder(Sub() principal.btnWhatsapp.PerformClick(), Function(d) DialogResult.Cancel)
        Assert.True(principal.btnWhatsapp.Valor)
        Assert.False(principal.btnConfirmacionReserva.Valor)
        Assert.IsType(Of EnvioMensajes.frmAltaServicio)(dialogos.Single())

        dialogos = Responder(Sub() principal.btnConfirmacionReserva.PerformClick(), Function(d) DialogResult.Cancel)
        Assert.False(principal.btnWhatsapp.Valor)
        Assert.IsType(Of ServicioCorreos.FrmAltaServicio)(dialogos.Single())
        principal.Close()
    End Sub

    <Fact>
    Sub Reloj_PoneSalonYHora()
        Dim principal = Abrir()
        For Each formato In {False, True}
            ' The tick is raised directly, in both states of btnAmPm. Each time the label must
            ' start with the room name and contain the current time as HH:mm.
            Lanzar(principal.tmrHora, "OnTick", EventArgs.Empty)
            Assert.StartsWith("Terraza", principal.lbl_salon.Text)
            Assert.Contains(Date.Now.ToString("HH:mm"), principal.lbl_salon.Text)
            principal.btnAmPm.PerformClick()
        Next
        principal.Close()
    End Sub

    <Fact>
    Sub ListaDelDia_CubreLaRejillaCambiaDeDiaYVuelve()
        Dim principal = Abrir()
        ' The list panel takes the grid's exact bounds and hides the button that opened it. It
        ' shows today's two bookings in order, with the hour as text.
        principal.cmdVerLista.PerformClick()
        Assert.True(principal.frListaReservas.Visible)
        Assert.Equal(principal.gridDetalles.Bounds, principal.frListaReservas.Bounds)
        Assert.False(principal.cmdVerLista.Visible)
        Assert.Equal({"Lucía Pérez", "Marcos Ruiz"}, principal.gridCitas.Rows.Cast(Of DataGridViewRow).Select(Function(f) f.Cells("nombre_reserva").Value))
        Assert.True(principal.gridCitas.Columns("id_evento").DisplayIndex < principal.gridCitas.Columns("ClienteReferenciado").DisplayIndex)
        Assert.Equal("14:00", principal.gridCitas.Rows(0).Cells("Horas").Value)
        ' The next day has no bookings, going back shows the two again, and Button6 closes the
        ' panel.
        principal.cmdDiaSiguiente.PerformClick()
        Assert.Equal(Date.Today.AddDays(1).ToShortDateString, principal.lblFechaLista.Text)
        Assert.Equal(0, principal.gridCitas.RowCount)
        principal.cmdDiaAnterior.PerformClick()
        Assert.Equal(2, principal.gridCitas.RowCount)
        principal.Button6.PerformClick()
        Assert.False(principal.frListaReservas.Visible)
        Assert.True(principal.cmdVerLista.Visible)
        principal.Close()
    End Sub

    <Fact>
    Sub ListaDelDia_ColumnaMensajeAbreElMensajeConElTelefonoDeLaFila()
        Dim principal = Abrir()
        principal.cmdVerLista.PerformClick()
        ' Clicks the message column of the second row. Cancel leaves mensaje_enviado NULL, while
        ' OK sets it, and the message text starts with that row's phone.
        Dim pulsar = Sub() Lanzar(principal.gridCitas, "OnCellClick", New DataGridViewCellEventArgs(principal.gridCitas.Columns("colMensaje").Index, 1))
        Responder(pulsar, Function(d) DialogResult.Cancel)
        Assert.True(IsDBNull(Valor(datos, "select mensaje_enviado from reservas where codigo=2")))
        Dim dialogos = Responder(pulsar, Function(d) DialogResult.OK)
        Assert.StartsWith("600333444", TextoDe(dialogos.OfType(Of EnvioMensajes.frmMensaje).Single()))
        Assert.True(CBool(Valor(datos, "select mensaje_enviado from reservas where codigo=2")))
        principal.Close()
    End Sub

    <Fact>
    Sub ListaDelDia_ColumnaCorreoSinDireccionValidaPideLaDireccion()
        Dim principal = Abrir()
        principal.cmdVerLista.PerformClick()
        ' The first row's client has no valid address, so the mail column opens frmBuscarEmail.
        ' The answer types a new address and accepts, which stores it in correo.
        Dim dialogos = Responder(Sub() Lanzar(principal.gridCitas, "OnCellClick", New DataGridViewCellEventArgs(principal.gridCitas.Columns("colCorreo").Index, 0)),
                                 Function(d)
                                     Dim buscar = CType(d, frmBuscarEmail)
                                     buscar.txtCorreo.Text = "nueva@correo.example"
                                     buscar.btnAceptar.PerformClick()
                                     Return DialogResult.OK
                                 End Function)
        Assert.IsType(Of frmBuscarEmail)(dialogos.Single())
        Assert.Equal(1L, Valor(datos, "select count(*) from correo where mail_direccion='nueva@correo.example'"))
        principal.Close()
    End Sub

    <Fact>
    Sub Plantilla_YListados_AbrenSusDialogos()
        Dim principal = Abrir()
        ' The template command opens frmPlantillaReserva modally. The listings dialog's text
        ' starts with the database path in the startup folder.
        Assert.IsType(Of ServicioCorreos.frmPlantillaReserva)(Responder(Sub() principal.cmdPlantilla.PerformClick(), Function(d) DialogResult.OK).Single())
        Dim listado = ""
        Responder(Sub() principal.cmdListadosReserva.PerformClick(), Function(d)
                                                                          listado = TextoDe(d)
                                                                          Return DialogResult.OK
                                                                      End Function)
        Assert.StartsWith(Application.StartupPath & "\DatosGestion.mdb", listado)
        principal.Close()
    End Sub

    <Fact>
    Sub Salir_CierraYLiberaLaUnicaInstancia()
        datos = BaseNueva()
        ' Instance returns the same window whatever arguments are passed, until bt_salir disposes
        ' it. After that, the next call builds a new window.
        Dim primera = frmPrincipal.Instance(datos._conexion, "C:\", "Reservas", "Español")
        Assert.Same(primera, frmPrincipal.Instance(datos._conexion, "", "", ""))
        primera.Show()
        primera.bt_salir.PerformClick()
        Assert.True(primera.IsDisposed)
        Dim segunda = frmPrincipal.Instance(datos._conexion, "C:\", "Reservas", "Español")
        Assert.NotSame(primera, segunda)
        segunda.Dispose()
    End Sub

    <Fact>
    Sub Redimensionar_EscalaLosControles()
        Dim principal = Abrir()
        Dim ancho = principal.gridDetalles.Width
        ' The resize handlers are raised around halving the width. The grid scales with the
        ' window, and its width must land within 2 px of half, which allows for integer rounding.
        Lanzar(principal, "OnResizeBegin", EventArgs.Empty)
        principal.Width = principal.Width \ 2
        Lanzar(principal, "OnResizeEnd", EventArgs.Empty)
        Assert.InRange(principal.gridDetalles.Width, ancho \ 2 - 2, ancho \ 2 + 2)
        principal.Close()
    End Sub

    <Fact>
    Sub Idioma_OtroQueElEspanolTraduceElFormulario()
        datos = BaseNueva()
        ' The language is stored in configuracion under Idioma. A window built after the change
        ' shows translated texts, for example Exit on bt_salir.
        datos.GrabacionBD("update configuracion set valor='English' where codigo='Idioma'")
        Dim principal As New frmPrincipal()
        Assert.Equal("Exit", principal.bt_salir.Text)
        principal.Dispose()
    End Sub

End Class
