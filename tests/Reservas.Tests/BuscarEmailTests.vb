Imports Reservas

''' <summary>
''' Like the customer search tests, each test gets a fresh database and a shown frmBuscarEmail,
''' which is disposed afterwards.
''' </summary>
Public Class BuscarEmailTests
    Implements IDisposable

    Private ReadOnly datos As UtilidadesNet.ConexionNet = BaseNueva()
    Private ReadOnly correo As New frmBuscarEmail(datos._conexion, "C:\", "Reservas", "ESP")

    Sub New()
        correo.Show()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        correo.Dispose()
    End Sub

    <Fact>
    Sub Apertura_LeeElRemitenteDeLaEmpresa()
        ' The sender address is read from the sample company data when the form opens.
        Assert.Equal("reservas@restaurante.example", correo.RemitenteCorreo)
    End Sub

    <Fact>
    Sub Aceptar_AvisaSiVacioSigueSiNoValidaYGuardaLaNueva()
        ' Accepting with the box empty shows exactly one modal notice, which is answered OK.
        Assert.Single(Responder(Sub() correo.btnAceptar.PerformClick(), Function(d) DialogResult.OK))
        correo.txtCorreo.Text = "no es correo"
        ' An address that fails validation leaves DialogResult None, so the form stays open.
        correo.btnAceptar.PerformClick()
        Assert.Equal(DialogResult.None, correo.DialogResult)
        ' The trailing space is trimmed. Destinatario holds the address without it, and the correo
        ' table stores it exactly once.
        correo.txtCorreo.Text = "nuevo@correo.example "
        correo.btnAceptar.PerformClick()
        Assert.Equal(DialogResult.OK, correo.DialogResult)
        Assert.Equal("nuevo@correo.example", correo.Destinatario)
        Assert.Equal(1L, Valor(datos, "SELECT count(*) FROM correo WHERE trim(mail_direccion) = 'nuevo@correo.example'"))
    End Sub

    <Fact>
    Sub Aceptar_UnaDireccionYaGuardadaNoSeGuardaDosVeces()
        ' This address is already in the correo table. Accepting it still closes the form with OK,
        ' but the table keeps a single row.
        correo.txtCorreo.Text = "lucia@correo.example"
        correo.btnAceptar.PerformClick()
        Assert.Equal(DialogResult.OK, correo.DialogResult)
        Assert.Equal(1L, Valor(datos, "SELECT count(*) FROM correo"))
    End Sub

    <Fact>
    Sub Salir_Cancela()
        correo.bt_salir.PerformClick()
        Assert.Equal(DialogResult.Cancel, correo.DialogResult)
    End Sub

    <Fact>
    Sub Teclado_CadaTeclaEscribeEnElCuadroConFoco()
        Lanzar(correo.txtCorreo, "OnGotFocus", EventArgs.Empty)
        Assert.Equal(Color.Khaki, correo.txtCorreo.BackColor)
        ' Each key in Panel2 is tried on a box reset to x. The key whose Tag is ChrW(8),
        ' backspace, removes the single character; every other key appends its Tag.
        For Each boton As Button In correo.Panel2.Controls
            correo.txtCorreo.Text = "x"
            boton.PerformClick()
            Assert.Equal(If(boton.Tag = ChrW(8), "", "x" & boton.Tag), correo.txtCorreo.Text)
        Next
        Lanzar(correo.txtCorreo, "OnLostFocus", EventArgs.Empty)
        Assert.Equal(Color.White, correo.txtCorreo.BackColor)
    End Sub

    <Fact>
    Sub Lupa_ListaLosClientesCuyoCorreoContieneElTextoYUnaFilaLoElige()
        correo.txtCorreo.Text = "marcos"
        ' The magnifier lists the customers whose e-mail contains the typed text. Clicking the
        ' only match copies its address into the box and its code, 2, into CodCliente.
        Lanzar(correo.picCorreo, "OnClick", EventArgs.Empty)
        Assert.Equal(1, correo.grid_Clientes.RowCount)
        Lanzar(correo.grid_Clientes, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("marcos@correo.example", correo.txtCorreo.Text)
        Assert.Equal(2L, correo.CodCliente)
    End Sub

End Class
