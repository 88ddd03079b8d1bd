''' <summary>
''' Byte-backed enumeration of three database kinds: Access 0, SqlServer 1, Oracle 2.
''' </summary>
Public Enum TipoBancoDeDados As Byte
    Access
    SqlServer
    Oracle
End Enum
