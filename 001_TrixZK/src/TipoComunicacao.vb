''' <summary>
''' Byte-backed enumeration of three communication modes: Serial 0, TcpIP 1, ArquivosUsb 2.
''' </summary>
Public Enum TipoComunicacao As Byte
    Serial
    TcpIP
    ArquivosUsb
End Enum
