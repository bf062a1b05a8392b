Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdDiaAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdDiaSiguiente As System.Windows.Forms.Button
    Friend WithEvents colMensaje As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colCorreo As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colTelefono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIdReserva As System.Windows.Forms.DataGridViewTextBoxColumn

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelSuperior = New Panel
        Me.PanelTactilSalones = New PanelTactil2017.PanelTactil
        Me.Bandera = New PictureBox
        Me.PanelFondo = New Panel
        Me.Panel1 = New Panel
        Me.lbl_salon = New Label
        Me.lblFecha = New Label
        Me.Label1 = New Label
        Me.Label2 = New Label
        Me.Label3 = New Label
        Me.Label4 = New Label
        Me.Label5 = New Label
        Me.Label6 = New Label
        Me.Label7 = New Label
        Me.Label8 = New Label
        Me.Label9 = New Label
        Me.Label10 = New Label
        Me.Label11 = New Label
        Me.lblConfirmacionReserva = New Label
        Me.gridDetalles = New DataGridView
        Me.codigo = New DataGridViewTextBoxColumn
        Me.SelFecha = New MonthCalendar
        Me.GroupBox1 = New GroupBox
        Me.GroupBox2 = New GroupBox
        Me.GroupBox3 = New GroupBox
        Me.btnHorarioDesayuno = New Button
        Me.btnHorarioAlmuerzo = New Button
        Me.btnHorarioCena = New Button
        Me.btnHorarioTodos = New Button
        Me.btnConfirmacionReserva = New btnOnOff
        Me.btnWhatsapp = New btnOnOff
        Me.btnAmPm = New Button
        Me.cmdVerLista = New Button
        Me.cmdListadosReserva = New Button
        Me.cmdPlantilla = New Button
        Me.bt_salir = New Button
        Me.cmdEliminar = New PictureBox
        Me.fr_lupa = New Panel
        Me.lbl_nombre = New Label
        Me.lbl_telefono = New Label
        Me.lbl_hora = New Label
        Me.lbl_comensales = New Label
        Me.lbl_Correo = New Label
        Me.btnReenviar = New Button
        Me.btnBorrarReserva = New Button
        Me.btnSalirLupa = New Button
        Me.fr_borrando = New Panel
        Me.lbl_TelefonoBorrar = New Label
        Me.frListaReservas = New Panel
        Me.gridCitas = New DataGridView
        Me.colMensaje = New DataGridViewButtonColumn
        Me.colCorreo = New DataGridViewButtonColumn
        Me.colTelefono = New DataGridViewTextBoxColumn
        Me.colEmail = New DataGridViewTextBoxColumn
        Me.colIdReserva = New DataGridViewTextBoxColumn
        Me.lblFechaLista = New Label
        Me.cmdDiaAnterior = New Button
        Me.cmdDiaSiguiente = New Button
        Me.Button6 = New Button
        Me.tmrHora = New Timer(Me.components) With {.Interval = 1000, .Enabled = True}
        Me.tmrBasura = New Timer(Me.components) With {.Interval = 30}
        Me.tmrMovimiento = New Timer(Me.components) With {.Interval = 30}
        Me.tmrEsperaBorrar = New Timer(Me.components) With {.Interval = 500}
        Me.tmrIdiomas = New Timer(Me.components) With {.Interval = 100}

        Me.SuspendLayout()
        Me.Name = "frmPrincipal"
        Me.Text = "Reservas"
        Me.ClientSize = New Size(1024, 740)
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(0, 0)

        ' Top band: the rooms, the flag, the room and day titles.
        Colocar(Me, Me.PanelSuperior, "PanelSuperior", "", 0, 0, 1024, 100)
        Colocar(Me.PanelSuperior, Me.PanelTactilSalones, "PanelTactilSalones", "", 5, 5, 880, 90)
        Colocar(Me.PanelSuperior, Me.Bandera, "Bandera", "", 900, 10, 110, 80)
        Me.Bandera.BorderStyle = BorderStyle.FixedSingle
        Colocar(Me, Me.Label6, "Label6", "", 0, 100, 1024, 4)
        Colocar(Me, Me.lbl_salon, "lbl_salon", "", 10, 108, 460, 30)
        Me.lbl_salon.Font = New Font("Arial", 14, FontStyle.Bold)
        Colocar(Me, Me.lblFecha, "lblFecha", "", 480, 108, 280, 30)
        Me.lblFecha.Font = New Font("Arial", 14, FontStyle.Bold)
        Colocar(Me, Me.Label7, "Label7", "", 0, 140, 1024, 4)

        ' The grid of tables by 15-minute rows.
        Me.gridDetalles.AllowUserToAddRows = False
        Me.gridDetalles.AllowUserToDeleteRows = False
        Me.gridDetalles.AllowUserToResizeRows = False
        Me.gridDetalles.ReadOnly = True
        Me.gridDetalles.MultiSelect = False
        Me.gridDetalles.SelectionMode = DataGridViewSelectionMode.CellSelect
        Me.gridDetalles.RowHeadersWidth = 70
        Me.codigo.Name = "codigo"
        Me.codigo.HeaderText = "Mesa"
        Me.gridDetalles.Columns.Add(Me.codigo)
        Colocar(Me, Me.gridDetalles, "gridDetalles", "", 10, 150, 760, 580)

        ' Right column: calendar, shifts, confirmations and commands.
        Me.SelFecha.Font = New Font("Arial", 9)
        Colocar(Me, Me.SelFecha, "SelFecha", "", 785, 150, 230, 160)
        Colocar(Me, Me.GroupBox1, "GroupBox1", "Turnos", 785, 318, 230, 100)
        Colocar(Me.GroupBox1, Me.btnHorarioDesayuno, "btnHorarioDesayuno", "Desayuno", 5, 18, 108, 36)
        Colocar(Me.GroupBox1, Me.btnHorarioAlmuerzo, "btnHorarioAlmuerzo", "Almuerzo", 117, 18, 108, 36)
        Colocar(Me.GroupBox1, Me.btnHorarioCena, "btnHorarioCena", "Cena", 5, 58, 108, 36)
        Colocar(Me.GroupBox1, Me.btnHorarioTodos, "btnHorarioTodos", "Todos", 117, 58, 108, 36)
        Colocar(Me, Me.GroupBox2, "GroupBox2", "Confirmaciones", 785, 422, 230, 84)
        Colocar(Me.GroupBox2, Me.Label4, "Label4", "Correo", 5, 20, 110, 26)
        Colocar(Me.GroupBox2, Me.btnConfirmacionReserva, "btnConfirmacionReserva", "", 120, 18, 70, 28)
        Colocar(Me.GroupBox2, Me.lblConfirmacionReserva, "lblConfirmacionReserva", "Mensajería", 5, 52, 110, 26)
        Colocar(Me.GroupBox2, Me.btnWhatsapp, "btnWhatsapp", "", 120, 50, 70, 28)
        Colocar(Me, Me.GroupBox3, "GroupBox3", "Reservas", 785, 510, 230, 130)
        Colocar(Me.GroupBox3, Me.btnAmPm, "btnAmPm", "12/24 h", 5, 18, 108, 34)
        Colocar(Me.GroupBox3, Me.cmdVerLista, "cmdVerLista", "Lista del día", 117, 18, 108, 34)
        Colocar(Me.GroupBox3, Me.cmdListadosReserva, "cmdListadosReserva", "Listados", 5, 56, 108, 34)
        Colocar(Me.GroupBox3, Me.cmdPlantilla, "cmdPlantilla", "Plantilla", 117, 56, 108, 34)
        Colocar(Me.GroupBox3, Me.Label1, "Label1", "Hora", 5, 96, 108, 26)
        Colocar(Me.GroupBox3, Me.Label2, "Label2", "Lista", 117, 96, 108, 26)
        Colocar(Me, Me.Panel1, "Panel1", "", 785, 645, 230, 90)
        Colocar(Me.Panel1, Me.bt_salir, "bt_salir", "Salir", 0, 0, 110, 86)
        Colocar(Me, Me.cmdEliminar, "cmdEliminar", "", 915, 645, 96, 86)
        Me.cmdEliminar.BorderStyle = BorderStyle.FixedSingle
        Me.cmdEliminar.BackColor = Color.DimGray
        Me.cmdEliminar.Visible = False
        Colocar(Me, Me.PanelFondo, "PanelFondo", "", 0, 736, 1024, 4)
        Colocar(Me.PanelFondo, Me.Label9, "Label9", "", 0, 0, 1024, 4)

        ' The detail panel (lupa) of a booking, over the grid.
        Me.fr_lupa.BorderStyle = BorderStyle.FixedSingle
        Me.fr_lupa.Visible = False
        Colocar(Me, Me.fr_lupa, "fr_lupa", "", 230, 250, 320, 240)
        Colocar(Me.fr_lupa, Me.Label3, "Label3", "Nombre", 8, 8, 90, 24)
        Colocar(Me.fr_lupa, Me.lbl_nombre, "lbl_nombre", "", 100, 8, 210, 24)
        Colocar(Me.fr_lupa, Me.Label5, "Label5", "Teléfono", 8, 36, 90, 24)
        Colocar(Me.fr_lupa, Me.lbl_telefono, "lbl_telefono", "", 100, 36, 210, 24)
        Colocar(Me.fr_lupa, Me.Label8, "Label8", "Hora", 8, 64, 90, 24)
        Colocar(Me.fr_lupa, Me.lbl_hora, "lbl_hora", "", 100, 64, 80, 24)
        Colocar(Me.fr_lupa, Me.Label10, "Label10", "Pers.", 185, 64, 45, 24)
        Colocar(Me.fr_lupa, Me.lbl_comensales, "lbl_comensales", "", 235, 64, 75, 24)
        Colocar(Me.fr_lupa, Me.Label11, "Label11", "Correo", 8, 92, 90, 24)
        Colocar(Me.fr_lupa, Me.lbl_Correo, "lbl_Correo", "", 100, 92, 210, 24)
        Colocar(Me.fr_lupa, Me.btnReenviar, "btnReenviar", "Reenviar", 8, 130, 300, 44)
        Colocar(Me.fr_lupa, Me.btnBorrarReserva, "btnBorrarReserva", "Borrar", 8, 182, 146, 48)
        Colocar(Me.fr_lupa, Me.btnSalirLupa, "btnSalirLupa", "Volver", 162, 182, 146, 48)

        ' The panel that travels to the bin when a booking is deleted.
        Me.fr_borrando.BorderStyle = BorderStyle.FixedSingle
        Me.fr_borrando.Visible = False
        Colocar(Me, Me.fr_borrando, "fr_borrando", "", 230, 250, 320, 120)
        Colocar(Me.fr_borrando, Me.lbl_TelefonoBorrar, "lbl_TelefonoBorrar", "", 8, 40, 300, 30)

        ' The day's list, which covers the grid when shown.
        Me.frListaReservas.Visible = False
        Colocar(Me, Me.frListaReservas, "frListaReservas", "", 10, 150, 760, 580)
        Colocar(Me.frListaReservas, Me.cmdDiaAnterior, "cmdDiaAnterior", "<", 5, 5, 50, 36)
        Colocar(Me.frListaReservas, Me.lblFechaLista, "lblFechaLista", "", 60, 5, 200, 36)
        Me.lblFechaLista.TextAlign = ContentAlignment.MiddleCenter
        Colocar(Me.frListaReservas, Me.cmdDiaSiguiente, "cmdDiaSiguiente", ">", 265, 5, 50, 36)
        Colocar(Me.frListaReservas, Me.Button6, "Button6", "Volver", 640, 5, 110, 36)
        Me.gridCitas.AllowUserToAddRows = False
        Me.gridCitas.ReadOnly = True
        Me.colMensaje.Name = "colMensaje"
        Me.colMensaje.HeaderText = "Mensaje"
        Me.colMensaje.Text = "Mensaje"
        Me.colMensaje.UseColumnTextForButtonValue = True
        Me.colCorreo.Name = "colCorreo"
        Me.colCorreo.HeaderText = "Correo"
        Me.colCorreo.Text = "Correo"
        Me.colCorreo.UseColumnTextForButtonValue = True
        Me.colTelefono.Name = "colTelefono"
        Me.colEmail.Name = "colEmail"
        Me.colIdReserva.Name = "colIdReserva"
        Me.gridCitas.Columns.AddRange(New DataGridViewColumn() {Me.colMensaje, Me.colCorreo, Me.colTelefono, Me.colEmail, Me.colIdReserva})
        Colocar(Me.frListaReservas, Me.gridCitas, "gridCitas", "", 5, 46, 750, 528)

        ' The panels that cover the grid go in front of it.
        Me.fr_lupa.BringToFront()
        Me.fr_borrando.BringToFront()
        Me.frListaReservas.BringToFront()
        Me.ResumeLayout(False)
    End Sub

End Class
