' STAND-IN: the check of the registration code received from Servicios Norvalle is the maker's
' rule and cannot be had. This stand-in refuses every code; there is no key and no way around it.
Module Registro
    Public Function valida(ByVal registro As String) As Boolean
        Return False
    End Function
End Module
