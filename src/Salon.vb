''' <summary>A dining room, as a room button carries it in its Valor.</summary>
Public Class Salon
    Public codigo As String
    Public nombre As String
    Public imagen As String
    Public plazas As Integer
    Public color As String
    Public descripcion As String
    Public visible As Boolean

    ''' <summary>
    ''' Each parameter shadows the field of the same name, so Me. is needed. Without it, each
    ''' assignment would write the parameter to itself and the field would stay at its default.
    ''' </summary>
    Public Sub New(codigo As String, nombre As String, imagen As String, plazas As Integer, color As String, descripcion As String, visible As Boolean)
        Me.codigo = codigo
        Me.nombre = nombre
        Me.imagen = imagen
        Me.plazas = plazas
        Me.color = color
        Me.descripcion = descripcion
        Me.visible = visible
    End Sub
End Class
