' Stand-in for the maker's touch-panel control library PanelTactil2017 (called members only):
' ObjetoPanel is a big button with a label under it that carries a Valor and raises ClickBoton;
' PanelTactil lays a list of them out in a row.
Namespace Global.PanelTactil2017

    Public Class ObjetoPanel
        Inherits Panel

        Public Event ClickBoton(sender As Object, contenedor As ObjetoPanel)

        Private ReadOnly boton As New Button With {.Dock = DockStyle.Fill, .FlatStyle = FlatStyle.Flat}
        Private ReadOnly etiqueta As New Label With {.Dock = DockStyle.Bottom, .Height = 22, .Visible = False}

        Public Property Valor As Object
        Public Property ModoTamañoImagenPictureBox As PictureBoxSizeMode
        Public Property AltoImagen As Integer

        Public Sub New()
            Size = New Size(160, 90)
            Controls.Add(boton)
            Controls.Add(etiqueta)
            AddHandler boton.Click, Sub() RaiseEvent ClickBoton(Me, Me)
        End Sub

        Public Property TextoBoton As String
            Get
                Return boton.Text
            End Get
            Set(value As String)
                boton.Text = value
            End Set
        End Property
        Public WriteOnly Property FuenteTextoBoton As Font
            Set(value As Font)
                boton.Font = value
            End Set
        End Property
        Public WriteOnly Property ColorBoton As Color
            Set(value As Color)
                boton.BackColor = value
            End Set
        End Property
        Public WriteOnly Property ColorLetraBoton As Color
            Set(value As Color)
                boton.ForeColor = value
            End Set
        End Property
        Public WriteOnly Property ColorMarcoBoton As Color
            Set(value As Color)
                boton.FlatAppearance.BorderColor = value
            End Set
        End Property
        Public WriteOnly Property ImagenPictureBox As Image
            Set(value As Image)
                boton.BackgroundImage = value
                boton.BackgroundImageLayout = ImageLayout.Stretch
            End Set
        End Property
        Public WriteOnly Property AltoBoton As Integer
            Set(value As Integer)
                Height = value + If(etiqueta.Visible, etiqueta.Height, 0)
            End Set
        End Property
        Public Property TextoLabel As String
            Get
                Return etiqueta.Text
            End Get
            Set(value As String)
                etiqueta.Text = value
            End Set
        End Property
        Public WriteOnly Property VisibleLabel As Boolean
            Set(value As Boolean)
                etiqueta.Visible = value
            End Set
        End Property
        Public Property ColorLetraLabel As Color
            Get
                Return etiqueta.ForeColor
            End Get
            Set(value As Color)
                etiqueta.ForeColor = value
            End Set
        End Property
        Public WriteOnly Property ColorFondoLabel As Color
            Set(value As Color)
                etiqueta.BackColor = value
            End Set
        End Property
        Public WriteOnly Property AlineacionTextoLabel As ContentAlignment
            Set(value As ContentAlignment)
                etiqueta.TextAlign = value
            End Set
        End Property
    End Class

    Public Class PanelTactil
        Inherits Panel

        Public Property ColorActivado As Boolean
        Public Property MovimientoActivado As Boolean

        Public Sub New()
            AutoScroll = True
        End Sub

        ''' <summary>Shows the objects given in a row, in their order, in place of the ones shown before.</summary>
        Public Sub MostrarLista(lista As List(Of Object))
            Controls.Clear()
            Dim x As Integer = 0
            For Each objeto As Control In lista
                objeto.SetBounds(x, 0, objeto.Width, ClientSize.Height)
                Controls.Add(objeto)
                x += objeto.Width + 6
            Next
        End Sub
    End Class

End Namespace

Namespace Global.LineaHorizontal
    ''' <summary>Stand-in for the maker's LineaHorizontal control: a thin horizontal rule.</summary>
    Public Class LineaHorizontal
        Inherits Label
        Public Sub New()
            AutoSize = False
            Height = 2
            BorderStyle = BorderStyle.Fixed3D
        End Sub
    End Class
End Namespace
