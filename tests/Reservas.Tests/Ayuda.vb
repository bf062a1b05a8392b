Imports System.IO
Imports Reservas
Imports UtilidadesNet

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: a fresh sample database, its connection, and answers to dialogs.</summary>
Friend Module Ayuda

    ''' <summary>The program's database, made anew from its script for each test, opened as the program opens it.</summary>
    Function BaseNueva() As ConexionNet
        File.Delete(Path.Combine(Path.GetDirectoryName(GetType(frmPrincipal).Assembly.Location), "DatosGestion.mdb"))
        Return ConexionNet.AbrirConexion()
    End Function

    ''' <summary>The first value of a query on the database.</summary>
    Function Valor(datos As ConexionNet, sql As String) As Object
        Dim tabla = datos.ConsultaBD_DataTable(sql)
        Return If(tabla.Rows.Count = 0, Nothing, tabla.Rows(0)(0))
    End Function

    ''' <summary>
    ''' Runs accion; each modal dialog it opens is answered with what respuesta gives for it. Gives
    ''' back the dialogs seen, in order.
    ''' </summary>
    Function Responder(accion As Action, respuesta As Func(Of Form, DialogResult)) As List(Of Form)
        Dim vistos As New List(Of Form)
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   For Each dialogo As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If dialogo.Modal AndAlso dialogo.Visible AndAlso Not vistos.Contains(dialogo) Then
                                           vistos.Add(dialogo)
                                           dialogo.DialogResult = respuesta(dialogo)
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Dispose()
        End Try
        Return vistos
    End Function

    ''' <summary>Raises a control's (or timer's) protected event method, as the user's action does.</summary>
    Sub Lanzar(control As Object, metodo As String, argumento As EventArgs)
        control.GetType().GetMethod(metodo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, {argumento})
    End Sub

    ''' <summary>The text a stand-in dialog shows of what it was given.</summary>
    Function TextoDe(dialogo As Form) As String
        Return dialogo.Controls.Find("txtDatos", True).Single().Text
    End Function
End Module
