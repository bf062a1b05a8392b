' Lets the user enter an e-mail address, either by typing on on-screen keys or by picking a client
' from a search grid, and returns it to the caller through DialogResult and read-only properties.
' On Load, the form wraps the connection passed to the constructor and reads the company's sender
' address. Whichever text box last got focus is held in objTextoActivo, and every on-screen key
' writes into that box through EscribirTeclado. Clicking a grid row copies the client's e-mail and
' code into the form. On accept, the address is checked, added to the correo table if it is not
' already there, and the dialog closes with OK.
Imports System.Net.Mail
Imports UtilidadesNet.ConexionNet
Imports System.Runtime.InteropServices
Imports ServicioCorreos
Imports System.ComponentModel
Imports System.Text
Imports System.Drawing.Text

Partial Public Class frmBuscarEmail
    Inherits System.Windows.Forms.Form

    Public WithEvents grid_Clientes As System.Windows.Forms.DataGridView
    Friend WithEvents codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents E_mail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nomCli As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Telefono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Movil As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Codigo_Postal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cif As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents picCorreo As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button58 As System.Windows.Forms.Button
    Friend WithEvents Button59 As System.Windows.Forms.Button
    Friend WithEvents Button60 As System.Windows.Forms.Button
    Friend WithEvents Button61 As System.Windows.Forms.Button
    Friend WithEvents Button62 As System.Windows.Forms.Button
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents Button64 As System.Windows.Forms.Button
    Friend WithEvents Button65 As System.Windows.Forms.Button
    Friend WithEvents Button66 As System.Windows.Forms.Button
    Friend WithEvents Button67 As System.Windows.Forms.Button
    Friend WithEvents Button68 As System.Windows.Forms.Button
    Friend WithEvents Button69 As System.Windows.Forms.Button
    Friend WithEvents Button70 As System.Windows.Forms.Button
    Friend WithEvents Button71 As System.Windows.Forms.Button
    Friend WithEvents Button72 As System.Windows.Forms.Button
    Friend WithEvents Button73 As System.Windows.Forms.Button
    Friend WithEvents Button74 As System.Windows.Forms.Button
    Friend WithEvents Button75 As System.Windows.Forms.Button
    Friend WithEvents Button76 As System.Windows.Forms.Button
    Friend WithEvents Button77 As System.Windows.Forms.Button

    ''' <summary>
    ''' Created in the Load handler, so the query and save methods work only after the form has
    ''' loaded.
    ''' </summary>
    Private obj_ConDatos As UtilidadesNet.ConexionNet
    Private cnDatos As System.Data.OleDb.OleDbConnection
    Private empresa As String
    Private remitente As String
    ''' <summary>
    ''' Set only by clicking a grid row; if no row is clicked it keeps the Long default of 0.
    ''' </summary>
    Private codigoCliente As Long
    Private gEmpresa As Long
    ' The text box that the on-screen keys type into.
    Private objTextoActivo As TextBox
    Private fTexto As UtilidadesNet.Cadenas.ZonaHoraria
    Private Colores As UtilidadesNet.ColorearNet

    ''' <summary>
    ''' Keeps the caller's connection and builds the colour helper, identifying this form by
    ''' assembly name plus the form's full type name joined with a dot.
    ''' </summary>
    Public Sub New(conexion As System.Data.OleDb.OleDbConnection, disco As String, proc As String, idioma As String)
        cnDatos = conexion
        Colores = New UtilidadesNet.ColorearNet(cnDatos, disco, proc, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & "." & Me.GetType().ToString())
        InitializeComponent()
    End Sub

    Private Function emailValido(correo As String) As Boolean
        Return frmPrincipal.EsEmailValido(correo)
    End Function

    Public ReadOnly Property NombreEmp() As String
        Get
            Return empresa
        End Get
    End Property
    Public ReadOnly Property RemitenteCorreo() As String
        Get
            Return remitente
        End Get
    End Property

    Public ReadOnly Property Destinatario() As String
        Get
            ' Returns the box's current text with surrounding spaces removed, so the caller should
            ' read it after the dialog closes with OK.
            Return Me.txtCorreo.Text.Trim
        End Get
    End Property

    Public ReadOnly Property CodCliente() As Long
        Get
            Return codigoCliente
        End Get
    End Property

    Private Sub frmBuscarEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        obj_ConDatos = New UtilidadesNet.ConexionNet(cnDatos)
        pantallaPrincipal()
        Me.txtCorreo.Focus()
    End Sub

    Public Sub pantallaPrincipal()
        remitente = consultaCorreoEmpresa()
    End Sub

    Private Function consultaCorreoEmpresa() As String
        Dim dr As DataTableReader
        Dim correo As String = ""
        ' Builds the query by putting gEmpresa, as text, in place of every "[IdEmp]" marker in the
        ' resource SQL.
        Dim sql As String = Replace(My.Resources.ConsultasInsert.EmailEmpresa, "[IdEmp]", CStr(gEmpresa))
        dr = obj_ConDatos.ConsultaBD_DataTableReader(sql)
        If dr.Read Then
            ' A NULL column gives "", and if no row comes back the method also returns "".
            correo = IIf(IsDBNull(dr("mail_direccion_Emp")) = True, "", dr("mail_direccion_Emp"))
        End If

        dr.Close()
        Return correo
    End Function

    Public Sub EscribirTeclado(ByVal tecla As Object)
        Dim vKey As Integer
        Dim oButton As Button

        ' Throws if the sender is not a Button, so only buttons may be wired to this method.
        oButton = DirectCast(tecla, Button)
        'Verificación para evitar que se cuele el texto del teclado numerico
        If oButton.Text = "Qwerty" Then
            Exit Sub
        End If


        If (Me.objTextoActivo Is Nothing) = False Then
            ' When the whole text is selected, a key press replaces it instead of adding to it.
            If (Me.objTextoActivo.SelectionLength = Me.objTextoActivo.Text.Length) Then
                Me.objTextoActivo.Text = ""
            End If
            'Cojemos el texto insertado anteriormente en el Textbox de referencia
            Me.objTextoActivo.SelectionStart = Me.objTextoActivo.Text.Length
            ' A tag longer than one character marks a special key: backspace becomes code 8 and
            ' delete becomes code 32, which is a space.
            If oButton.Tag.Length > 1 Then
                'Si detectamos el código de retroceso (Borrar) se borra el último carácter
                If (oButton.Tag = System.Convert.ToChar(Keys.Back)) Then
                    vKey = 8
                    'Si detectamos el código de borrar (Suprimir) insertamos un espacio en blanco
                ElseIf (oButton.Tag = System.Convert.ToChar(Keys.Delete)) Then
                    vKey = 32
                End If
            Else
                'En caso de que no se detecte ninguna funcion especial se convierte el carácter recibido en un código ASCII
                Dim cTecla As Char = CChar(oButton.Tag)
                ' For the box named txtCIF, the character is first passed through
                ' fTexto.textoSoloNumeros.
                Select Case objTextoActivo.Name
                    Case "txtCIF"
                        cTecla = fTexto.textoSoloNumeros(CChar(oButton.Tag))
                End Select
                ' The character becomes its character code, and Chr later turns the code back into
                ' text when it is added.
                vKey = Asc(cTecla)
            End If
            'Si el código generado ha sido 8 y la cadena incluida es y mayor de longitud a 0
            'se recortará la cadena un carácter por la derecha
            On Error Resume Next
            ' A read-only box is never changed, whichever key was pressed.
            If (Me.objTextoActivo.ReadOnly = False) Then
                ' Backspace removes the last character, so "abc" becomes "ab". On an empty box
                ' nothing happens, because code 8 is also left out of the add branch.
                If (vKey = 8) And (Len(Me.objTextoActivo.Text) > 0) Then
                    Me.objTextoActivo.Text = Me.objTextoActivo.Text.Substring(0, Len(Me.objTextoActivo.Text) - 1)
                Else
                    ' Code 13 (Enter) adds nothing. Every other code is added to the end of the
                    ' text.
                    If (Not (vKey = 8) And (Not (vKey = 13))) Then
                        Me.objTextoActivo.Text = Me.objTextoActivo.Text + Chr(vKey)
                    End If

                End If
            End If
            On Error GoTo 0
        End If
    End Sub

    Private Sub Teclado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click, _
bt_8.Click, Button24.Click, bt_9.Click, Button25.Click, bt_6.Click, Button26.Click, bt_5.Click, _
Button27.Click, bt_4.Click, Button28.Click, bt_1.Click, Button29.Click, bt_2.Click, Button30.Click, bt_3.Click, _
Button31.Click, bt_7.Click, Button32.Click, bt_0.Click, Button33.Click, bt_ce.Click, Button12.Click, Button11.Click, _
Button13.Click, Button10.Click, Button14.Click, Button9.Click, Button15.Click, Button8.Click, Button16.Click, Button7.Click, _
Button17.Click, Button6.Click, Button5.Click, Button2.Click, Button20.Click, Button21.Click, Button22.Click, Button34.Click, _
Button35.Click, Button36.Click, Button18.Click, Button19.Click, _
Button58.Click, Button59.Click, Button60.Click, Button61.Click, Button62.Click, Button63.Click, Button64.Click, Button65.Click, _
Button66.Click, Button67.Click, Button68.Click, Button69.Click, Button70.Click, Button71.Click, Button72.Click, Button73.Click, _
Button74.Click, Button75.Click, Button76.Click, Button77.Click
        ' Every on-screen key shares this handler, so each key's behaviour comes only from its
        ' Text and Tag.
        EscribirTeclado(sender)
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' An empty box shows a warning. An address that fails emailValido leaves the dialog open
        ' with no message.
        If txtCorreo.Text.Length > 0 Then
            If emailValido(Me.txtCorreo.Text) Then
                ' Only addresses not yet in the correo table are inserted. Single quotes are
                ' doubled so they stay inside the SQL string literal.
                If Not emailGuardado(Me.txtCorreo.Text) Then
                    obj_ConDatos.GrabacionBD("insert correo(mail_direccion) values ('" & Replace(Me.txtCorreo.Text, "'", "''") & "')")

                End If
                ' The caller checks for OK before reading Destinatario, CodCliente or
                ' RemitenteCorreo.
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Else
            MsgBox("Tiene que introducir una dirección de correo ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso")

        End If
    End Sub

    Private Sub bt_salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_salir.Click
        ' Cancel tells the caller to ignore the address and the client code.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtCorreo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorreo.GotFocus
        ' The on-screen keys type into this box from now on.
        objTextoActivo = txtCorreo
        ' Holding the box in objTextoActivo sends later on-screen key presses to it, and the focus
        ' colour marks it as the active box.
        txtCorreo.BackColor = Colores.ObtenerColor_Foco
    End Sub

    Private Sub txtCorreo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorreo.LostFocus
        ' Going back to the normal colour leaves objTextoActivo unchanged, so the keys still type
        ' into this box.
        txtCorreo.BackColor = Colores.ObtenercolorTextBox
    End Sub

    ''' <summary>
    ''' Lists the clients whose e-mail holds the typed text.
    ''' </summary>
    Private Sub picCorreo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCorreo.Click
        ' The typed text is sent as a parameter, and instr > 0 matches clients whose E_mail
        ' contains it anywhere. For example, typing "shop" lists every client whose address
        ' includes "shop".
        grid_Clientes.DataSource = obj_ConDatos.ConsultaBD_DataTable("SELECT * FROM cliente WHERE instr(1, E_mail, ?) > 0", txtCorreo.Text)
    End Sub

    Private Sub grid_Clientes_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grid_Clientes.CellClick
        ' A RowIndex of -1 means the column header was clicked, so no client is taken from it.
        If e.RowIndex > -1 Then
            txtCorreo.Text = grid_Clientes.Rows(e.RowIndex).Cells("E_mail").Value.ToString
            ' The client code is kept so that the caller can read it later through CodCliente.
            codigoCliente = grid_Clientes.Rows(e.RowIndex).Cells("codigo").Value
        End If
    End Sub

    Private Function emailGuardado(ByVal correo As String) As Boolean
        emailGuardado = False
        Dim dr As DataTableReader
        ' Looks for an exact match, with quotes doubled in the same way as the insert. Any
        ' returned row makes the function return True.
        Dim sql As String = "select mail_direccion from correo where mail_direccion='" & Replace(correo, "'", "''") & "'"
        dr = obj_ConDatos.ConsultaBD_DataTableReader(sql)
        If dr.Read Then
            emailGuardado = True
        End If
        dr.Close()
    End Function

End Class
