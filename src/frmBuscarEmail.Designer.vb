Partial Class frmBuscarEmail
    Inherits System.Windows.Forms.Form

    Friend WithEvents Puerta As DataGridViewTextBoxColumn
    Friend WithEvents Button23 As Button
    Friend WithEvents bt_8 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents bt_9 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents bt_6 As Button
    Friend WithEvents Button26 As Button
    Friend WithEvents bt_5 As Button
    Friend WithEvents tmrIdiomas As Timer
    Friend WithEvents Label6 As Label
    Friend WithEvents txtCorreo As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents bt_salir As Button
    Friend WithEvents Provincia As DataGridViewTextBoxColumn
    Friend WithEvents Poblacion As DataGridViewTextBoxColumn
    Friend WithEvents Direccion As DataGridViewTextBoxColumn
    Friend WithEvents Button27 As Button
    Friend WithEvents Piso As DataGridViewTextBoxColumn
    Friend WithEvents bt_4 As Button
    Friend WithEvents Button28 As Button
    Friend WithEvents bt_1 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents bt_2 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents bt_3 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents bt_7 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents bt_0 As Button
    Friend WithEvents Button33 As Button
    Friend WithEvents bt_ce As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button15 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents Button18 As Button
    Friend WithEvents Button19 As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button34 As Button
    Friend WithEvents Button35 As Button
    Friend WithEvents Button36 As Button

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Name = "frmBuscarEmail"
        Me.Text = "Correo del cliente"
        Me.ClientSize = New Size(1000, 700)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.tmrIdiomas = New Timer

        ' The address, its search and the commands.
        Me.Label6 = New Label
        Me.Label5 = New Label
        Me.txtCorreo = New TextBox
        Me.picCorreo = New PictureBox
        Me.btnAceptar = New Button
        Me.bt_salir = New Button
        Colocar(Me, Me.Label6, "Label6", "La dirección de correo de la reserva no es válida: escriba otra o busque el cliente con la lupa.", 10, 10, 860, 26)
        Colocar(Me, Me.Label5, "Label5", "Correo electrónico", 10, 50, 160, 26)
        Colocar(Me, Me.txtCorreo, "txtCorreo", "", 175, 46, 510, 30)
        Me.txtCorreo.Font = New Font("Arial", 14)
        Colocar(Me, Me.picCorreo, "picCorreo", "", 695, 40, 44, 44)
        ' A magnifying glass.
        Dim lupa As New Bitmap(44, 44)
        Using dibujo As Graphics = Graphics.FromImage(lupa), lapiz As New Pen(Color.DimGray, 4)
            dibujo.DrawEllipse(lapiz, 6, 6, 22, 22)
            dibujo.DrawLine(lapiz, 25, 25, 38, 38)
        End Using
        Me.picCorreo.Image = lupa
        Me.picCorreo.Cursor = Cursors.Hand
        Colocar(Me, Me.btnAceptar, "btnAceptar", "Aceptar", 760, 40, 110, 50)
        Colocar(Me, Me.bt_salir, "bt_salir", "Salir", 880, 40, 110, 50)

        ' The clients whose e-mail holds the typed text.
        Me.grid_Clientes = New DataGridView
        Me.grid_Clientes.AllowUserToAddRows = False
        Me.grid_Clientes.AllowUserToDeleteRows = False
        Me.grid_Clientes.ReadOnly = True
        Me.grid_Clientes.RowHeadersVisible = False
        Me.grid_Clientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.grid_Clientes.RowTemplate.Height = 35
        Me.codigo = New DataGridViewTextBoxColumn
        Me.E_mail = New DataGridViewTextBoxColumn
        Me.nomCli = New DataGridViewTextBoxColumn
        Me.Telefono = New DataGridViewTextBoxColumn
        Me.Movil = New DataGridViewTextBoxColumn
        Me.Codigo_Postal = New DataGridViewTextBoxColumn
        Me.cif = New DataGridViewTextBoxColumn
        Me.Direccion = New DataGridViewTextBoxColumn
        Me.Piso = New DataGridViewTextBoxColumn
        Me.Puerta = New DataGridViewTextBoxColumn
        Me.Poblacion = New DataGridViewTextBoxColumn
        Me.Provincia = New DataGridViewTextBoxColumn
        Columna(Me.grid_Clientes, Me.codigo, "codigo", "Código")
        Columna(Me.grid_Clientes, Me.E_mail, "E_mail", "Correo")
        Columna(Me.grid_Clientes, Me.nomCli, "nomCli", "Nombre")
        Columna(Me.grid_Clientes, Me.Telefono, "Telefono", "Teléfono")
        Columna(Me.grid_Clientes, Me.Movil, "Movil", "Móvil")
        Columna(Me.grid_Clientes, Me.Codigo_Postal, "Codigo_Postal", "C. Postal")
        Columna(Me.grid_Clientes, Me.cif, "cif", "CIF")
        Columna(Me.grid_Clientes, Me.Direccion, "Direccion", "Dirección")
        Columna(Me.grid_Clientes, Me.Piso, "Piso", "Piso")
        Columna(Me.grid_Clientes, Me.Puerta, "Puerta", "Puerta")
        Columna(Me.grid_Clientes, Me.Poblacion, "Poblacion", "Población")
        Columna(Me.grid_Clientes, Me.Provincia, "Provincia", "Provincia")
        Me.E_mail.Width = 220
        Colocar(Me, Me.grid_Clientes, "grid_Clientes", "", 10, 96, 980, 250)

        ' The on-screen keyboard.
        Me.Panel2 = New Panel
        Colocar(Me, Me.Panel2, "Panel2", "", 10, 356, 980, 336)
        Me.bt_1 = Tecla(Me.Panel2, "bt_1", "1", "1", 6, 6, 68, 60)
        Me.bt_2 = Tecla(Me.Panel2, "bt_2", "2", "2", 79, 6, 68, 60)
        Me.bt_3 = Tecla(Me.Panel2, "bt_3", "3", "3", 152, 6, 68, 60)
        Me.bt_4 = Tecla(Me.Panel2, "bt_4", "4", "4", 225, 6, 68, 60)
        Me.bt_5 = Tecla(Me.Panel2, "bt_5", "5", "5", 298, 6, 68, 60)
        Me.bt_6 = Tecla(Me.Panel2, "bt_6", "6", "6", 371, 6, 68, 60)
        Me.bt_7 = Tecla(Me.Panel2, "bt_7", "7", "7", 444, 6, 68, 60)
        Me.bt_8 = Tecla(Me.Panel2, "bt_8", "8", "8", 517, 6, 68, 60)
        Me.bt_9 = Tecla(Me.Panel2, "bt_9", "9", "9", 590, 6, 68, 60)
        Me.bt_0 = Tecla(Me.Panel2, "bt_0", "0", "0", 663, 6, 68, 60)
        Me.bt_ce = Tecla(Me.Panel2, "bt_ce", "←", ChrW(8), 736, 6, 68, 60)
        Me.Button76 = Tecla(Me.Panel2, "Button76", "(", "(", 809, 6, 68, 60)
        Me.Button77 = Tecla(Me.Panel2, "Button77", ")", ")", 882, 6, 68, 60)
        Me.Button2 = Tecla(Me.Panel2, "Button2", "q", "q", 6, 72, 68, 60)
        Me.Button5 = Tecla(Me.Panel2, "Button5", "w", "w", 79, 72, 68, 60)
        Me.Button6 = Tecla(Me.Panel2, "Button6", "e", "e", 152, 72, 68, 60)
        Me.Button7 = Tecla(Me.Panel2, "Button7", "r", "r", 225, 72, 68, 60)
        Me.Button8 = Tecla(Me.Panel2, "Button8", "t", "t", 298, 72, 68, 60)
        Me.Button9 = Tecla(Me.Panel2, "Button9", "y", "y", 371, 72, 68, 60)
        Me.Button10 = Tecla(Me.Panel2, "Button10", "u", "u", 444, 72, 68, 60)
        Me.Button11 = Tecla(Me.Panel2, "Button11", "i", "i", 517, 72, 68, 60)
        Me.Button12 = Tecla(Me.Panel2, "Button12", "o", "o", 590, 72, 68, 60)
        Me.Button13 = Tecla(Me.Panel2, "Button13", "p", "p", 663, 72, 68, 60)
        Me.Button31 = Tecla(Me.Panel2, "Button31", "@", "@", 736, 72, 68, 60)
        Me.Button32 = Tecla(Me.Panel2, "Button32", ".", ".", 809, 72, 68, 60)
        Me.Button33 = Tecla(Me.Panel2, "Button33", "-", "-", 882, 72, 68, 60)
        Me.Button14 = Tecla(Me.Panel2, "Button14", "a", "a", 6, 138, 68, 60)
        Me.Button15 = Tecla(Me.Panel2, "Button15", "s", "s", 79, 138, 68, 60)
        Me.Button16 = Tecla(Me.Panel2, "Button16", "d", "d", 152, 138, 68, 60)
        Me.Button17 = Tecla(Me.Panel2, "Button17", "f", "f", 225, 138, 68, 60)
        Me.Button18 = Tecla(Me.Panel2, "Button18", "g", "g", 298, 138, 68, 60)
        Me.Button19 = Tecla(Me.Panel2, "Button19", "h", "h", 371, 138, 68, 60)
        Me.Button20 = Tecla(Me.Panel2, "Button20", "j", "j", 444, 138, 68, 60)
        Me.Button21 = Tecla(Me.Panel2, "Button21", "k", "k", 517, 138, 68, 60)
        Me.Button22 = Tecla(Me.Panel2, "Button22", "l", "l", 590, 138, 68, 60)
        Me.Button23 = Tecla(Me.Panel2, "Button23", "ñ", "ñ", 663, 138, 68, 60)
        Me.Button34 = Tecla(Me.Panel2, "Button34", "_", "_", 736, 138, 68, 60)
        Me.Button36 = Tecla(Me.Panel2, "Button36", "!", "!", 809, 138, 68, 60)
        Me.Button58 = Tecla(Me.Panel2, "Button58", "#", "#", 882, 138, 68, 60)
        Me.Button24 = Tecla(Me.Panel2, "Button24", "z", "z", 6, 204, 68, 60)
        Me.Button25 = Tecla(Me.Panel2, "Button25", "x", "x", 79, 204, 68, 60)
        Me.Button26 = Tecla(Me.Panel2, "Button26", "c", "c", 152, 204, 68, 60)
        Me.Button27 = Tecla(Me.Panel2, "Button27", "v", "v", 225, 204, 68, 60)
        Me.Button28 = Tecla(Me.Panel2, "Button28", "b", "b", 298, 204, 68, 60)
        Me.Button29 = Tecla(Me.Panel2, "Button29", "n", "n", 371, 204, 68, 60)
        Me.Button30 = Tecla(Me.Panel2, "Button30", "m", "m", 444, 204, 68, 60)
        Me.Button59 = Tecla(Me.Panel2, "Button59", "$", "$", 517, 204, 68, 60)
        Me.Button60 = Tecla(Me.Panel2, "Button60", "%", "%", 590, 204, 68, 60)
        Me.Button61 = Tecla(Me.Panel2, "Button61", "&&", "&", 663, 204, 68, 60)
        Me.Button62 = Tecla(Me.Panel2, "Button62", "'", "'", 736, 204, 68, 60)
        Me.Button63 = Tecla(Me.Panel2, "Button63", "*", "*", 809, 204, 68, 60)
        Me.Button64 = Tecla(Me.Panel2, "Button64", "+", "+", 882, 204, 68, 60)
        Me.Button35 = Tecla(Me.Panel2, "Button35", "Espacio", " ", 6, 270, 141, 60)
        Me.Button65 = Tecla(Me.Panel2, "Button65", "/", "/", 152, 270, 68, 60)
        Me.Button66 = Tecla(Me.Panel2, "Button66", "=", "=", 225, 270, 68, 60)
        Me.Button67 = Tecla(Me.Panel2, "Button67", "?", "?", 298, 270, 68, 60)
        Me.Button68 = Tecla(Me.Panel2, "Button68", "^", "^", 371, 270, 68, 60)
        Me.Button69 = Tecla(Me.Panel2, "Button69", "`", "`", 444, 270, 68, 60)
        Me.Button70 = Tecla(Me.Panel2, "Button70", "{", "{", 517, 270, 68, 60)
        Me.Button71 = Tecla(Me.Panel2, "Button71", "|", "|", 590, 270, 68, 60)
        Me.Button72 = Tecla(Me.Panel2, "Button72", "}", "}", 663, 270, 68, 60)
        Me.Button73 = Tecla(Me.Panel2, "Button73", "~", "~", 736, 270, 68, 60)
        Me.Button74 = Tecla(Me.Panel2, "Button74", ",", ",", 809, 270, 68, 60)
        Me.Button75 = Tecla(Me.Panel2, "Button75", ";", ";", 882, 270, 68, 60)
        Me.ResumeLayout(False)
    End Sub
End Class
