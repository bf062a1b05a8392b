Partial Class frmNuevaReserva
    Inherits System.Windows.Forms.Form

    Friend WithEvents PanelTeclado As Panel
    Friend WithEvents Button23 As Button
    Friend WithEvents bt_8 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents bt_9 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents bt_6 As Button
    Friend WithEvents Button26 As Button
    Friend WithEvents bt_5 As Button
    Friend WithEvents Button27 As Button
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
    Friend WithEvents Button7 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button18 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button19 As Button
    Friend WithEvents Button2 As Button


    ''' <summary>
    ''' A key of an on-screen keyboard, placed after the keys already on it, 11 to a row. Its Tag
    ''' is what it types; a longer Tag names a key.
    ''' </summary>
    Private Shared Function Tecla(teclado As Panel, nombre As String, texto As String, etiqueta As String) As Button
        Dim n As Integer = teclado.Controls.Count
        Dim boton As New Button With {.Tag = etiqueta}
        Colocar(teclado, boton, nombre, texto, 4 + (n Mod 11) * 44, 4 + (n \ 11) * 44, 42, 42)
        Return boton
    End Function

    Private Sub inicializarFormulario()
        Me.components = New System.ComponentModel.Container()
        Me.TmrConfirmacion = New Timer(Me.components) With {.Interval = 2000}
        Me.tmrIdiomas = New Timer(Me.components) With {.Interval = 100}
        Me.Panel1 = New Panel
        Me.PanelTeclado = New Panel
        Me.Panel2 = New Panel
        Me.Label1 = New Label
        Me.Label2 = New Label
        Me.Label3 = New Label
        Me.Label4 = New Label
        Me.Label5 = New Label
        Me.Label6 = New Label
        Me.Label7 = New Label
        Me.lblFecha = New Label
        Me.lblNoEncontrado = New Label
        Me.txtTelefono = New TextBox
        Me.txtNombre = New TextBox
        Me.txtCorreo = New TextBox
        Me.txtNroComensales = New TextBox
        Me.txtHoraReserva = New TextBox
        Me.PicTel = New PictureBox
        Me.picCorreo = New PictureBox
        Me.btnBuscar = New Button
        Me.btnPLantilla = New Button
        Me.mv_Reserva = New MonthCalendar
        Me.btnDiaMenos = New Button
        Me.btnDiaMas = New Button
        Me.Button78 = New Button
        Me.Button79 = New Button
        Me.btnAceptar = New Button
        Me.bt_salir = New Button
        Me.LineaHorizontal1 = New LineaHorizontal.LineaHorizontal

        Me.SuspendLayout()
        Me.Name = "frmNuevaReserva"
        Me.Text = "Reserva"
        Me.ClientSize = New Size(1000, 650)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Font = New Font("Arial", 10)

        ' Client data: phone, name, e-mail and party size, with the lookups beside their boxes.
        Colocar(Me, Me.Panel1, "Panel1", "", 8, 8, 470, 420)
        Colocar(Me.Panel1, Me.Label1, "Label1", "Teléfono", 8, 14, 110, 26)
        Colocar(Me.Panel1, Me.txtTelefono, "txtTelefono", "", 120, 10, 270, 30)
        Colocar(Me.Panel1, Me.PicTel, "PicTel", "", 400, 8, 34, 34)
        Colocar(Me.Panel1, Me.Label2, "Label2", "Nombre", 8, 64, 110, 26)
        Colocar(Me.Panel1, Me.txtNombre, "txtNombre", "", 120, 60, 314, 30)
        Colocar(Me.Panel1, Me.Label6, "Label6", "Correo", 8, 114, 110, 26)
        Colocar(Me.Panel1, Me.txtCorreo, "txtCorreo", "", 120, 110, 270, 30)
        Colocar(Me.Panel1, Me.picCorreo, "picCorreo", "", 400, 108, 34, 34)
        Colocar(Me.Panel1, Me.Label3, "Label3", "Comensales", 8, 164, 110, 26)
        Colocar(Me.Panel1, Me.txtNroComensales, "txtNroComensales", "", 120, 160, 80, 30)
        Colocar(Me.Panel1, Me.btnBuscar, "btnBuscar", "Buscar cliente", 8, 210, 150, 50)
        Colocar(Me.Panel1, Me.btnPLantilla, "btnPLantilla", "Plantillas", 168, 210, 150, 50)
        Colocar(Me.Panel1, Me.lblNoEncontrado, "lblNoEncontrado", "", 8, 280, 430, 80)
        Me.PicTel.BackColor = Color.SteelBlue
        Me.picCorreo.BackColor = Color.SteelBlue
        Me.lblNoEncontrado.ForeColor = Color.Firebrick
        Me.lblNoEncontrado.Visible = False

        ' Day and hour: the day with its buttons and calendar, the hour with its 15-minute steps.
        Colocar(Me, Me.Label5, "Label5", "Fecha", 490, 14, 60, 26)
        Colocar(Me, Me.btnDiaMenos, "btnDiaMenos", "<", 550, 8, 40, 36)
        Colocar(Me, Me.lblFecha, "lblFecha", "", 595, 14, 130, 26)
        Colocar(Me, Me.btnDiaMas, "btnDiaMas", ">", 730, 8, 40, 36)
        Colocar(Me, Me.mv_Reserva, "mv_Reserva", "", 490, 52, 230, 165)
        Me.mv_Reserva.MaxSelectionCount = 1
        Colocar(Me, Me.Label4, "Label4", "Hora", 490, 318, 60, 26)
        Colocar(Me, Me.Button78, "Button78", "-15", 550, 310, 50, 40)
        Colocar(Me, Me.txtHoraReserva, "txtHoraReserva", "", 605, 314, 110, 30)
        Colocar(Me, Me.Button79, "Button79", "+15", 720, 310, 50, 40)
        Colocar(Me, Me.Label7, "Label7", "15 minutos", 605, 354, 110, 26)

        ' Commands.
        Colocar(Me, Me.btnAceptar, "btnAceptar", "Aceptar", 790, 8, 200, 70)
        Colocar(Me, Me.bt_salir, "bt_salir", "Salir", 790, 88, 200, 70)

        ' The on-screen keyboards: capitals and digits, and small letters.
        Colocar(Me, Me.LineaHorizontal1, "LineaHorizontal1", "", 8, 434, 984, 4)
        Colocar(Me, Me.PanelTeclado, "PanelTeclado", "", 8, 448, 490, 184)
        Colocar(Me, Me.Panel2, "Panel2", "", 502, 448, 490, 184)
        Me.bt_1 = Tecla(Me.PanelTeclado, "bt_1", "1", "1")
        Me.bt_2 = Tecla(Me.PanelTeclado, "bt_2", "2", "2")
        Me.bt_3 = Tecla(Me.PanelTeclado, "bt_3", "3", "3")
        Me.bt_4 = Tecla(Me.PanelTeclado, "bt_4", "4", "4")
        Me.bt_5 = Tecla(Me.PanelTeclado, "bt_5", "5", "5")
        Me.bt_6 = Tecla(Me.PanelTeclado, "bt_6", "6", "6")
        Me.bt_7 = Tecla(Me.PanelTeclado, "bt_7", "7", "7")
        Me.bt_8 = Tecla(Me.PanelTeclado, "bt_8", "8", "8")
        Me.bt_9 = Tecla(Me.PanelTeclado, "bt_9", "9", "9")
        Me.bt_0 = Tecla(Me.PanelTeclado, "bt_0", "0", "0")
        Me.bt_ce = Tecla(Me.PanelTeclado, "bt_ce", "<-", "Borrar")
        Me.Button2 = Tecla(Me.PanelTeclado, "Button2", "Q", "Q")
        Me.Button5 = Tecla(Me.PanelTeclado, "Button5", "W", "W")
        Me.Button6 = Tecla(Me.PanelTeclado, "Button6", "E", "E")
        Me.Button7 = Tecla(Me.PanelTeclado, "Button7", "R", "R")
        Me.Button8 = Tecla(Me.PanelTeclado, "Button8", "T", "T")
        Me.Button9 = Tecla(Me.PanelTeclado, "Button9", "Y", "Y")
        Me.Button10 = Tecla(Me.PanelTeclado, "Button10", "U", "U")
        Me.Button11 = Tecla(Me.PanelTeclado, "Button11", "I", "I")
        Me.Button12 = Tecla(Me.PanelTeclado, "Button12", "O", "O")
        Me.Button13 = Tecla(Me.PanelTeclado, "Button13", "P", "P")
        Me.Button14 = Tecla(Me.PanelTeclado, "Button14", "A", "A")
        Me.Button15 = Tecla(Me.PanelTeclado, "Button15", "S", "S")
        Me.Button16 = Tecla(Me.PanelTeclado, "Button16", "D", "D")
        Me.Button17 = Tecla(Me.PanelTeclado, "Button17", "F", "F")
        Me.Button18 = Tecla(Me.PanelTeclado, "Button18", "G", "G")
        Me.Button19 = Tecla(Me.PanelTeclado, "Button19", "H", "H")
        Me.Button20 = Tecla(Me.PanelTeclado, "Button20", "J", "J")
        Me.Button21 = Tecla(Me.PanelTeclado, "Button21", "K", "K")
        Me.Button22 = Tecla(Me.PanelTeclado, "Button22", "L", "L")
        Me.Button23 = Tecla(Me.PanelTeclado, "Button23", "Ñ", "Ñ")
        Me.Button24 = Tecla(Me.PanelTeclado, "Button24", "Z", "Z")
        Me.Button25 = Tecla(Me.PanelTeclado, "Button25", "X", "X")
        Me.Button26 = Tecla(Me.PanelTeclado, "Button26", "C", "C")
        Me.Button27 = Tecla(Me.PanelTeclado, "Button27", "V", "V")
        Me.Button28 = Tecla(Me.PanelTeclado, "Button28", "B", "B")
        Me.Button29 = Tecla(Me.PanelTeclado, "Button29", "N", "N")
        Me.Button30 = Tecla(Me.PanelTeclado, "Button30", "M", "M")
        Me.Button31 = Tecla(Me.PanelTeclado, "Button31", "@", "@")
        Me.Button32 = Tecla(Me.PanelTeclado, "Button32", ".", ".")
        Me.Button33 = Tecla(Me.PanelTeclado, "Button33", "-", "-")
        Me.Button34 = Tecla(Me.PanelTeclado, "Button34", "_", "_")
        Me.Button35 = Tecla(Me.PanelTeclado, "Button35", ",", ",")
        Me.Button36 = Tecla(Me.PanelTeclado, "Button36", "Esp", "Espacio")
        Me.Button1 = Tecla(Me.Panel2, "Button1", "1", "1")
        Me.Button3 = Tecla(Me.Panel2, "Button3", "2", "2")
        Me.Button4 = Tecla(Me.Panel2, "Button4", "3", "3")
        Me.Button37 = Tecla(Me.Panel2, "Button37", "4", "4")
        Me.Button38 = Tecla(Me.Panel2, "Button38", "5", "5")
        Me.Button39 = Tecla(Me.Panel2, "Button39", "6", "6")
        Me.Button40 = Tecla(Me.Panel2, "Button40", "7", "7")
        Me.Button41 = Tecla(Me.Panel2, "Button41", "8", "8")
        Me.Button42 = Tecla(Me.Panel2, "Button42", "9", "9")
        Me.Button43 = Tecla(Me.Panel2, "Button43", "0", "0")
        Me.Button44 = Tecla(Me.Panel2, "Button44", "q", "q")
        Me.Button45 = Tecla(Me.Panel2, "Button45", "w", "w")
        Me.Button46 = Tecla(Me.Panel2, "Button46", "e", "e")
        Me.Button47 = Tecla(Me.Panel2, "Button47", "r", "r")
        Me.Button48 = Tecla(Me.Panel2, "Button48", "t", "t")
        Me.Button49 = Tecla(Me.Panel2, "Button49", "y", "y")
        Me.Button50 = Tecla(Me.Panel2, "Button50", "u", "u")
        Me.Button51 = Tecla(Me.Panel2, "Button51", "i", "i")
        Me.Button52 = Tecla(Me.Panel2, "Button52", "o", "o")
        Me.Button53 = Tecla(Me.Panel2, "Button53", "p", "p")
        Me.Button54 = Tecla(Me.Panel2, "Button54", "a", "a")
        Me.Button55 = Tecla(Me.Panel2, "Button55", "s", "s")
        Me.Button56 = Tecla(Me.Panel2, "Button56", "d", "d")
        Me.Button57 = Tecla(Me.Panel2, "Button57", "f", "f")
        Me.Button58 = Tecla(Me.Panel2, "Button58", "g", "g")
        Me.Button59 = Tecla(Me.Panel2, "Button59", "h", "h")
        Me.Button60 = Tecla(Me.Panel2, "Button60", "j", "j")
        Me.Button61 = Tecla(Me.Panel2, "Button61", "k", "k")
        Me.Button62 = Tecla(Me.Panel2, "Button62", "l", "l")
        Me.Button63 = Tecla(Me.Panel2, "Button63", "ñ", "ñ")
        Me.Button64 = Tecla(Me.Panel2, "Button64", "z", "z")
        Me.Button65 = Tecla(Me.Panel2, "Button65", "x", "x")
        Me.Button66 = Tecla(Me.Panel2, "Button66", "c", "c")
        Me.Button67 = Tecla(Me.Panel2, "Button67", "v", "v")
        Me.Button68 = Tecla(Me.Panel2, "Button68", "b", "b")
        Me.Button69 = Tecla(Me.Panel2, "Button69", "n", "n")
        Me.Button70 = Tecla(Me.Panel2, "Button70", "m", "m")
        Me.Button71 = Tecla(Me.Panel2, "Button71", "@", "@")
        Me.Button72 = Tecla(Me.Panel2, "Button72", ".", ".")
        Me.Button73 = Tecla(Me.Panel2, "Button73", "-", "-")
        Me.Button74 = Tecla(Me.Panel2, "Button74", "_", "_")
        Me.Button75 = Tecla(Me.Panel2, "Button75", ";", ";")
        Me.Button76 = Tecla(Me.Panel2, "Button76", ":", ":")
        Me.Button77 = Tecla(Me.Panel2, "Button77", "<-", "Borrar")
        Me.ResumeLayout(False)
    End Sub
End Class
