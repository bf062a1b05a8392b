Imports System.IO
Imports Reservas
Imports UtilidadesNet

''' <summary>The new/edit reservation dialog, opened as the main window opens it, one test per job.</summary>
Public Class NuevaReservaTests

    ''' <summary>
    ''' Set by Abrir, so assertions query the same database the dialog writes to.
    ''' </summary>
    Private datos As ConexionNet

    ''' <summary>The dialog on a fresh sample database, for table 1 of room 1 at 21:00 on 15/6/2030.</summary>
    Private Function Abrir(Optional codigo As Long = -1) As frmNuevaReserva
        datos = BaseNueva()
        ' The default codigo of -1 opens a new booking, while an existing code such as 1 edits
        ' that booking, as the tests below show.
        Dim f As New frmNuevaReserva(datos._conexion, "", "", "ESPAÑOL", CDate("21:00"), #6/15/2030#, "1", "T1", "1", codigo)
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Fills the boxes Aceptar requires. The e-mail decides whether a new client row is added.
    ''' </summary>
    Private Sub Rellenar(f As frmNuevaReserva, correo As String)
        f.txtNroComensales.Text = "4"
        f.txtNombre.Text = "Ana Ruiz"
        f.txtTelefono.Text = "611222333"
        f.txtCorreo.Text = correo
    End Sub

    <Fact>
    Sub Apertura_MuestraDiaHoraYCalendario()
        Dim f = Abrir()
        ' The date passed in shows both in the label and as the calendar selection.
        Assert.Equal(#6/15/2030#.ToShortDateString(), f.lblFecha.Text)
        Assert.Equal(#6/15/2030#, f.mv_Reserva.SelectionEnd)
        ' The hour's format string is hidden, so the hour shows in full.
        Assert.Equal("21:00:00", f.txtHoraReserva.Text)
        ' The SMS switch's query is hidden, so it reads off and the e-mail box stays.
        Assert.True(f.txtCorreo.Visible)
        f.Close()
    End Sub

    <Fact>
    Sub Aceptar_GrabaLaReservaYUnClienteNuevo()
        Dim f = Abrir()
        Rellenar(f, "ana@correo.example")
        f.btnAceptar.PerformClick()
        Assert.Equal(DialogResult.OK, f.DialogResult)
        ' The sample holds four bookings, so the new one gets code 5. Date and hour are formatted
        ' so that the check does not depend on how the database returns them.
        Dim fila = datos.ConsultaBD_DataTable("SELECT * FROM reservas WHERE codigo=5").Rows(0)
        Assert.Equal({"2030-06-15", "21:00", "1", "1", "4", "Ana Ruiz", "611222333", "ana@correo.example"},
                     {CDate(fila("fecha")).ToString("yyyy-MM-dd"), CDate(fila("hora")).ToString("HH:mm"), CStr(fila("codsalon")), CStr(fila("mesa")),
                      CStr(fila("comensales")), fila("nombre"), fila("telefono"), fila("email")})
        ' An e-mail that belongs to no client adds one, named after the booking.
        Assert.Equal("Ana Ruiz", Valor(datos, "SELECT nombre FROM clientes WHERE email='ana@correo.example'"))
    End Sub

    <Fact>
    Sub Aceptar_ConCorreoDeUnCliente_NoAnadeCliente()
        Dim f = Abrir()
        Rellenar(f, "lucia@correo.example")
        f.btnAceptar.PerformClick()
        ' The address belongs to one of the two sample clients, so no client row is added.
        Assert.Equal(2L, Valor(datos, "SELECT COUNT(*) FROM clientes"))
    End Sub

    <Fact>
    Sub Aceptar_ConUnaCajaVacia_AvisaYNoGraba()
        Dim f = Abrir()
        Rellenar(f, "ana@correo.example")
        f.txtTelefono.Text = ""
        ' With one required box empty, Aceptar shows a single notice, the dialog stays open, and
        ' neither table changes.
        Dim vistos = Responder(Sub() f.btnAceptar.PerformClick(), Function(d) DialogResult.OK)
        Assert.Single(vistos)
        Assert.True(f.Visible)
        Assert.Equal(4L, Valor(datos, "SELECT COUNT(*) FROM reservas"))
        Assert.Equal(2L, Valor(datos, "SELECT COUNT(*) FROM clientes"))
        f.Close()
    End Sub

    <Fact>
    Sub Aceptar_EnUnaReserva_LaModificaSinAnadir()
        Dim f = Abrir(1)
        ' Its data cannot be loaded (the query is hidden), so the boxes are filled here.
        Rellenar(f, "")
        f.btnAceptar.PerformClick()
        Assert.Equal(DialogResult.OK, f.DialogResult)
        ' With code 1, the same button updates booking 1 in place, and the count of four bookings
        ' shows no row was added.
        Assert.Equal("Ana Ruiz", Valor(datos, "SELECT nombre FROM reservas WHERE codigo=1"))
        Assert.Equal(4L, Valor(datos, "SELECT COUNT(*) FROM reservas"))
    End Sub

    <Fact>
    Sub DiaYHora_SeMuevenConSusBotonesYElCalendario()
        Dim f = Abrir()
        ' The day buttons move the date one day at a time: 15 plus 1 gives 16, then minus 2 gives
        ' 14.
        f.btnDiaMas.PerformClick()
        Assert.Equal(#6/16/2030#.ToShortDateString(), f.lblFecha.Text)
        f.btnDiaMenos.PerformClick()
        f.btnDiaMenos.PerformClick()
        Assert.Equal(#6/14/2030#, f.fecha)
        ' Choosing a date on the calendar updates both fecha and the label.
        f.mv_Reserva.SetDate(#6/20/2030#)
        Assert.Equal(#6/20/2030#, f.fecha)
        Assert.Equal(#6/20/2030#.ToShortDateString(), f.lblFecha.Text)
        ' Button79 adds 15 minutes and Button78 removes 15: 21:00 becomes 21:15, and two steps
        ' back give 20:45.
        f.Button79.PerformClick()
        Assert.Equal("21:15", f.txtHoraReserva.Text)
        f.Button78.PerformClick()
        f.Button78.PerformClick()
        Assert.Equal("20:45", f.txtHoraReserva.Text)
        ' An hour that is no time is left as typed.
        f.txtHoraReserva.Text = "25:99"
        f.Button79.PerformClick()
        f.Button78.PerformClick()
        Assert.Equal("25:99", f.txtHoraReserva.Text)
        f.Close()
    End Sub

    <Fact>
    Sub Lupas_RellenanDesdeUnClienteOAvisanUnRato()
        Dim f = Abrir()
        f.txtTelefono.Text = "600333444"
        ' PicTel looks up the client by the typed phone and fills the name.
        Lanzar(f.PicTel, "OnClick", EventArgs.Empty)
        Assert.Equal("Marcos", f.txtNombre.Text)
        f.txtCorreo.Text = "lucia@correo.example"
        ' picCorreo looks up the client by e-mail and fills both the name and the phone.
        Lanzar(f.picCorreo, "OnClick", EventArgs.Empty)
        Assert.Equal({"Lucía", "600111222"}, {f.txtNombre.Text, f.txtTelefono.Text})
        f.txtCorreo.Text = "nadie@correo.example"
        Lanzar(f.picCorreo, "OnClick", EventArgs.Empty)
        ' An address with no client shows lblNoEncontrado, which hides itself later. The loop
        ' pumps messages for up to 5 seconds so the form's timer can fire.
        Assert.True(f.lblNoEncontrado.Visible)
        Dim fin = Now.AddSeconds(5)
        Do While f.lblNoEncontrado.Visible AndAlso Now < fin
            Application.DoEvents()
        Loop
        Assert.False(f.lblNoEncontrado.Visible)
        f.Close()
    End Sub

    <Fact>
    Sub Buscar_AbreLaBusquedaYRellenaConElClienteElegido()
        Using f = Abrir(1)
            Dim reserva As Long
            ' The search dialog is answered from inside Responder: the booking it received is
            ' recorded, and client 2 is set as its choice. The booking dialog then fills name and
            ' phone from client 2.
            Dim vistos = Responder(Sub() f.btnBuscar.PerformClick(),
                                   Function(d)
                                       ' The search gets the booking, for Modificar to give it the customer.
                                       reserva = CType(d, frmBuscarCliente).idReserva
                                       CType(d, frmBuscarCliente).Valor = 2
                                       Return DialogResult.OK
                                   End Function)
            Assert.IsType(Of frmBuscarCliente)(Assert.Single(vistos))
            Assert.Equal({"Marcos", "600333444"}, {f.txtNombre.Text, f.txtTelefono.Text})
            Assert.Equal(1L, reserva)
        End Using
    End Sub

    <Fact>
    Sub Plantilla_SeMuestraYSalir_CancelaSinGrabar()
        Dim f = Abrir()
        ' Shown modeless, each of its buttons closes it, and the next click opens it anew.
        For Each boton In {"btnAceptar", "btnCancelar"}
            f.btnPLantilla.PerformClick()
            ' The template window is not modal, so Responder never sees it. It is found among the
            ' open forms instead.
            Dim plantillas = Application.OpenForms.OfType(Of ServicioCorreos.frmPrincipal).Single()
            Assert.True(plantillas.Visible)
            CType(plantillas.Controls.Find(boton, True).Single(), Button).PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of ServicioCorreos.frmPrincipal))
        Next
        Rellenar(f, "ana@correo.example")
        ' bt_salir cancels, and the filled boxes are not saved, so the count of bookings stays at
        ' four.
        f.bt_salir.PerformClick()
        Assert.Equal(DialogResult.Cancel, f.DialogResult)
        Assert.Equal(4L, Valor(datos, "SELECT COUNT(*) FROM reservas"))
    End Sub

    <Fact>
    Sub Cajas_TomanElColorDeFocoYLasTeclasLlegan()
        Dim f = Abrir()
        f.txtNombre.Text = "Ana"
        ' Real focus works here because the form is shown. Focus paints the box Khaki, and it
        ' turns White once focus moves on.
        f.txtNombre.Focus()
        Assert.Equal(Color.Khaki, f.txtNombre.BackColor)
        f.txtTelefono.Focus()
        Assert.Equal(Color.White, f.txtNombre.BackColor)
        f.txtNombre.Focus()
        ' The key clears the selected text; the name of the Tag's length is hidden, so it stops there.
        Assert.ThrowsAny(Of MissingMemberException)(Sub() f.Button20.PerformClick())
        Assert.Equal("", f.txtNombre.Text)
        f.Close()
    End Sub

    <Fact>
    Sub TrasGrabar_SinInterruptores_NiCorreoNiMensaje()
        Dim f = Abrir()
        ' Counts the files in the Correos folder beside the assembly before and after saving, so
        ' any mail written there would change the count.
        Dim correos = Path.Combine(Path.GetDirectoryName(GetType(frmNuevaReserva).Assembly.Location), "Correos")
        Dim antes = If(Directory.Exists(correos), Directory.GetFiles(correos).Length, 0)
        Rellenar(f, "ana@correo.example")
        Dim vistos = Responder(Sub() f.btnAceptar.PerformClick(), Function(d) DialogResult.OK)
        ' Both switches' queries are hidden, so they read off: no mail, no message, flags as saved.
        Assert.Empty(vistos)
        Assert.Equal(antes, If(Directory.Exists(correos), Directory.GetFiles(correos).Length, 0))
        Assert.Equal(False, Valor(datos, "SELECT envmensaje FROM reservas WHERE codigo=5"))
    End Sub
End Class
