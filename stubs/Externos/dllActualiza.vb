' Stand-ins for the database updaters and the service installer that frmCom_MenuPrincipal declares
' (dllActualizaBDCnt, dllActualizaBDOpe, dllActualizaBDDiot, dllActualizaSsDat, dllActualizaSsKey,
' dllInstServSierra). The program declares fields of these types and calls nothing on them.
Namespace dllActualizaBDCnt
    Public Class claActBDCnt
    End Class
End Namespace

Namespace dllActualizaBDOpe
    Public Class claActBDOpe
    End Class
End Namespace

Namespace dllActualizaBDDiot
    Public Class claActBDDiot
    End Class
End Namespace

Namespace dllActualizaSsDat
    Public Class claActSsDat
    End Class
End Namespace

Namespace dllActualizaSsKey
    Public Class claActSsKey
    End Class
End Namespace

Namespace dllInstServSierra
    Public Class claInstServSierra
    End Class
End Namespace
