' A customer lookup dialog. Typed keys, or on-screen keyboard keys routed through EscribirTeclado,
' fill the filter boxes, and BusquedaCliente turns the non-empty ones into a query on cliente
' whose result is bound to grid_Clientes. Clicking a row returns that row's codigo through Valor
' and closes with OK, while clicking the editar column only loads that row's address and phone
' into the detail fields. The New and Modify buttons open Clientes.frmPrincipal modally, then read
' a code back from the database and link it to Casa_Rural or Reservas before closing. conexion is
' created in Load and every query depends on it; handlers share intCodigoCliente, txtBox and
' ValorSeleccionado.
Imports System.Data.OleDb
Imports UtilidadesNet

Partial Public Class frmBuscarCliente
    Inherits System.Windows.Forms.Form

    Public WithEvents grid_Clientes As DataGridView
    Friend WithEvents lblInfoTelefono As Label
    Friend WithEvents txtTelefono As TextBox
    Friend WithEvents txtProvincia As TextBox
    Friend WithEvents txtPoblacion As TextBox
    Friend WithEvents txtDni As TextBox
    Friend WithEvents txtPuerta As TextBox
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtApellidos As TextBox
    Friend WithEvents txtPiso As TextBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtDireccion As TextBox
    Friend WithEvents txtDir As TextBox
    Friend WithEvents txtCPostal As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Codigo_Postal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cif As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents E_mail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Numero As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Piso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Puerta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Direccion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Poblacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Provincia As System.Windows.Forms.DataGridViewTextBoxColumn

    Dim cncBaseDatos As OleDbConnection

    Dim coloresCajas As ColorearNet
    Dim rutaGeneral As String
    Dim TipoBaseDatos As String
    Dim tipoConexionBD As String

    ''' <summary>
    ''' The caller reads this after ShowDialog returns OK. It is set by a grid row click, by
    ''' ObtenerDatosBusquedaClientes and by ObtenerDatosBusquedaClientesModificacion, and is backed
    ''' by valorIntro.
    ''' </summary>
    Public Property Valor As Long
        Set(value As Long)
            valorIntro = value
        End Set
        Get
            Return valorIntro
        End Get
    End Property
    ''' <summary>
    ''' The filter box that last received focus, and the one the on-screen keyboard writes into. It
    ''' is Nothing until a filter box gets focus.
    ''' </summary>
    Private txtBox As TextBox
    Dim conexion As ConexionNet
    Dim comprobaciones As ComprobacionesNet
    Dim valorIntro As Long
    ''' <summary>
    ''' Code of the last clicked grid row. It stays 0 until a row is clicked, which keeps
    ''' btnModificar from doing anything.
    ''' </summary>
    Dim intCodigoCliente As Long

    ''' <summary>
    ''' Holds -1 when no code was found; only a value above 0 closes the form with OK.
    ''' </summary>
    Dim ValorSeleccionado As Integer

    ''' <summary>
    ''' Turns an on-screen key into a character code and applies it to txtBox. A button whose Text
    ''' is "Borrar" runs the search instead. Otherwise the Tag decides: "Borrar" gives 8, "/" gives
    ''' 32, and a single character gives its own code. For example, Tag "7" on an empty box yields
    ''' "7", and Tag "Borrar" on "123" leaves "12".
    ''' </summary>
    Sub EscribirTeclado(ByVal tecla As Object)
        Dim cKeyAscii As Integer
        Dim objeto As Button

        objeto = tecla
        If objeto.Text = "Borrar" Then

            Call BusquedaCliente()

        Else

            ' With no filter box focused yet, every key except the search key does nothing.
            If Not txtBox Is Nothing Then
                'si el texto esta selecionado todo, borramos todo para volver a escribir
                If txtBox.SelectionLength = txtBox.Text.Length Then
                    txtBox.Text = ""
                End If

                txtBox.SelectionStart = txtBox.Text.Length

                If objeto.Tag.Length > 1 Or objeto.Tag = "/" Then
                    If objeto.Tag = "Borrar" Then
                        cKeyAscii = 8
                    ElseIf objeto.Tag = "/" Then
                        cKeyAscii = 32
                    End If
                Else
                    Dim strKeyAscii As Char
                    strKeyAscii = objeto.Tag

                    ' For txtEmail, the key first passes through textoNumerico with mode 2, and
                    ' the character it returns is the one typed.
                    Select Case txtBox.Name
                        Case "txtEmail"
                            strKeyAscii = obj_Comprobaciones.textoNumerico(objeto.Tag, txtBox, 2)
                    End Select

                    cKeyAscii = Asc(strKeyAscii)
                End If
                ' Runtime errors while editing the text are ignored until the On Error GoTo 0
                ' below.
                On Error Resume Next
                If txtBox.ReadOnly = False Then
                    ' Code 8 removes the last character only when there is one, Enter (13) is
                    ' ignored, and any other code is appended to the end.
                    If cKeyAscii = 8 And Len(txtBox.Text) > 0 Then
                        txtBox.Text = txtBox.Text.Substring(0, Len(txtBox.Text) - 1)
                    ElseIf cKeyAscii <> 8 And cKeyAscii <> 13 Then
                        txtBox.Text = txtBox.Text & Chr(cKeyAscii)
                    End If
                End If
                On Error GoTo 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' All keyboard buttons share this handler, and the clicked button itself is passed on as the
    ''' key.
    ''' </summary>
    Private Sub Teclado_Click(sender As Object, e As EventArgs) Handles Button18.Click, Button19.Click, Button2.Click, Button20.Click, Button21.Click, Button22.Click, Button34.Click, Button35.Click, Button36.Click, Button5.Click, Button30.Click, bt_3.Click, Button31.Click, bt_7.Click, bt_2.Click, Button23.Click, bt_8.Click, Button24.Click, bt_9.Click, Button25.Click, bt_6.Click, Button26.Click, bt_5.Click, Button27.Click, bt_4.Click, Button28.Click, bt_1.Click, Button29.Click, Button32.Click, bt_0.Click, Button33.Click, bt_ce.Click, Button12.Click, Button11.Click, Button13.Click, Button10.Click, Button14.Click, Button9.Click, Button15.Click, Button8.Click, Button16.Click, Button7.Click, Button17.Click, Button6.Click
        Call EscribirTeclado(sender)
    End Sub

    Private Sub grid_Clientes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid_Clientes.CellClick

        ' Header clicks (row -1) are ignored. The row's code is saved first so that btnModificar
        ' can use it even when the click only opened the details.
        If e.RowIndex > -1 Then
            intCodigoCliente = grid_Clientes.Rows(e.RowIndex).Cells("codigo").Value

            If e.ColumnIndex = grid_Clientes.Columns("editar").Index Then
                MostrarRegistroSeleccionado(grid_Clientes.Rows(e.RowIndex).Cells("codigo").Value)
            Else
                Valor = grid_Clientes.Rows(e.RowIndex).Cells("codigo").Value
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        End If


    End Sub
    ''' <summary>
    ''' The detail fields are cleared first, so a code with no matching row leaves them blank
    ''' instead of showing the previous customer. A null column becomes empty text.
    ''' </summary>
    Private Sub MostrarRegistroSeleccionado(ByVal codigoCliente As Integer)
        Dim sqlSentencia As String
        Dim lectorSql As DataTableReader


        LimpiarDatosMostrados()

        sqlSentencia = "Select * From cliente Where codigo = " & codigoCliente

        lectorSql = conexion.ConsultaBD_DataTableReader(sqlSentencia)

        If lectorSql.Read Then
            txtDireccion.Text = IIf(IsDBNull(lectorSql.Item("direccion")), "", lectorSql.Item("direccion"))
            txtNumero.Text = IIf(IsDBNull(lectorSql.Item("numero")), "", lectorSql.Item("numero"))
            txtPiso.Text = IIf(IsDBNull(lectorSql.Item("piso")), "", lectorSql.Item("piso"))
            txtPuerta.Text = IIf(IsDBNull(lectorSql.Item("puerta")), "", lectorSql.Item("puerta"))
            txtPoblacion.Text = IIf(IsDBNull(lectorSql.Item("poblacion")), "", lectorSql.Item("poblacion"))
            txtProvincia.Text = IIf(IsDBNull(lectorSql.Item("provincia")), "", lectorSql.Item("provincia"))
            lblInfoTelefono.Text = IIf(IsDBNull(lectorSql.Item("Telefono1")), "", lectorSql.Item("Telefono1"))

        End If

        lectorSql.Close()

    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Dim codigoInsertado As Integer
        Dim dialogoModal As DialogResult

        Dim nuevoCliente As Clientes.frmPrincipal

        ' The placeholder customer row is inserted before the editor opens, so it already exists
        ' while the editor runs.
        codigoInsertado = conexion.GrabacionBD("Insert into cliente (codigo_cliente) values(0)")

        nuevoCliente = New Clientes.frmPrincipal(
            cnSup,
            disco,
            procesador,
            idiomaFormulario
            )

        dialogoModal = nuevoCliente.ShowDialog()

        ' A cancelled editor chooses no customer and takes its placeholder row away.
        If dialogoModal = Windows.Forms.DialogResult.OK Then
            ObtenerDatosBusquedaClientes()
        Else
            conexion.GrabacionBD("Delete From cliente Where codigo = ?", conexion.ConsultaBD_DataTable("Select @@Identity").Rows(0)(0))
        End If
    End Sub
    ''' <summary>
    ''' Takes the latest identity value the connection reports, expected to be the new customer's
    ''' code. Before the above-zero check, it inserts a Casa_Rural row with that value. For example,
    ''' identity 57 gives a Casa_Rural row with Codigo_Clientes 57, then Valor 57 and OK.
    ''' </summary>
    Sub ObtenerDatosBusquedaClientes()
        Dim sqlSentencia As String
        Dim lectorSql As DataTableReader

        ValorSeleccionado = -1

        sqlSentencia = "Select @@Identity CodigoIntroducido"
        lectorSql = conexion.ConsultaBD_DataTableReader(sqlSentencia)
        If lectorSql.Read Then
            'se comprueba si está siendo utilizado
            ValorSeleccionado = lectorSql.Item("CodigoIntroducido")
        End If
        lectorSql.Close()

        conexion.GrabacionBD("Insert into Casa_Rural (Codigo_Clientes) values (?)", ValorSeleccionado)

        If ValorSeleccionado > 0 Then
            Valor = ValorSeleccionado
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rechecks that the clicked customer still exists; a missing row or a null code gives -1. The
    ''' reservation idReserva is updated with that value before the above-zero check, so for example
    ''' a removed customer 12 writes -1 there and the form stays open.
    ''' </summary>
    Sub ObtenerDatosBusquedaClientesModificacion()
        Dim sqlSentencia As String
        Dim lectorSql As DataTableReader

        ValorSeleccionado = -1

        ' The modified customer's code, read back in case the editor removed it.
        sqlSentencia = "Select codigo As CodigoIntroducido From cliente Where codigo = ?"
        lectorSql = conexion.ConsultaBD_DataTableReader(sqlSentencia, intCodigoCliente)
        If lectorSql.Read Then
            'se comprueba si está siendo utilizado
            ValorSeleccionado = IIf(IsDBNull(lectorSql.Item("CodigoIntroducido")), -1, lectorSql.Item("CodigoIntroducido"))
        End If
        lectorSql.Close()

        conexion.GrabacionBD("Update Reservas set codigo_cliente = ? Where Codigo = ?", ValorSeleccionado, idReserva)

        If ValorSeleccionado > 0 Then
            Valor = ValorSeleccionado
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' When every filter box is empty, no condition is added and all customers are loaded, and
    ''' focus returns to txtNombre. Otherwise each non-empty box adds one AND condition, with quotes
    ''' doubled. txtNombre and txtApellidos match by substring on codigo_postal and cif, and the
    ''' other boxes need exact equality. For example, txtNombre "28" adds " And
    ''' instr(1,codigo_postal,'28')&gt;0".
    ''' </summary>
    Private Sub BusquedaCliente()
        Dim sentenciaSql As String

        sentenciaSql = "Select * From cliente As c Where true"

        If txtNombre.Text.Length = 0 And txtApellidos.Text.Length = 0 And txtTelefono.Text.Length = 0 And txtEmail.Text.Length = 0 And txtDni.Text.Length = 0 And txtCPostal.Text.Length = 0 And txtDir.Text.Length = 0 Then
            txtNombre.Focus()
        Else
            ' The literal "Nombre" counts as no filter. This test runs after the all-empty check,
            ' so "Nombre" alone still yields the filtered query with only the Codigo_Postal
            ' condition.
            If txtNombre.Text = "Nombre" Then txtNombre.Text = ""
            If txtNombre.Text <> "" Then sentenciaSql = sentenciaSql + " And instr(1,codigo_postal,'" & txtNombre.Text.Replace("'", "''") + "')>0 "
            If txtApellidos.Text <> "" Then sentenciaSql = sentenciaSql + " And instr(1,cif,'" & txtApellidos.Text.Replace("'", "''") + "')>0 "
            If txtTelefono.Text <> "" Then sentenciaSql = sentenciaSql + " And E_mail = '" & txtTelefono.Text.Replace("'", "''") + "' "
            If txtEmail.Text <> "" Then sentenciaSql = sentenciaSql + " And Numero = '" & txtEmail.Text.Replace("'", "''") + "' "
            If txtDni.Text <> "" Then sentenciaSql = sentenciaSql + " And piso = '" & txtDni.Text.Replace("'", "''") + "' "
            If txtCPostal.Text <> "" Then sentenciaSql = sentenciaSql + " And Puerta = '" & txtCPostal.Text.Replace("'", "''") + "' "
            If txtDir.Text <> "" Then sentenciaSql = sentenciaSql + " And Direccion = '" & txtDir.Text.Replace("'", "''") + "' "

            ' Only the filtered branch excludes customers with an empty Codigo_Postal.
            sentenciaSql = sentenciaSql + " And Codigo_Postal <> ''"
        End If

        ' Rebinding replaces the previous result and raises RowsAdded, which resets the layout.
        grid_Clientes.DataSource = conexion.ConsultaBD_DataTable(sentenciaSql)

    End Sub
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        BusquedaCliente()
    End Sub


    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs) Handles btnLimpiar.Click
        BorrarTexto()

    End Sub

    ''' <summary>
    ''' Clears only the seven filter boxes. It neither reruns the search nor touches the detail
    ''' fields.
    ''' </summary>
    Private Sub BorrarTexto()
        txtTelefono.Text = ""
        txtDni.Text = ""
        txtDir.Text = ""
        txtNombre.Text = ""
        txtApellidos.Text = ""
        txtCPostal.Text = ""
        txtEmail.Text = ""
    End Sub
    Private Sub LimpiarDatosMostrados()

        txtDireccion.Text = ""
        txtNumero.Text = ""
        txtPiso.Text = ""
        txtPuerta.Text = ""
        txtPoblacion.Text = ""
        txtProvincia.Text = ""
        lblInfoTelefono.Text = ""

    End Sub

    ''' <summary>
    ''' Tints the editar column, whose click shows details instead of choosing the customer.
    ''' </summary>
    Private Sub grid_Clientes_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grid_Clientes.CellFormatting

        If e.ColumnIndex = grid_Clientes.Columns("editar").Index Then
            e.CellStyle.BackColor = System.Drawing.Color.LightYellow
        End If

    End Sub


    ''' <summary>
    ''' Records the box as the keyboard target and highlights it.
    ''' </summary>
    Private Sub txtFiltro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTelefono.GotFocus, txtDni.GotFocus, txtNombre.GotFocus, txtApellidos.GotFocus, txtDir.GotFocus, txtCPostal.GotFocus, txtEmail.GotFocus
        txtBox = sender
        txtBox.BackColor = Colores.ObtenerColor_Foco
    End Sub
    ''' <summary>
    ''' Only the colour is restored here; txtBox keeps pointing at this box, so keyboard buttons
    ''' that take focus still type into it.
    ''' </summary>
    Private Sub txtFiltro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTelefono.LostFocus, txtDni.LostFocus, txtNombre.LostFocus, txtApellidos.LostFocus, txtDir.LostFocus, txtCPostal.LostFocus, txtEmail.LostFocus
        Dim texto As TextBox
        texto = sender

        texto.BackColor = Colores.ObtenercolorTextBox
    End Sub

    Private Sub frmBuscarCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every query here goes through conexion, built on the caller's connection.
        conexion = New ConexionNet(cnSup)
        ' This also makes txtTelefono the first target of the on-screen keyboard once the form shows.
        Me.ActiveControl = Me.txtTelefono
    End Sub


    ''' <summary>
    ''' Acts only after a row has been clicked. It links reservation idReserva to that customer
    ''' before opening the editor, and afterwards re-reads the customer whatever the editor
    ''' returned.
    ''' </summary>
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Dim nuevoCliente As Clientes.frmPrincipal

        If intCodigoCliente > 0 Then

            conexion.GrabacionBD("Update Reservas set codigo_cliente = ? Where Codigo = ?", intCodigoCliente, idReserva)

            nuevoCliente = New Clientes.frmPrincipal(
                cnSup,
                disco,
                procesador,
                idiomaFormulario
                )

            nuevoCliente.ShowDialog()

            ObtenerDatosBusquedaClientesModificacion()

        End If

    End Sub

    ''' <summary>
    ''' Runs on every batch of added rows. It sets all rows, not just the new ones, to 35 pixels and
    ''' puts editar, Codigo_Postal, cif and E_mail first in that order.
    ''' </summary>
    Private Sub grid_Clientes_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles grid_Clientes.RowsAdded
        Dim regClientes As DataGridViewRow

        For Each regClientes In grid_Clientes.Rows
            regClientes.Height = 35
        Next

        grid_Clientes.Columns("editar").DisplayIndex = 0
        grid_Clientes.Columns("Codigo_Postal").DisplayIndex = 1
        grid_Clientes.Columns("cif").DisplayIndex = 2
        grid_Clientes.Columns("E_mail").DisplayIndex = 3

    End Sub

End Class
