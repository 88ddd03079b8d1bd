' TrixZK with USB files (tipo_comunicacao=2), from the point after the drive choice: Mono shows
' no removable drive here, so the drive is a folder set as Aplicacao's CaminhoArquivoUsb.
Imports System.IO
Imports System.Reflection

Public Class UsbTests
    Implements IDisposable

    Private ReadOnly _ambiente As New Ambiente("TrixZK")
    Private ReadOnly _usb As String

    Public Sub New()
        ' A folder inside Ambiente serves as the drive. The trailing slash is needed because file
        ' names are appended to it directly.
        _usb = _ambiente.Arquivo("usb") & "/"
        Directory.CreateDirectory(_usb)
        Aplicacao.RetornarSessao.CaminhoAplicacao = _ambiente.Pasta
        Aplicacao.RetornarSessao.CodigoEquipamento = 1
        Aplicacao.RetornarSessao.CaminhoArquivoUsb = _usb
        File.WriteAllLines(_ambiente.Pasta & "00001.cfg", {"tipo_comunicacao=2"})
        ' Employee 123 has password 12 and employee 45 has none. Linha here ends with 23 spaces
        ' where a provisional number would go.
        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {Linha("123", "Ana Lima", "12"), Linha("45", "Bruno Reis", "")})
        ' Employee 77 is in the database but not in fun_sai.txt, so it never gets a user.dat
        ' record.
        _ambiente.Executar("insert into funcionarios (id, n_identificador, nome) values (1, '123', 'Ana Lima'), (2, '45', 'Bruno Reis'), (3, '77', 'Caio')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _ambiente.Dispose()
    End Sub

    Private Shared Function Linha(id As String, nome As String, senha As String) As String
        Return id.PadLeft(20, "0"c) & Space(4) & nome.PadRight(50) & "12345678901" & Space(11) & senha.PadLeft(6, "0"c) & Space(23)
    End Function

    ' One record of template.fp10.1: length (header included), PIN, finger, flag, template.
    Private Shared Function Registro(pin As Integer, dedo As Byte, flag As Byte, template As String) As Byte()
        ' The length counts the 6-byte header, so a 23-character template gives 29.
        Dim tamanho = template.Length + 6
        ' The length and the PIN are each split into a little-endian low byte and high byte.
        Return {CByte(tamanho Mod 256), CByte(tamanho \ 256), CByte(pin Mod 256), CByte(pin \ 256), dedo, flag}.Concat(Text.Encoding.ASCII.GetBytes(template)).ToArray()
    End Function

    <Fact>
    Public Sub EnviarFuncionarios_GravaUserDatComRegistrosDe72Bytes()
        Assert.False(Aplicacao.RetornarSessao.CriarObjetoComunicacao().EnviarFuncionarios().ErroComunicacao)

        Dim usuarios = File.ReadAllBytes(_usb & "user.dat")
        ' Two employees at 72 bytes each make 144.
        Assert.Equal(144, usuarios.Length)
        ' In the first record, the PIN is a UInt16 at offset 0 and the password takes 8 bytes from
        ' offset 3. The name takes 24 bytes from offset 11, and the identifier is an Int32 at
        ' offset 35.
        Assert.Equal(123, BitConverter.ToUInt16(usuarios, 0))
        Assert.Equal("12", Text.Encoding.ASCII.GetString(usuarios, 3, 8).TrimEnd(Chr(0)))
        Assert.Equal("Ana Lima", Text.Encoding.ASCII.GetString(usuarios, 11, 24).TrimEnd(Chr(0)))
        Assert.Equal(123, BitConverter.ToInt32(usuarios, 35))
        Assert.Equal("45", Text.Encoding.ASCII.GetString(usuarios, 72 + 48, 24).TrimEnd(Chr(0)))
        ' An empty template file is created alongside user.dat.
        Assert.Equal(0, New FileInfo(_usb & "template.fp10.1").Length)
    End Sub

    <Fact>
    Public Sub ReceberMarcacoes_LeAttlogDoEquipamento()
        ' The identifier's leading spaces are ignored. The fourth field, 0 or 1, decides E or S.
        File.WriteAllText(_usb & "1_attlog.dat", "  123" & vbTab & "2024-03-05 08:01:02" & vbTab & "1" & vbTab & "0" & vbTab & "1" & vbTab & "0" & vbCrLf &
                                                 "45" & vbTab & "2024-03-05 17:30:00" & vbTab & "1" & vbTab & "1" & vbTab & "1" & vbTab & "0" & vbCrLf)

        Assert.False(Aplicacao.RetornarSessao.CriarObjetoComunicacao().ReceberMarcacoes().ErroComunicacao)

        Assert.Equal({"05/03/2024 08:01:02 E 00000000000000000123 01 L ", "05/03/2024 17:30:00 S 00000000000000000045 01 L "}, File.ReadAllLines(_ambiente.Pasta & "registros.txt"))
    End Sub

    Private Shared Sub Executar(tela As frmDIGITAIS, metodo As String)
        ' Finds the named method whether it is public or private and calls it without arguments.
        GetType(frmDIGITAIS).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(tela, Nothing)
    End Sub

    <Fact>
    Public Sub Tela_ListaJuntaApagaESalvaOArquivoDeDigitais()
        Aplicacao.RetornarSessao.CriarObjetoComunicacao().EnviarFuncionarios()
        ' The second record's PIN 999 matches no user.dat record.
        File.WriteAllBytes(_usb & "template.fp10.1", Registro(123, 2, 1, "ANA-TEMPLATE-0123456789").Concat(Registro(999, 0, 1, "SEM-USUARIO")).ToArray())
        ' Templates are kept in the database as the ASCII bytes of their base64 text.
        Dim modeloBruno = Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("BRUNO-TEMPLATE-0123456789"))
        _ambiente.Executar("insert into funcionarios_digitais (funcionario_id, dedo, template, template_codigo) values (2, 0, @p0, 'TrixZK-45-0-1'), (3, 1, @p0, 'TrixZK-77-1-1')", Text.Encoding.ASCII.GetBytes(modeloBruno))

        Using tela As New frmDIGITAIS
            tela.Show()
            Application.DoEvents()
            ' Only the PIN 123 record is listed, since 999 has no user.
            Executar(tela, "ListarDigitaisEquipamento")
            Assert.Equal({"123 Ana Lima C"}, tela.dgvEQUIP.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) $"{r.Cells("n_identificador").Value} {r.Cells("nome").Value} {r.Cells("dedo").Value}"))

            tela.dgvLOCAIS.SelectAll()
            Executar(tela, "EnviarDigitaisEquipamento")
            ' Sending both local rows, for 45 and 77, brings the equipment grid to three rows.
            Assert.Equal(3, tela.dgvEQUIP.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))

            ' "Apagar", confirmed, after a cancel of an earlier operation.
            GetType(frmDIGITAIS).GetMethod("btnCANCELAR_COMUNICACAO_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tela, {Nothing, Nothing})
            tela.dgvEQUIP.ClearSelection()
            tela.dgvEQUIP.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("n_identificador").Value) = "77").Selected = True
            ' The Apagar confirmation is answered Yes.
            Using New Mensagens(DialogResult.Yes)
                tela.btnAPAGAR_EQUIP.PerformClick()
            End Using
            Executar(tela, "SalvarDigitaisArquivoUsb")
            tela.Close()
        End Using

        ' Ana keeps her PIN from user.dat and Bruno his; the last ten template bytes are cleared.
        Dim digitais = File.ReadAllBytes(_usb & "template.fp10.1")
        ' The deleted 77 record and the orphan 999 record are both gone from the file.
        Assert.Equal(Registro(123, 2, 1, "ANA-TEMPLATE-" & New String(Chr(0), 10)).Concat(Registro(45, 0, 1, "BRUNO-TEMPLATE-" & New String(Chr(0), 10))).ToArray(), digitais)
    End Sub

    <Fact>
    Public Sub ArquivosInvalidos_SaoRecusados()
        Dim lista As New DataTableListaDigitais
        Dim equipamento = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        File.WriteAllBytes(_usb & "template.fp10.1", Registro(1, 0, 1, "X"))

        ' A 71-byte user.dat, one byte short of a record, is refused.
        File.WriteAllBytes(_usb & "user.dat", New Byte(70) {})
        Assert.Equal("Arquivo inválido", equipamento.ReceberDigitais(lista).MensagemErro)

        equipamento.EnviarFuncionarios()
        ' The header claims 200 bytes, but only 7 are present, so the file is refused.
        File.WriteAllBytes(_usb & "template.fp10.1", {200, 0, 1, 0, 0, 1, 65})
        Assert.Equal("Arquivo inválido", equipamento.ReceberDigitais(lista).MensagemErro)

        File.Delete(_usb & "template.fp10.1")
        ' A missing template file gets its own message rather than "Arquivo inválido".
        Assert.Equal("Arquivo template.fp10.1 não encontrado", equipamento.ReceberDigitais(lista).MensagemErro)
    End Sub

    <Fact>
    Public Sub NovosFuncionarios_RecebemOsProximosPinsLivres()
        ' user.dat holds PINs 3 and 45; employee 10 has two fingerprints.
        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {Linha("3", "Ana Lima", ""), Linha("45", "Bruno Reis", "")})
        Aplicacao.RetornarSessao.CriarObjetoComunicacao().EnviarFuncionarios()
        ' Each template is the base64 text of 20 zero bytes. It is written decoded, so a record is
        ' 6 + 20 = 26 bytes, and the records start at offsets 0, 26 and 52.
        Dim digitais = Function(dedos As Integer()) dedos.Select(Function(dedo) New Digital With {.Dedo = dedo, .Flag = 1, .Template = Text.Encoding.ASCII.GetBytes(Convert.ToBase64String(New Byte(19) {}))}).ToList()
        Dim novos As New List(Of Funcionario) From {New Funcionario With {.NumeroIdentificador = "10", .ListaDigitais = digitais({0, 1})},
                                                    New Funcionario With {.NumeroIdentificador = "20", .ListaDigitais = digitais({0})}}

        Assert.False(Aplicacao.RetornarSessao.CriarObjetoComunicacao().EnviarDigitais(novos).ErroComunicacao)

        Dim arquivo = File.ReadAllBytes(_usb & "template.fp10.1")
        ' The PIN sits 2 bytes into each record. Employee 10 gets PIN 4 for both fingers and
        ' employee 20 gets PIN 5, neither clashing with 3 or 45.
        Assert.Equal({4, 4, 5}, {0, 26, 52}.Select(Function(inicio) CInt(BitConverter.ToUInt16(arquivo, inicio + 2))))
    End Sub

End Class
