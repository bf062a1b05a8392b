''' <summary>What the forms' designer code uses to lay out their controls.</summary>
Friend Module Diseno

    ''' <summary>Names, places and adds a control, as the form designer would.</summary>
    Sub Colocar(contenedor As Control, control As Control, nombre As String, texto As String, x As Integer, y As Integer, ancho As Integer, alto As Integer)
        control.Name = nombre
        control.Text = texto
        control.SetBounds(x, y, ancho, alto)
        contenedor.Controls.Add(control)
    End Sub

    ''' <summary>An on-screen key: the form's EscribirTeclado reads its Tag.</summary>
    Function Tecla(teclado As Control, nombre As String, texto As String, etiqueta As String, x As Integer, y As Integer, ancho As Integer, alto As Integer) As Button
        Dim boton As New Button
        boton.Tag = etiqueta
        boton.Font = New Font("Arial", 14, FontStyle.Bold)
        Colocar(teclado, boton, nombre, texto, x, y, ancho, alto)
        Return boton
    End Function

    ''' <summary>A grid column bound to the field of the same name.</summary>
    Sub Columna(grid As DataGridView, columna As DataGridViewColumn, nombre As String, titulo As String)
        columna.Name = nombre
        columna.DataPropertyName = nombre
        columna.HeaderText = titulo
        grid.Columns.Add(columna)
    End Sub

End Module
