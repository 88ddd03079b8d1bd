''' <summary>
''' Byte-sized codes 0 through 3 classifying an employee's state, from active to dismissed.
''' </summary>
Public Enum TipoEstadoFuncionario As Byte
    Ativo = 0
    Bloqueado = 1
    Livre = 2
    Desligado = 3
End Enum
