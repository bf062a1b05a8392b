Imports System.Data.OleDb
Imports Reservas

Public Class PrincipalTests

    Private Function Abrir() As frmPrincipal
        BaseNueva()
        Dim principal As New frmPrincipal()
        principal.Show()
        Return principal
    End Function

    <Fact>
    Sub Inicio_MuestraSalonesVisiblesMesasYReservasDelDia()
        Dim principal = Abrir()
        Dim salones = principal.PanelTactilSalones.Controls.Cast(Of PanelTactil2017.ObjetoPanel).ToList()
        Assert.Equal({"Terraza", "Comedor"}, salones.Select(Function(s) CType(s.Valor, Salon).nombre))
        Assert.Equal("Terraza", principal.lbl_salon.Text)
        Assert.Equal({"T1", "T2", "T3"}, principal.gridDetalles.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
        Assert.Equal(84, principal.gridDetalles.RowCount)
        Dim fila14 = principal.gridDetalles.Rows.Cast(Of DataGridViewRow).First(Function(f) f.HeaderCell.Tag = "14:00").Index
        Dim celdas = Enumerable.Range(fila14, 3).Select(Function(i) principal.gridDetalles.Rows(i).Cells(0)).ToList()
        Assert.Equal({"Lucía Pérez", "Cumpleaños", "4"}, celdas.Select(Function(c) CStr(c.Value)))
        Assert.All(celdas, Sub(c) Assert.Equal("1", CStr(c.Tag)))
        Assert.NotEqual(principal.gridDetalles.Rows(fila14 - 1).Cells(0).Style.BackColor, celdas(0).Style.BackColor)
        Dim fila21 = principal.gridDetalles.Rows.Cast(Of DataGridViewRow).First(Function(f) f.HeaderCell.Tag = "21:00").Index
        Assert.NotEqual(celdas(0).Style.BackColor, principal.gridDetalles.Rows(fila21).Cells(1).Style.BackColor)
        Assert.True(principal.btnConfirmacionReserva.Valor)
        Assert.False(principal.btnWhatsapp.Valor)
        principal.Close()
    End Sub

End Class
