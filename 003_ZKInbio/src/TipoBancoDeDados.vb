''' <summary>
''' Byte-sized codes 0 to 2 naming a database kind; modPRINCIPAL keeps one in tipoDeBanco.
''' </summary>
Public Enum TipoBancoDeDados As Byte
    Access = 0
    SqlServer = 1
    Oracle = 2
End Enum
