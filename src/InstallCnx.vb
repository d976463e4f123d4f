''' <summary>
''' Tipo de instalación, con los valores de modCnx que asigna Asigna_modCnx (0 local, 1 red, 2 internet).
''' </summary>
Public Enum InstallCnx
    Local = 0
    Remoto = 1
    SentinelaLocal = 2
End Enum
