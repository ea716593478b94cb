Imports IxdeVio.Web.Service
Imports BELDETOR.Dto

Public Class PruebaServicioWeb

    ''' <summary>
    ''' Returns the service reply or, on any exception, its message, so both outcomes arrive as a
    ''' plain string.
    ''' </summary>
    Public Function PruebServicio(ByVal AddressServBELDETORSync As String) As String
        Dim srv As New IxdeVio.Web.Service.Proxy.ProxySync(AddressServBELDETORSync)
        Try
            Return srv.PruebaServicios
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Class
