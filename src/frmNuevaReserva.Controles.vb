Partial Class frmNuevaReserva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend exposes these fields to code in the same assembly. WithEvents lets methods attach to
    ''' their events with a Handles clause. Declaring a field does not create the control: each
    ''' stays Nothing until assigned.
    ''' </summary>
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A MonthCalendar selects a date range, even when only its start is used.
    ''' </summary>
    Friend WithEvents mv_Reserva As System.Windows.Forms.MonthCalendar
    ''' <summary>
    ''' A plain TextBox holds the time as free text rather than as a typed time value.
    ''' </summary>
    Friend WithEvents txtHoraReserva As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The diner count also arrives as a String, not a number.
    ''' </summary>
    Friend WithEvents txtNroComensales As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents bt_salir As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so Tick handlers can touch these
    ''' controls directly.
    ''' </summary>
    Friend WithEvents tmrIdiomas As System.Windows.Forms.Timer
    ''' <summary>
    ''' This is the only field whose type does not come from System.Windows.Forms.
    ''' </summary>
    Friend WithEvents LineaHorizontal1 As LineaHorizontal.LineaHorizontal
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents btnDiaMenos As System.Windows.Forms.Button
    Friend WithEvents btnDiaMas As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like the name and phone fields, the email is plain text, and no format is enforced by the
    ''' control itself.
    ''' </summary>
    Friend WithEvents txtCorreo As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents Button43 As System.Windows.Forms.Button
    ''' <summary>
    ''' Assigning a WithEvents field moves any Handles subscriptions from the old object to the new
    ''' one.
    ''' </summary>
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents Button46 As System.Windows.Forms.Button
    Friend WithEvents Button47 As System.Windows.Forms.Button
    Friend WithEvents Button48 As System.Windows.Forms.Button
End Class
