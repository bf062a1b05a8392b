Partial Class frmBuscarCliente
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents bt_3 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents bt_7 As System.Windows.Forms.Button
    Friend WithEvents bt_2 As System.Windows.Forms.Button
    Friend WithEvents PanelTeclado As System.Windows.Forms.Panel
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents bt_8 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents bt_9 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents bt_6 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents bt_5 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents bt_4 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents bt_1 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents bt_0 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents bt_ce As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Telefono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Movil As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nomCli As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button

    Private Sub inicializarFormulario()
        Me.SuspendLayout()
        Me.Name = "frmBuscarCliente"
        Me.Text = "Buscar cliente"
        Me.ClientSize = New Size(1000, 700)
        Me.StartPosition = FormStartPosition.CenterScreen

        ' Filter boxes: the on-screen keys type into the last of them that had focus.
        Me.txtNombre = New TextBox
        Me.txtApellidos = New TextBox
        Me.txtTelefono = New TextBox
        Me.txtEmail = New TextBox
        Me.txtDni = New TextBox
        Me.txtDir = New TextBox
        Me.txtCPostal = New TextBox
        Colocar(Me, Me.txtNombre, "txtNombre", "", 10, 12, 118, 30)
        Colocar(Me, Me.txtApellidos, "txtApellidos", "", 133, 12, 118, 30)
        Colocar(Me, Me.txtTelefono, "txtTelefono", "", 256, 12, 118, 30)
        Colocar(Me, Me.txtEmail, "txtEmail", "", 379, 12, 118, 30)
        Colocar(Me, Me.txtDni, "txtDni", "", 502, 12, 118, 30)
        Colocar(Me, Me.txtDir, "txtDir", "", 625, 12, 118, 30)
        Colocar(Me, Me.txtCPostal, "txtCPostal", "", 748, 12, 118, 30)

        ' The clients found; the editar column shows a client's address below.
        Me.grid_Clientes = New DataGridView
        Me.grid_Clientes.AllowUserToAddRows = False
        Me.grid_Clientes.AllowUserToDeleteRows = False
        Me.grid_Clientes.ReadOnly = True
        Me.grid_Clientes.RowHeadersVisible = False
        Me.grid_Clientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.grid_Clientes.RowTemplate.Height = 35
        Dim editar As New DataGridViewButtonColumn
        editar.Name = "editar"
        editar.HeaderText = ""
        editar.Text = "Editar"
        editar.UseColumnTextForButtonValue = True
        Me.grid_Clientes.Columns.Add(editar)
        Me.codigo = New DataGridViewTextBoxColumn
        Me.nomCli = New DataGridViewTextBoxColumn
        Me.Telefono = New DataGridViewTextBoxColumn
        Me.Movil = New DataGridViewTextBoxColumn
        Me.Codigo_Postal = New DataGridViewTextBoxColumn
        Me.cif = New DataGridViewTextBoxColumn
        Me.E_mail = New DataGridViewTextBoxColumn
        Me.Numero = New DataGridViewTextBoxColumn
        Me.Piso = New DataGridViewTextBoxColumn
        Me.Puerta = New DataGridViewTextBoxColumn
        Me.Direccion = New DataGridViewTextBoxColumn
        Me.Poblacion = New DataGridViewTextBoxColumn
        Me.Provincia = New DataGridViewTextBoxColumn
        ' Added in the order grid_Clientes_RowsAdded gives them, which Mono does not raise for bound rows.
        Columna(Me.grid_Clientes, Me.Codigo_Postal, "Codigo_Postal", "C. Postal")
        Columna(Me.grid_Clientes, Me.cif, "cif", "CIF")
        Columna(Me.grid_Clientes, Me.E_mail, "E_mail", "Correo")
        Columna(Me.grid_Clientes, Me.codigo, "codigo", "Código")
        Columna(Me.grid_Clientes, Me.nomCli, "nomCli", "Nombre")
        Columna(Me.grid_Clientes, Me.Telefono, "Telefono", "Teléfono")
        Columna(Me.grid_Clientes, Me.Movil, "Movil", "Móvil")
        Columna(Me.grid_Clientes, Me.Numero, "Numero", "Número")
        Columna(Me.grid_Clientes, Me.Piso, "Piso", "Piso")
        Columna(Me.grid_Clientes, Me.Puerta, "Puerta", "Puerta")
        Columna(Me.grid_Clientes, Me.Direccion, "Direccion", "Dirección")
        Columna(Me.grid_Clientes, Me.Poblacion, "Poblacion", "Población")
        Columna(Me.grid_Clientes, Me.Provincia, "Provincia", "Provincia")
        Colocar(Me, Me.grid_Clientes, "grid_Clientes", "", 10, 50, 856, 260)

        ' The address of the client whose editar cell was clicked.
        Me.txtDireccion = New TextBox
        Me.txtNumero = New TextBox
        Me.txtPiso = New TextBox
        Me.txtPuerta = New TextBox
        Me.txtPoblacion = New TextBox
        Me.txtProvincia = New TextBox
        Me.lblInfoTelefono = New Label
        Colocar(Me, Me.txtDireccion, "txtDireccion", "", 10, 318, 250, 30)
        Colocar(Me, Me.txtNumero, "txtNumero", "", 265, 318, 60, 30)
        Colocar(Me, Me.txtPiso, "txtPiso", "", 330, 318, 60, 30)
        Colocar(Me, Me.txtPuerta, "txtPuerta", "", 395, 318, 60, 30)
        Colocar(Me, Me.txtPoblacion, "txtPoblacion", "", 460, 318, 140, 30)
        Colocar(Me, Me.txtProvincia, "txtProvincia", "", 605, 318, 140, 30)
        Colocar(Me, Me.lblInfoTelefono, "lblInfoTelefono", "", 750, 322, 116, 26)

        ' Commands.
        Me.btnBuscar = New Button
        Me.btnLimpiar = New Button
        Me.btnNuevo = New Button
        Me.btnModificar = New Button
        Me.btnSalir = New Button
        Colocar(Me, Me.btnBuscar, "btnBuscar", "Buscar", 878, 12, 112, 60)
        Colocar(Me, Me.btnLimpiar, "btnLimpiar", "Limpiar", 878, 80, 112, 60)
        Colocar(Me, Me.btnNuevo, "btnNuevo", "Nuevo", 878, 148, 112, 60)
        Colocar(Me, Me.btnModificar, "btnModificar", "Modificar", 878, 216, 112, 60)
        Colocar(Me, Me.btnSalir, "btnSalir", "Salir", 878, 630, 112, 60)

        ' The on-screen keyboard.
        Me.PanelTeclado = New Panel
        Colocar(Me, Me.PanelTeclado, "PanelTeclado", "", 10, 360, 856, 330)
        Me.bt_1 = Tecla(Me.PanelTeclado, "bt_1", "1", "1", 8, 8, 70, 58)
        Me.bt_2 = Tecla(Me.PanelTeclado, "bt_2", "2", "2", 84, 8, 70, 58)
        Me.bt_3 = Tecla(Me.PanelTeclado, "bt_3", "3", "3", 160, 8, 70, 58)
        Me.bt_4 = Tecla(Me.PanelTeclado, "bt_4", "4", "4", 236, 8, 70, 58)
        Me.bt_5 = Tecla(Me.PanelTeclado, "bt_5", "5", "5", 312, 8, 70, 58)
        Me.bt_6 = Tecla(Me.PanelTeclado, "bt_6", "6", "6", 388, 8, 70, 58)
        Me.bt_7 = Tecla(Me.PanelTeclado, "bt_7", "7", "7", 464, 8, 70, 58)
        Me.bt_8 = Tecla(Me.PanelTeclado, "bt_8", "8", "8", 540, 8, 70, 58)
        Me.bt_9 = Tecla(Me.PanelTeclado, "bt_9", "9", "9", 616, 8, 70, 58)
        Me.bt_0 = Tecla(Me.PanelTeclado, "bt_0", "0", "0", 692, 8, 70, 58)
        Me.bt_ce = Tecla(Me.PanelTeclado, "bt_ce", "←", "Borrar", 768, 8, 70, 58)
        Me.Button2 = Tecla(Me.PanelTeclado, "Button2", "Q", "Q", 28, 72, 70, 58)
        Me.Button5 = Tecla(Me.PanelTeclado, "Button5", "W", "W", 104, 72, 70, 58)
        Me.Button6 = Tecla(Me.PanelTeclado, "Button6", "E", "E", 180, 72, 70, 58)
        Me.Button7 = Tecla(Me.PanelTeclado, "Button7", "R", "R", 256, 72, 70, 58)
        Me.Button8 = Tecla(Me.PanelTeclado, "Button8", "T", "T", 332, 72, 70, 58)
        Me.Button9 = Tecla(Me.PanelTeclado, "Button9", "Y", "Y", 408, 72, 70, 58)
        Me.Button10 = Tecla(Me.PanelTeclado, "Button10", "U", "U", 484, 72, 70, 58)
        Me.Button11 = Tecla(Me.PanelTeclado, "Button11", "I", "I", 560, 72, 70, 58)
        Me.Button12 = Tecla(Me.PanelTeclado, "Button12", "O", "O", 636, 72, 70, 58)
        Me.Button13 = Tecla(Me.PanelTeclado, "Button13", "P", "P", 712, 72, 70, 58)
        Me.Button14 = Tecla(Me.PanelTeclado, "Button14", "A", "A", 48, 136, 70, 58)
        Me.Button15 = Tecla(Me.PanelTeclado, "Button15", "S", "S", 124, 136, 70, 58)
        Me.Button16 = Tecla(Me.PanelTeclado, "Button16", "D", "D", 200, 136, 70, 58)
        Me.Button17 = Tecla(Me.PanelTeclado, "Button17", "F", "F", 276, 136, 70, 58)
        Me.Button18 = Tecla(Me.PanelTeclado, "Button18", "G", "G", 352, 136, 70, 58)
        Me.Button19 = Tecla(Me.PanelTeclado, "Button19", "H", "H", 428, 136, 70, 58)
        Me.Button20 = Tecla(Me.PanelTeclado, "Button20", "J", "J", 504, 136, 70, 58)
        Me.Button21 = Tecla(Me.PanelTeclado, "Button21", "K", "K", 580, 136, 70, 58)
        Me.Button22 = Tecla(Me.PanelTeclado, "Button22", "L", "L", 656, 136, 70, 58)
        Me.Button23 = Tecla(Me.PanelTeclado, "Button23", "Ñ", "Ñ", 732, 136, 70, 58)
        Me.Button24 = Tecla(Me.PanelTeclado, "Button24", "Z", "Z", 68, 200, 70, 58)
        Me.Button25 = Tecla(Me.PanelTeclado, "Button25", "X", "X", 144, 200, 70, 58)
        Me.Button26 = Tecla(Me.PanelTeclado, "Button26", "C", "C", 220, 200, 70, 58)
        Me.Button27 = Tecla(Me.PanelTeclado, "Button27", "V", "V", 296, 200, 70, 58)
        Me.Button28 = Tecla(Me.PanelTeclado, "Button28", "B", "B", 372, 200, 70, 58)
        Me.Button29 = Tecla(Me.PanelTeclado, "Button29", "N", "N", 448, 200, 70, 58)
        Me.Button30 = Tecla(Me.PanelTeclado, "Button30", "M", "M", 524, 200, 70, 58)
        Me.Button31 = Tecla(Me.PanelTeclado, "Button31", ",", ",", 600, 200, 70, 58)
        Me.Button32 = Tecla(Me.PanelTeclado, "Button32", ".", ".", 676, 200, 70, 58)
        Me.Button33 = Tecla(Me.PanelTeclado, "Button33", "-", "-", 752, 200, 70, 58)
        Me.Button34 = Tecla(Me.PanelTeclado, "Button34", "@", "@", 68, 264, 70, 58)
        Me.Button35 = Tecla(Me.PanelTeclado, "Button35", "_", "_", 144, 264, 70, 58)
        Me.Button36 = Tecla(Me.PanelTeclado, "Button36", "Espacio", "/", 220, 264, 298, 58)
        Me.ResumeLayout(False)
    End Sub
End Class
