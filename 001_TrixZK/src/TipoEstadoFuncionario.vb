''' <summary>
''' Byte-backed enumeration of four states, numbered in declaration order from Ativo 0 to Desligado
''' 3.
''' </summary>
Public Enum TipoEstadoFuncionario As Byte
    Ativo
    Bloqueado
    Livre
    Desligado
End Enum
