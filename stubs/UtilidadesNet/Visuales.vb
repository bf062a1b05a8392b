' Stand-ins for the maker's UtilidadesNet look-and-feel helpers (called members only): ColorearNet
' (the colour theme), RedimensionarNet (scales a form to the screen), IdiomasNet (translates a
' form's texts from table traducciones) and ComprobacionesNet and Cadenas.ZonaHoraria (keyboard filters).
Imports System.Data.OleDb

Namespace Global.UtilidadesNet

    Public Class ColorearNet
        Public Sub New(conexion As OleDbConnection, disco As String, proc As String, formulario As String)
        End Sub

        Public Sub ColorearFormulario(formulario As Form)
            formulario.BackColor = ObtenerColorPadre()
            formulario.ForeColor = Obtenercolorletra()
        End Sub

        Public Function ObtenerColorPadre() As Color
            Return Color.WhiteSmoke
        End Function
        Public Function ObtenercolorHijo() As Color
            Return Color.Gainsboro
        End Function
        Public Function Obtenercolorletra() As Color
            Return Color.Black
        End Function
        Public Function ObtenerColor_Foco() As Color
            Return Color.Khaki
        End Function
        Public Function ObtenercolorTextBox() As Color
            Return Color.White
        End Function
        Public Function ObtenerColor_Barras() As Color
            Return Color.SteelBlue
        End Function
        Public Function ObtenerColor_MarcoBoton() As Color
            Return Color.DimGray
        End Function
        Public Function ObtenercolorFondoBoton() As Color
            Return SystemColors.Control
        End Function
    End Class

    Public Class RedimensionarNet
        Public Sub New(conexion As OleDbConnection, disco As String, proc As String)
        End Sub

        ''' <summary>The size forms are shown at: the screen's working area.</summary>
        Public Sub ObtenerDimensiones(ByRef ancho As Double, ByRef alto As Double)
            ancho = Screen.PrimaryScreen.WorkingArea.Width
            alto = Screen.PrimaryScreen.WorkingArea.Height
        End Sub

        ''' <summary>Scales the control and everything in it from one size to another.</summary>
        Public Sub CambiarTamaño(control As Control, anchoActual As Double, altoActual As Double, anchoNuevo As Double, altoNuevo As Double, Optional fuentes As Boolean = False)
            If anchoActual <= 0 OrElse altoActual <= 0 OrElse anchoNuevo <= 0 OrElse altoNuevo <= 0 Then Return
            Escalar(control, anchoNuevo / anchoActual, altoNuevo / altoActual)
        End Sub

        Private Sub Escalar(control As Control, fx As Double, fy As Double)
            control.SetBounds(CInt(control.Left * fx), CInt(control.Top * fy), CInt(control.Width * fx), CInt(control.Height * fy))
            For Each hijo As Control In control.Controls
                Escalar(hijo, fx, fy)
            Next
        End Sub
    End Class

    Public Class IdiomasNet
        ''' <summary>Replaces each control's text by its translation into the language of configuracion.</summary>
        Public Sub TraducirFormulario(conexion As OleDbConnection, formulario As Form)
            Dim datos As New ConexionNet(conexion)
            Dim tabla As DataTable = datos.ConsultaBD_DataTable("SELECT original, traducido FROM traducciones WHERE idioma=(SELECT valor FROM configuracion WHERE codigo='Idioma')")
            Dim traducciones = tabla.Rows.Cast(Of DataRow).ToDictionary(Function(f) CStr(f("original")), Function(f) CStr(f("traducido")))
            Traducir(formulario, traducciones)
        End Sub

        Private Sub Traducir(control As Control, traducciones As Dictionary(Of String, String))
            If traducciones.ContainsKey(control.Text) Then control.Text = traducciones(control.Text)
            For Each hijo As Control In control.Controls
                Traducir(hijo, traducciones)
            Next
        End Sub
    End Class

    Public Class ComprobacionesNet
        ''' <summary>The key when it may go into a number (a digit, or one separator where decimales allow), else Enter, which types nothing.</summary>
        Public Function textoNumerico(tecla As String, caja As TextBox, decimales As Integer) As Char
            Dim c As Char = CChar(tecla)
            If Char.IsDigit(c) OrElse (decimales > 0 AndAlso (c = ","c OrElse c = "."c) AndAlso caja.Text.IndexOfAny({","c, "."c}) < 0) Then Return c
            Return ChrW(13)
        End Function
    End Class

End Namespace

Namespace Global.UtilidadesNet.Cadenas
    Public Class ZonaHoraria
        ''' <summary>The key when it is a digit, else Enter, which types nothing.</summary>
        Public Shared Function textoSoloNumeros(tecla As Char) As Char
            Return If(Char.IsDigit(tecla), tecla, ChrW(13))
        End Function
    End Class
End Namespace
