Imports System.IO
Imports System.Runtime.Serialization
Imports Xunit

Public Class RegistoTests

    <Fact>
    Public Sub CadaFormaDeAdicionarLevantaAlterado()
        Dim R As New Registo("1")
        Dim Recebidas As New List(Of EntradaRegisto)
        ' Collects every entry passed to Alterado, in the order raised.
        AddHandler R.Alterado, Sub(e) Recebidas.Add(e)
        Dim Erro As Exception
        ' The exception is really thrown and caught, so Erro carries a stack trace as it would in
        ' use.
        Try
            Throw New InvalidOperationException("falhou")
        Catch ex As Exception
            Erro = ex
        End Try
        ' Five different overloads follow, and each must raise Alterado exactly once.
        R.AdicionaEntrada(EventLogEntryType.Information, "Cat", "Descrição", "Detalhe", 7)
        R.AdicionaEntrada(EventLogEntryType.Warning, "Cat", "Descrição", Erro)
        R.AdicionaEntrada("Cat", Erro)
        R.AdicionaEntrada(EventLogEntryType.Error, "Cat", Erro)
        R.AdicionaEntrada(EventLogEntryType.SuccessAudit, "Cat", "Descrição")
        Assert.Equal(5, Recebidas.Count)
        Assert.Equal(7, Recebidas(0).Codigo)
        Assert.Contains("falhou", Recebidas(1).Detalhe)
        Assert.Equal(EventLogEntryType.Error, Recebidas(2).Tipo)
        ' This entry's category is expected to be the calling test's name, not "Cat".
        Assert.Equal("CadaFormaDeAdicionarLevantaAlterado", Recebidas(3).Categoria)
        ' Error is counted twice: once for the overload given no type, and once for the explicit
        ' Error.
        Assert.Equal(2, R.Contadores(EventLogEntryType.Error))
        Assert.Equal(5, R.Entradas.Count)
    End Sub

    <Fact>
    Public Sub EntradaPassaPeloDataContractSerializer()
        Dim Entrada As New EntradaRegisto(3, EventLogEntryType.Warning, "Cat", "Descrição", "Detalhe", 7)
        Dim Serializador As New DataContractSerializer(GetType(EntradaRegisto))
        Using Memoria As New MemoryStream
            Serializador.WriteObject(Memoria, Entrada)
            Memoria.Position = 0
            ' The round trip is compared through ParaTexto, which covers every field it prints.
            Assert.Equal(Entrada.ParaTexto, DirectCast(Serializador.ReadObject(Memoria), EntradaRegisto).ParaTexto)
        End Using
    End Sub

    <Fact>
    Public Sub LimparGuardaErrosEAsEntradasSeguintes()
        Dim R As New Registo("1")
        R.AdicionaEntrada(EventLogEntryType.Information, "Cat", "Info0")
        R.AdicionaEntrada(EventLogEntryType.Error, "Cat", "Erro1")
        R.AdicionaEntrada(EventLogEntryType.Information, "Cat", "Info2")
        R.AdicionaEntrada(EventLogEntryType.FailureAudit, "Cat", "Falha3")
        ' Limpar(False) keeps the Error and FailureAudit entries, drops the Information ones and
        ' appends the notice after them.
        R.Limpar(False)
        R.AdicionaEntrada(EventLogEntryType.Warning, "Cat", "Aviso")
        ' Ordering by Key gives the order of addition, and keys keep that order across a clearing.
        Assert.Equal({"Erro1", "Falha3", "O Registo foi limpo", "Aviso"}, R.Entradas.OrderBy(Function(p) p.Key).Select(Function(p) p.Value.Descricao).ToArray)
        Assert.Equal("Aviso", R.UltimaEntrada.Descricao)
        ' Information counts 1 although two were added before clearing, so the dropped entries no
        ' longer count.
        Assert.Equal(1, R.Contadores(EventLogEntryType.Information))
        Assert.Equal(1, R.Contadores(EventLogEntryType.Warning))
        ' Limpar(True) drops the error entries too.
        R.Limpar(True)
        Assert.Equal({"O Registo foi limpo"}, R.Entradas.Values.Select(Function(e) e.Descricao).ToArray)
    End Sub

    <Fact>
    Public Sub RegistoFicheiroTextoAcrescentaAoFicheiro()
        Dim Ficheiro = Path.GetTempFileName()
        Dim R As New RegistoFicheiroTexto(1)
        R.AdicionaEntrada(EventLogEntryType.Information, "Cat", "Antes")
        ' Antes is added before a file is set, yet it must still end up in the file ahead of
        ' Depois.
        R.Ficheiro = Ficheiro
        R.AdicionaEntrada(EventLogEntryType.Warning, "Cat", "Depois")
        Dim Texto = File.ReadAllText(Ficheiro)
        Assert.True(Texto.IndexOf("Antes") >= 0 AndAlso Texto.IndexOf("Antes") < Texto.IndexOf("Depois"))
        File.Delete(Ficheiro)
    End Sub

    <Fact>
    Public Sub ParaTextoMostraOsCampos()
        Dim E As New EntradaRegisto(3, EventLogEntryType.Error, "Cat", "Descrição", "Pormenor", 9)
        Dim Texto = E.ParaTexto
        Assert.StartsWith("[Id]: 3", Texto)
        ' The 1 is the numeric value of EventLogEntryType.Error.
        Assert.Contains("[Relevância]: 1 - Error", Texto)
        Assert.Contains("[Código]: 9", Texto)
        Assert.Contains("[Detalhe]:" & Environment.NewLine & "Pormenor", Texto)
        ' Without a detail argument the text has no [Detalhe] section.
        Assert.DoesNotContain("[Detalhe]", New EntradaRegisto(4, EventLogEntryType.Information, "Cat", "D").ParaTexto)
    End Sub

End Class
