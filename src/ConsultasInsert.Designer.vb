Namespace My.Resources
    ''' <summary>The queries kept in ConsultasInsert.resx.</summary>
    Friend Class ConsultasInsert
        Private Shared ReadOnly recursos As New Global.System.Resources.ResourceManager("Reservas.ConsultasInsert", GetType(ConsultasInsert).Assembly)

        ''' <summary>The company's sender address; [IdEmp] stands for the company's code.</summary>
        Friend Shared ReadOnly Property EmailEmpresa As String
            Get
                Return recursos.GetString("EmailEmpresa")
            End Get
        End Property
    End Class
End Namespace
