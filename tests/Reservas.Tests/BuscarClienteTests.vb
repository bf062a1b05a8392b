Imports Reservas

''' <summary>
''' xUnit builds a new instance of this class for every test, so each test gets its own freshly
''' recreated database and its own search form. It then calls Dispose after the test, which releases
''' the form.
''' </summary>
Public Class BuscarClienteTests
    Implements IDisposable

    ''' <summary>
    ''' This field is declared before buscar, and initializers run in order, so the database already
    ''' exists when the form is built on this connection's _conexion.
    ''' </summary>
    Private ReadOnly datos As UtilidadesNet.ConexionNet = BaseNueva()
    Private ReadOnly buscar As New frmBuscarCliente(datos._conexion, "C:\", "Reservas", "ESP")

    Sub New()
        ' Showing the form runs its Load handling, and the tests need that done before they press
        ' any button.
        buscar.Show()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the codigo cell of every grid row in row order, so assertions compare both the set and
    ''' the order of the customers returned.
    ''' </summary>
    Private Function Codigos() As Long()
        Return buscar.grid_Clientes.Rows.Cast(Of DataGridViewRow).Select(Function(f) CLng(f.Cells("codigo").Value)).ToArray()
    End Function

    ''' <summary>
    ''' Simulates a user click on the cell at (columna, fila) by raising the grid's protected
    ''' OnCellClick with that column's index.
    ''' </summary>
    Private Sub Pulsar(columna As String, fila As Integer)
        Lanzar(buscar.grid_Clientes, "OnCellClick", New DataGridViewCellEventArgs(buscar.grid_Clientes.Columns(columna).Index, fila))
    End Sub

    <Fact>
    Sub Apertura_LaBusquedaVaPorLaConexionRecibidaYSinFiltrosListaTodos()
        ' With every filter box empty, the search lists the three sample customers, codes 1 to 3
        ' in that order.
        buscar.btnBuscar.PerformClick()
        Assert.Equal({1L, 2L, 3L}, Codigos())
    End Sub

    <Fact>
    Sub Buscar_ConUnFiltroSoloLasFilasQueGuardaYEditarPrimero()
        ' The name filter text matches only customer 2's row.
        buscar.txtNombre.Text = "410"
        buscar.btnBuscar.PerformClick()
        Assert.Equal({2L}, Codigos())
        ' Orders the columns by DisplayIndex, so the check is on the order the user sees, not on
        ' the order the columns were added.
        Dim orden = buscar.grid_Clientes.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name)
        Assert.Equal({"editar", "Codigo_Postal", "cif", "E_mail"}, orden.Take(4))
    End Sub

    <Fact>
    Sub Fila_EditarMuestraLaDireccionYOtraCeldaDevuelveElCodigo()
        buscar.btnBuscar.PerformClick()
        ' Clicking editar on row 0 fills the address boxes and the phone label from that customer,
        ' and the form stays open.
        Pulsar("editar", 0)
        Assert.Equal({"Calle Mayor", "5", "2", "B", "Madrid", "Madrid", "600111222"},
                     {buscar.txtDireccion.Text, buscar.txtNumero.Text, buscar.txtPiso.Text, buscar.txtPuerta.Text, buscar.txtPoblacion.Text, buscar.txtProvincia.Text, buscar.lblInfoTelefono.Text})
        Assert.True(buscar.Visible)
        ' A click in any other column closes the form with OK and puts that row's code, here 2, in
        ' Valor.
        Pulsar("nomCli", 1)
        Assert.Equal(DialogResult.OK, buscar.DialogResult)
        Assert.Equal(2L, buscar.Valor)
    End Sub

    <Fact>
    Sub Nuevo_CancelarNoDejaFilaYAceptarDevuelveYApuntaElCodigoNuevo()
        ' Nuevo opens one modal dialog whose txtDatos shows the database file name. Answering
        ' Cancel adds no customer, so the count stays 3, and buscar keeps DialogResult None.
        Dim vistos = Responder(Sub() buscar.btnNuevo.PerformClick(), Function(d) DialogResult.Cancel)
        Assert.Equal("DatosGestion.mdb", TextoDe(vistos.Single()))
        Assert.Equal(3L, Valor(datos, "SELECT count(*) FROM cliente"))
        Assert.Equal(DialogResult.None, buscar.DialogResult)
        Responder(Sub() buscar.btnNuevo.PerformClick(), Function(d) DialogResult.OK)
        ' The largest code is taken as the customer just added. It must be returned in Valor and
        ' also written to Casa_Rural's Codigo_Clientes.
        Dim nuevo = CLng(Valor(datos, "SELECT max(codigo) FROM cliente"))
        Assert.Equal(DialogResult.OK, buscar.DialogResult)
        Assert.Equal(nuevo, buscar.Valor)
        Assert.Equal(nuevo, Valor(datos, "SELECT Codigo_Clientes FROM Casa_Rural"))
    End Sub

    <Fact>
    Sub Modificar_SoloTrasPulsarUnaFilaAbreElEditorYDevuelveEseClientePuestoEnLaReserva()
        ' Before editar has chosen a row, Modificar opens no dialog at all.
        Assert.Empty(Responder(Sub() buscar.btnModificar.PerformClick(), Function(d) DialogResult.OK))
        ' With idReserva set, the customer chosen through Modificar is also written into booking
        ' 1. The check at the end concatenates code and customer in SQL, and it expects only the
        ' row 1:2.
        buscar.idReserva = 1
        buscar.btnBuscar.PerformClick()
        Pulsar("editar", 1)
        Dim vistos = Responder(Sub() buscar.btnModificar.PerformClick(), Function(d) DialogResult.OK)
        Assert.Equal("Clientes", vistos.Single().Text)
        Assert.Equal(DialogResult.OK, buscar.DialogResult)
        Assert.Equal(2L, buscar.Valor)
        Assert.Equal({"1:2"}, datos.ConsultaBD_DataTable("SELECT codigo || ':' || codigo_cliente FROM reservas WHERE codigo_cliente IS NOT NULL").Rows.Cast(Of DataRow).Select(Function(f) f(0)))
    End Sub

    <Fact>
    Sub Limpiar_VaciaLosFiltrosSinQueLaDireccionMostradaFiltreYSalirCancela()
        buscar.btnBuscar.PerformClick()
        Pulsar("editar", 0)
        ' After editar has filled the address boxes, all seven filter boxes are set. Limpiar must
        ' empty every one of them, and the next search must still list all three customers, which
        ' shows that the displayed address is not used as a filter.
        Dim filtros = {buscar.txtTelefono, buscar.txtDni, buscar.txtDir, buscar.txtNombre, buscar.txtApellidos, buscar.txtCPostal, buscar.txtEmail}
        For Each caja In filtros
            caja.Text = "x"
        Next
        buscar.btnLimpiar.PerformClick()
        Assert.All(filtros, Sub(c) Assert.Equal("", c.Text))
        buscar.btnBuscar.PerformClick()
        Assert.Equal({1L, 2L, 3L}, Codigos())
        buscar.btnSalir.PerformClick()
        Assert.Equal(DialogResult.Cancel, buscar.DialogResult)
    End Sub

    <Fact>
    Sub Teclado_EscribeEnElUltimoFiltroConFocoConEspacioYBorrar()
        ' Focus is simulated through the protected handlers. Gaining focus paints the box Khaki
        ' and losing it paints it White.
        Lanzar(buscar.txtNombre, "OnGotFocus", EventArgs.Empty)
        Assert.Equal(Color.Khaki, buscar.txtNombre.BackColor)
        Lanzar(buscar.txtNombre, "OnLostFocus", EventArgs.Empty)
        Assert.Equal(Color.White, buscar.txtNombre.BackColor)
        ' The keys still write into txtNombre after it has lost focus. The expected text A 4
        ' follows from the keys in order, with bt_ce removing the character bt_5 added.
        For Each boton In {buscar.Button14, buscar.Button36, buscar.bt_4, buscar.bt_5, buscar.bt_ce}
            boton.PerformClick()
        Next
        Assert.Equal("A 4", buscar.txtNombre.Text)
    End Sub

End Class
