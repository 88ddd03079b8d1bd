''' <summary>
''' Holds a record whose Nome, Pis and MotivoRejeicao frmREJEITADOS lists and saves; on a new
''' instance Senha is empty, Privilegio is CommomUser and ListaDigitais is an empty list.
''' </summary>
Public Class Funcionario

    Public Property NumeroIdentificador As String
    Public Property Nome As String
    Public Property Pis As String
    Public Property MotivoRejeicao As String

    Public Property Senha As String = String.Empty
    Public Property Privilegio As TipoPrivilegio = TipoPrivilegio.CommomUser
    Public Property Estado As TipoEstadoFuncionario

    Public Property ListaDigitais As New List(Of Digital)
    Public Property NumeroProvisorio As String
    Public Property Pin As String
    Public Property Grupo As Byte
    Public Property Horarios As String
    Public Property Cartao As Integer
End Class
