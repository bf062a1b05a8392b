' Shows the reservations of one room (Salones) as a grid with one column per table and one row per
' 15-minute slot. Either constructor sets up the connection wrappers, the colour and resize
' helpers and the program language. The Load handler then calls PantallaInicial, which builds the
' room buttons and selects the first room. A room's codigo is kept in lbl_salon.Tag, and
' CargarCabeceraGrid reads it to make one column per table, named by the table's codigo;
' rellenarHoras adds rows whose header Tag holds the slot as HH:mm. PonerReservas finds each cell
' by matching mesa to a column Name and hora to a row Tag, so the grid must be built first or
' every lookup returns -1.
Imports System.IO
Imports UtilidadesNet
Imports UtilidadesNet.RedimensionarNet
Imports Listados_Principal
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Data.SqlClient

Partial Public Class frmPrincipal
    Inherits Form

    ''' <summary>
    ''' Reassigned once per room in cargarsalones, so after loading it refers to the last room
    ''' button built.
    ''' </summary>
    Friend WithEvents objPanel_salones As PanelTactil2017.ObjetoPanel

    ' The Jet provider prefix of a connection string; the file name follows it.
    Const PROVIDER_ACCESS As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    Dim _directorioPrincipal As String
    Dim _nombreBD As String
    ''' <summary>
    ''' Takes a copy of the selected date in PantallaInicial.
    ''' </summary>
    Dim _fechaguardar As Date
    ''' <summary>
    ''' Set to False by PantallaInicial; when True, rellenarHoras writes hour headers with the
    ''' invariant culture and autosizes the header column.
    ''' </summary>
    Dim verHoras As Boolean
    ''' <summary>
    ''' Minutes between two hour rows; rellenarHoras sets it to 15 before adding rows.
    ''' </summary>
    Dim _minut_cambio As Integer
    Dim _fechain As Date
    Dim _Fechafin As Date
    ''' <summary>
    ''' Holds Color.Empty until assigned, which CrearObjetoPanel turns into black letters.
    ''' </summary>
    Dim colorLetraOptimo As Color

    ''' <summary>
    ''' Uses the caller's connection and language. _conn is built from conexion before the colour
    ''' and resize helpers are created.
    ''' </summary>
    Sub New(conexion As OleDbConnection, disco As String, proc As String, idiomaTrad As String)
        Me.conexion = conexion
        _conn = New ConexionNet(conexion)
        disco_global = disco
        proc_global = proc

        _ColoresNet = New ColorearNet(conexion, disco_global, proc_global, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & "-" & Me.GetType.ToString)
        objRedimensionar = New RedimensionarNet(conexion, disco_global, proc_global)
        idioma_programa = idiomaTrad

        _directorioPrincipal = disco & proc
        AbroConexionInformes()
        _nombreBD = obtenerNombreBD()

        lanzarPrincipal()

    End Sub
    ''' <summary>
    ''' Finds the disk and process paths itself and opens its own connection, then reads the
    ''' language from configuracion.
    ''' </summary>
    Sub New()
        ObtenerDisco_Procesador(disco_global, proc_global)

        _conn = UtilidadesNet.ConexionNet.AbrirConexion
        conexion = _conn._conexion

        objRedimensionar = New RedimensionarNet(conexion, disco_global, proc_global)

        _ColoresNet = New ColorearNet(conexion, disco_global, proc_global, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & "-" & Me.GetType.ToString)

        _directorioPrincipal = disco_global & proc_global
        AbroConexionInformes()

        _nombreBD = obtenerNombreBD()

        Dim rs As DataTableReader
        Dim ssql As String
        ' ESP is kept when configuracion has no Idioma row or its valor is null.
        idioma_programa = "ESP"
        ssql = "select *from configuracion where codigo='Idioma'"
        rs = _conn.ConsultaBD_DataTableReader(ssql)
        If rs.Read = True Then
            idioma_programa = IIf(IsDBNull(rs!valor) = True, "ESP", rs!valor)
        End If

        lanzarPrincipal()
    End Sub

    ''' <summary>
    ''' Builds one touch-panel button whose Valor carries the caller's object, so a click handler
    ''' can cast it back (cargarsalones passes a Salon).
    ''' </summary>
    Public Function CrearObjetoPanel(ByVal Valor As Object, ByVal TextoBoton As String, ByVal imagen As String, ByVal ColorMarcoBoton As Color, ByVal ColorLetra As Color, ByVal ColorBoton As Color, Optional ByVal textolabel As String = "", Optional ByVal visibleLabel As Boolean = False, Optional ByVal TamañoLetraBoton As Single = 9, Optional ByVal TipoLetra As FontStyle = FontStyle.Regular, Optional ByVal ColorLabel As Boolean = False, Optional ByVal MargenBotonesMesas As Boolean = False) As PanelTactil2017.ObjetoPanel
        Dim objeto As New PanelTactil2017.ObjetoPanel
        objeto.VisibleLabel = visibleLabel
        ' The image is loaded only when the file exists under Imagenes beside the executable;
        ' otherwise the button has no picture.
        If imagen.Length > 0 Then
            If File.Exists(Application.StartupPath & "\Imagenes\" & imagen) Then
                Dim ruta As String = Application.StartupPath & "\Imagenes\" & imagen
                objeto.ImagenPictureBox = Image.FromFile(ruta)
            End If
        End If
        ' Each empty colour argument gets a default: transparent button, black letters, black
        ' frame.
        If ColorBoton.IsEmpty Then
            objeto.ColorBoton = Color.Transparent
        Else
            objeto.ColorBoton = ColorBoton
        End If
        objeto.AlineacionTextoLabel = ContentAlignment.MiddleCenter
        If ColorLetra.IsEmpty Then
            objeto.ColorLetraLabel = Color.Black
        Else
            objeto.ColorLetraLabel = ColorLetra
        End If
        ' Button text always uses the same colour as the label text, including the black default.
        objeto.ColorLetraBoton = objeto.ColorLetraLabel
        objeto.ModoTamañoImagenPictureBox = PictureBoxSizeMode.StretchImage
        If ColorMarcoBoton.IsEmpty Then
            objeto.ColorMarcoBoton = Color.Black
        Else
            objeto.ColorMarcoBoton = ColorMarcoBoton
        End If
        objeto.TextoLabel = textolabel
        ' The label background takes ColorBoton as passed, so an empty colour reaches it unchanged
        ' rather than as Transparent.
        If ColorLabel Then objeto.ColorFondoLabel = ColorBoton
        objeto.FuenteTextoBoton = New Font("Arial", TamañoLetraBoton, TipoLetra)
        objeto.TextoBoton = TextoBoton
        objeto.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ' Table-style buttons get a fixed 115-pixel height for button and image and a right and
        ' bottom margin.
        If MargenBotonesMesas Then
            objeto.Margin = New Padding(0, 0, 25, 10)
            objeto.AltoBoton = 115
            objeto.AltoImagen = 115
        End If
        objeto.Valor = Valor
        Return objeto
    End Function

    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Replaces _conn with a new wrapper over the conexion set by either constructor.
        _conn = New ConexionNet(conexion)
        PantallaInicial()

        Label2.BackColor = _ColoresNet.ObtenerColor_Foco
        _tamañoPanelBorrado = fr_borrando.Size
    End Sub

    Public Sub PantallaInicial()

        ' Both buttons are placed at the right edge of Label4, one above the other at the same
        ' Left.
        btnConfirmacionReserva.Left = Label4.Left + Label4.Width
        btnWhatsapp.Left = btnConfirmacionReserva.Left

        ' The screen always opens on today's date.
        _fecha_Selecionada = Date.Now
        _fechaguardar = _fecha_Selecionada
        lblFecha.Text = "Reservas " & _fecha_Selecionada.ToShortDateString

        cargarsalones()
        verHoras = False
        Label9.BackColor = color_padre
        Label6.BackColor = _ColoresNet.ObtenerColor_Barras
        Label7.BackColor = _ColoresNet.ObtenerColor_Barras

        CargarDatos()
    End Sub

    ''' <summary>
    ''' Each button's Valor is True only when a ConfirmacionReserva row exists, in correoconfig for
    ''' the mail button and in msgconfig for the WhatsApp button.
    ''' </summary>
    Sub CargarDatos()
        ' cargo los botones de confirmación de reserva
        btnConfirmacionReserva.Valor = False
        Dim rs As DataTableReader
        Dim sql As String

        sql = "select * from correoconfig where codformato='ConfirmacionReserva'"
        rs = _conn.ConsultaBD_DataTableReader(sql)
        If rs.Read = True Then
            btnConfirmacionReserva.Valor = True
        End If
        rs.Close()

        btnWhatsapp.Valor = False
        sql = "select * from msgconfig where codigo='ConfirmacionReserva'"
        rs = _conn.ConsultaBD_DataTableReader(sql)
        If rs.Read = True Then
            btnWhatsapp.Valor = True
        End If
        rs.Close()

    End Sub

    ''' <summary>
    ''' Makes one button per visible room in orden order, with the Salon object in its Valor, and
    ''' then selects the first room.
    ''' </summary>
    Sub cargarsalones()
        Dim rs As DataTableReader
        Dim sql As String
        Dim listaObj As New List(Of Object)

        sql = "Select * From Salones where Visible=true order by orden"
        rs = _conn.ConsultaBD_DataTableReader(sql)

        Dim colorSalon As Color
        While rs.Read
            If rs("color").ToString.Length > 0 Then
                ' Alpha is forced to 255 so the button is opaque. When "color" is empty, colorSalon keeps
                ' the previous room's colour. For the first room it stays Color.Empty, which
                ' CrearObjetoPanel turns into Transparent.
                colorSalon = Color.FromArgb(255, Color.FromArgb(rs("colorbase")))
            End If

            Dim c = New Salon(rs("codigo"), rs("Nombre"), "", rs("Plazas"), rs("color"), rs("descripcion"), rs("Visible"))
            ' Room buttons use bold 20-point text, show descripcion in a visible label and take
            ' the frame colour from the colour helper.
            objPanel_salones = CrearObjetoPanel(c, rs("Nombre"), "", _ColoresNet.ObtenerColor_MarcoBoton, colorLetraOptimo, colorSalon, rs("descripcion"), True, 20, FontStyle.Bold)
            AddHandler objPanel_salones.ClickBoton, AddressOf objPanel_salones_Click

            listaObj.Add(objPanel_salones)
        End While
        PanelTactilSalones.ColorActivado = False
        PanelTactilSalones.MovimientoActivado = False
        PanelTactilSalones.MostrarLista(listaObj)
        ' With no visible rooms nothing is selected and lbl_salon keeps its previous text and Tag.
        If listaObj.Count > 0 Then
            Dim salon As Salon = CType(CType(listaObj.Item(0), PanelTactil2017.ObjetoPanel).Valor, Salon)
            _salon = salon.nombre

            lbl_salon.Text = salon.nombre
            lbl_salon.Tag = salon.codigo
            seleccionarHora()
        End If
    End Sub
    ''' <summary>
    ''' Stores the clicked room's codigo in lbl_salon.Tag, which the column query reads, and its
    ''' name in _salon and the label, then reloads.
    ''' </summary>
    Sub objPanel_salones_Click(sender As Object, contenedor As PanelTactil2017.ObjetoPanel) Handles objPanel_salones.ClickBoton
        Dim codsalon As String = ""
        Dim salon As Salon = CType(contenedor.Valor, Salon)
        If contenedor IsNot Nothing Then
            codsalon = salon.codigo
            _salon = salon.nombre
            lbl_salon.Tag = codsalon
            lbl_salon.Text = salon.nombre
            CargarReservas()
        End If
    End Sub
    Sub CargarReservas()
        seleccionarHora()
    End Sub


    ''' <summary>
    ''' Rebuilds the columns from scratch: rows are cleared first, then one column per table of the
    ''' room with orden greater than 0.
    ''' </summary>
    Sub CargarCabeceraGrid()
        Dim rs As DataTableReader
        gridDetalles.Rows.Clear()

        gridDetalles.Columns.Clear()
        ' lbl_salon.Tag is joined into the SQL text as a number, so it must hold the room's
        ' codigo.
        rs = _conn.ConsultaBD_DataTableReader("Select mesas.codigo,denominacion from salonesmesas inner join mesas on mesas.codigo=salonesmesas.codmesa where salonesmesas.codsalon=" & lbl_salon.Tag & " and orden>0 order by orden")
        While rs.Read
            ' The column Name is the table's codigo; obtenercolumnaReserva matches reservations
            ' against it.
            gridDetalles.Columns.Add(rs("codigo"), rs("denominacion"))
        End While

        Dim anchoColDetalle As Double
        ' A room with no table of orden greater than 0 has no columns to size.
        If gridDetalles.Columns.Count = 0 Then Exit Sub
        ' Example: a 1000-pixel grid with a 100-pixel first column and 9 tables gives 900 / 9 =
        ' 100 pixels per column. Below 78 pixels the width is raised to 78.
        anchoColDetalle = (gridDetalles.Width - gridDetalles.Columns(0).Width) / gridDetalles.Columns.Count
        If (anchoColDetalle < 78) Then anchoColDetalle = 78

        ' Every column, the first one included, gets the same fixed width.
        For Each col As DataGridViewColumn In gridDetalles.Columns
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            col.Width = anchoColDetalle
        Next
    End Sub

    ''' <summary>
    ''' Builds the hour rows of a shift from desde to hasta. An empty bound is left out, so
    ''' rellenarHoras' own default stands for it.
    ''' </summary>
    Sub CargarCabecera_HoraTurno(ByVal desde As String, ByVal hasta As String)
        If desde = "" And hasta = "" Then
            rellenarHoras()
        ElseIf desde = "" Then
            rellenarHoras(, hasta)
        ElseIf hasta = "" Then
            rellenarHoras(desde)
        Else
            rellenarHoras(desde, hasta)
        End If
    End Sub

    ''' <summary>
    ''' The end time is compared only as HH:mm text, so a range crossing midnight still stops. With
    ''' the defaults it runs from 06:00 and stops before 03:00, giving 21 hours × 4 = 84 rows. Equal
    ''' bounds give no rows.
    ''' </summary>
    Private Sub rellenarHoras(Optional ByVal Desde As String = "06:00", Optional ByVal hasta As String = "03:00")
        _fechain = Desde
        _Fechafin = hasta

        _minut_cambio = 15
        Dim FilaHora As DateTime = _fechain
        ' A grid with no tables takes no hour rows.
        If gridDetalles.Columns.Count = 0 Then Exit Sub

        While Format(FilaHora, "HH:mm") <> Format(_Fechafin, "HH:mm")

            gridDetalles.Rows.Add()
            ' The Tag always holds the Format HH:mm text, whatever the header shows;
            ' obtenerFilaReserva compares it with text made the same way.
            gridDetalles.Rows(gridDetalles.RowCount - 1).HeaderCell.Tag = Format(FilaHora, "HH:mm")
            If verHoras = True Then

                Dim s As String = FilaHora.ToString("HH:mm", CultureInfo.InvariantCulture)
                gridDetalles.Rows(gridDetalles.RowCount - 1).HeaderCell.Value = s
                gridDetalles.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
            Else
                gridDetalles.Rows(gridDetalles.RowCount - 1).HeaderCell.Value = Format(FilaHora, "HH:mm")
            End If

            FilaHora = FilaHora.AddMinutes(_minut_cambio)
        End While
        gridDetalles.RowHeadersDefaultCellStyle.BackColor = gridDetalles.ColumnHeadersDefaultCellStyle.BackColor

    End Sub

    ''' <summary>
    ''' Places the selected date's reservations that have no row in reservasmesas, taking each
    ''' reservation's table from its mesa field.
    ''' </summary>
    Public Sub PonerReservas()
        ' The backslashes make the slashes literal, so the Access #date# literal keeps
        ' month/day/year whatever the culture's date separator.
        Dim formato As String = "MM\/dd\/yyyy"
        If Not _conn Is Nothing Then
            If LCase(_conn._conexion.ConnectionString).Contains("adfcrestauracion") Or LCase(_conn._conexion.ConnectionString).Contains("adfcbuffet") Then formato = "#0.00"
        End If
        ' si estamos en GALTAFEN ponemos dos decimales

        Dim ssql As String
        ssql = "select reservas.*,telfcontacto ,Salones.Nombre nombre,nomcontacto from reservas,Contactos,salones where contactos.codigo=reservas.codcontacto and salones.codigo=reservas.codsalon and reservas.fecha=#" & Format(_fecha_Selecionada, formato) & "# and numreserva not in( select numreserva from reservasmesas)"
        Dim rs As DataTableReader = _conn.ConsultaBD_DataTableReader(ssql)
        Dim ff As Integer
        Dim cc As Integer
        ' j counts only the reservations that are placed, so the first nine placed get distinct
        ' colours.
        Dim j As Integer = 1
        While rs.Read
            cc = obtenercolumnaReserva(rs("mesa"))
            ff = obtenerFilaReserva(Format(rs("hora"), "HH:mm"))
            ' A reservation whose mesa has no column or whose hora has no row is skipped without
            ' an error.
            If ff > -1 And cc > -1 Then
                mostrarReserva(cc, ff, rs("descripcion"), rs("nomcontacto"), rs("personas"), rs("codigo"), j)
                j = j + 1
            End If
        End While

        rs.Close()

    End Sub


    ''' <summary>
    ''' Paints and tags every row from desder to hastad inclusive in column cc; both bounds must be
    ''' valid row indexes.
    ''' </summary>
    Private Sub mezclarColorReserva(ByVal cc As Integer, ByVal desder As Integer, ByVal hastad As Integer, ByVal Color2 As Color, ByVal codigo As String)
        For m As Integer = desder To hastad
            gridDetalles.Rows(m).Cells(cc).Style.BackColor = Color2
            gridDetalles.Rows(m).Cells(cc).Tag = codigo
        Next

    End Sub
    ''' <summary>
    ''' Numbers 1 to 9 each get their own colour; any other value, 0 and negatives included, gives
    ''' AliceBlue, so the tenth reservation onward shares it.
    ''' </summary>
    Private Function elegirColor(ByVal n As Integer) As Color
        If n = 1 Then Return Color.LightBlue

        If n = 2 Then Return Color.LightGoldenrodYellow
        If n = 3 Then Return Color.LightGreen

        If n = 4 Then Return Color.Coral
        If n = 5 Then Return Color.PeachPuff

        If n = 6 Then Return Color.Thistle
        If n = 7 Then Return Color.Cornsilk

        If n = 8 Then Return Color.LightCoral
        If n = 9 Then Return Color.LightSteelBlue

        Return Color.AliceBlue


    End Function
    ''' <summary>
    ''' Fills up to three cells downward from ifila: with the arguments from PonerReservas these are
    ''' nomcontacto, then descripcion, then personas. Each cell gets the reservation's colour and
    ''' numReserva as Tag. Rows past the grid's end are left out, so a reservation on the last row
    ''' shows only its first cell. Cells already used by another reservation are overwritten.
    ''' </summary>
    Sub mostrarReserva(ByVal columna As Integer, ByVal ifila As Integer, ByVal contacto As String, ByVal telefono As String, ByVal comensales As String, ByVal numReserva As String, ByVal Numcolor As Integer)
        Dim colorReserva As Color, nombrecontacto As String
        nombrecontacto = ""
        colorReserva = elegirColor(Numcolor)
        gridDetalles.Rows(ifila).Cells(columna).Tag = numReserva
        gridDetalles.Rows(ifila).Cells(columna).Style.BackColor = colorReserva
        gridDetalles.Rows(ifila).Cells(columna).Value = telefono
        ifila = ifila + 1
        If ifila < gridDetalles.RowCount Then
            gridDetalles.Rows(ifila).Cells(columna).Tag = numReserva
            gridDetalles.Rows(ifila).Cells(columna).Style.BackColor = colorReserva
            gridDetalles.Rows(ifila).Cells(columna).Value = contacto
            ifila = ifila + 1
            If ifila < gridDetalles.RowCount Then
                gridDetalles.Rows(ifila).Cells(columna).Tag = numReserva
                gridDetalles.Rows(ifila).Cells(columna).Style.BackColor = colorReserva
                gridDetalles.Rows(ifila).Cells(columna).Value = comensales
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the index of the first row whose header Tag equals hora, or -1. With rows starting
    ''' at 06:00, "06:30" gives 2.
    ''' </summary>
    Function obtenerFilaReserva(ByVal hora As String) As Integer
        Dim ff As Integer = -1
        Dim q As Boolean
        Dim i As Integer = 0
        While q = False And i <= gridDetalles.Rows.Count - 1
            If gridDetalles.Rows(i).HeaderCell.Tag = hora Then
                q = True
            Else
                i = i + 1
            End If
        End While
        If q = True Then ff = i
        Return ff
    End Function
    ''' <summary>
    ''' Returns the index of the first column whose Name equals mesa, or -1 when the room has no
    ''' such table.
    ''' </summary>
    Function obtenercolumnaReserva(ByVal mesa As String) As Integer
        Dim cc As Integer = -1
        Dim q As Boolean
        Dim i As Integer = 0
        While q = False And i <= gridDetalles.ColumnCount - 1
            If gridDetalles.Columns(i).Name = mesa Then
                q = True
            Else
                i = i + 1
            End If
        End While
        If q = True Then cc = i

        Return cc
    End Function

End Class
