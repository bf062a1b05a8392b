' The start: creates the real main window and runs it.
Module Program
    <STAThread>
    Sub Main()
        Application.Run(New frmPrincipal())
    End Sub
End Module
