''' <summary>
''' Short-sized biometric device codes, where -1 means none was given and 0 through 12 name device
''' families.
''' </summary>
Public Enum TiposBiometrias As Short
    NaoInformado = -1
    Henry7x = 0
    Topdata = 1
    HandKey = 2
    DigiconSagem = 3
    TecnibraIhm = 4
    TrixXTM = 5
    PrimmeArgos = 6
    Secullum = 7
    Anviz = 8
    ZK = 9
    Virdi = 10
    Vetronic = 11
    DimepSagem = 12
End Enum
