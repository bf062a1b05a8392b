Imports System.Data.SqlClient
Imports UtilidadesNet.Mensajes
Imports EnvioMensajes
Imports LineaHorizontal


Partial Public Class frmPrincipal

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declares controls as WithEvents fields so that Handles clauses in other parts of
    ''' frmPrincipal can bind to their events.
    ''' </summary>
    Friend WithEvents PanelFondo As System.Windows.Forms.Panel
    Friend WithEvents PanelSuperior As System.Windows.Forms.Panel
    Friend WithEvents Bandera As System.Windows.Forms.PictureBox
    Friend WithEvents PanelTactilSalones As PanelTactil2017.PanelTactil
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its click handler asks Yes/No, deletes the booking in the lupa panel, then moves fr_borrando
    ''' toward the bin.
    ''' </summary>
    Friend WithEvents btnBorrarReserva As System.Windows.Forms.Button
    ''' <summary>
    ''' Its click handler hides the lupa panel and enables the grid and shift buttons again.
    ''' </summary>
    Friend WithEvents btnSalirLupa As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each tick writes the salon name and current time into lbl_salon, in the format set by
    ''' btnAmPm.
    ''' </summary>
    Friend WithEvents tmrHora As System.Windows.Forms.Timer
    Friend WithEvents lblConfirmacionReserva As System.Windows.Forms.Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As Label
    ''' <summary>
    ''' Its click handler shows the main controls again and hides the reservations list.
    ''' </summary>
    Friend WithEvents Button6 As Button
    Friend WithEvents codigo As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
