''' <summary>
''' An on/off switch. A click flips Valor and raises CambiaValor; setting Valor in code raises
''' nothing.
''' </summary>
Public Class btnOnOff
    Inherits Button

    Public Event CambiaValor()
    Private _valor As Boolean

    Public Sub New()
        Size = New Size(70, 30)
        Valor = False
    End Sub

    Public Property Valor As Boolean
        Get
            Return _valor
        End Get
        Set(value As Boolean)
            _valor = value
            Text = If(value, "ON", "OFF")
            BackColor = If(value, Color.LightGreen, Color.LightGray)
        End Set
    End Property

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        Valor = Not Valor
        RaiseEvent CambiaValor()
    End Sub
End Class
