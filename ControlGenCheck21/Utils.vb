''' <summary>
''' Helpers for the control that hosts this library.
''' </summary>
Public Class Utils

    ''' <summary>
    ''' The control hands in its own WsCheques proxy, whose type this library cannot see, so the
    ''' ticket comes from a late-bound call to the proxy's GetTicket operation.
    ''' </summary>
    Public Function ObtainTicket(ByVal proxy As Object, ByVal usuarioId As String, ByVal proyectoId As Integer) As Object
        Return proxy.GetTicket(usuarioId, proyectoId)
    End Function

End Class
