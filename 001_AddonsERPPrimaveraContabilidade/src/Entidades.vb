Imports System.Text.RegularExpressions

''' <summary>
''' Base for the customer and supplier mappers. It keeps the code caches and fills entity codes
''' from a mask.
''' </summary>
Friend MustInherit Class Entidades
    Inherits BaseClass

#Region "Variaveis"
    Protected CodigoPostalParser As New CodigoPostalParser
    ''' <summary>
    ''' The three caches are cleared together by LimparCache. The counter in
    ''' ProporCodigoViaMascara checks DicionarioCodigo2EntidadeID to skip codes already taken.
    ''' </summary>
    Protected DicionarioEntidadeID2Codigo As New Dictionary(Of String, String)
    Protected DicionarioCodigo2EntidadeID As New Dictionary(Of String, String)
    Protected DicionarioAccountID2Codigo As New Dictionary(Of String, String)
#End Region

#Region "Constructor"
    Public Sub New(ByVal ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub
#End Region

#Region "Metodos"

    ''' <summary>
    ''' Limpa as Caches de entidades
    ''' </summary>
    Protected Sub LimparCache()
        ' All three maps are cleared together so a lookup by code, by ID and by AccountID
        ' never mixes old and new entries.
        DicionarioEntidadeID2Codigo.Clear()
        DicionarioCodigo2EntidadeID.Clear()
        DicionarioAccountID2Codigo.Clear()
    End Sub

    ''' <summary>
    ''' Guarda em cache o código da entidade associado a um AccountID existente no SAFT-PT
    ''' </summary>
    Protected Sub CacheAccountId(ByVal AccountID As String, ByVal CodigoEntidade As String)
        Try
            ' Only AccountIDs present in the general ledger are cached. For a repeated
            ' AccountID the first code is kept and later ones are ignored.
            If DataSetSAFTPT.GeneralLedger.FindByAccountID(AccountID) IsNot Nothing Then
                If DicionarioAccountID2Codigo.ContainsKey(AccountID) = False Then
                    DicionarioAccountID2Codigo.Add(AccountID, CodigoEntidade)
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so the caller cannot tell a failed cache from a
            ' skipped one.
            Importador.Registo.AdicionaEntrada(CStr(Util.CategoriasDeRegisto.Entidades), ex, 1)
        End Try
    End Sub

#Region "Metodos Publicos"

    ''' <summary>
    ''' Indica se existem códigos de entidades por atribuir
    ''' </summary>
    Public MustOverride Function ExistemCodigosNaoAtribuidos() As Boolean

    Public Function ObterCodigoAPartirDeAccountID(ByVal AccountID As String) As String
        Try
            ' Returns "" when the AccountID is not cached and Nothing when an exception was
            ' logged. Callers that only test for "" miss the error case.
            If DicionarioAccountID2Codigo.ContainsKey(AccountID) Then
                Return DicionarioAccountID2Codigo.Item(AccountID)
            Else
                Return ""
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CStr(Util.CategoriasDeRegisto.Entidades), ex, 1)
            Return Nothing
        End Try
    End Function


    Public Function ObterEntidadeID(ByVal Codigo As String) As String
        Try
            ' Same contract as ObterCodigoAPartirDeAccountID: "" when not found, Nothing after
            ' a logged error.
            If DicionarioCodigo2EntidadeID.ContainsKey(Codigo) Then
                Return DicionarioCodigo2EntidadeID.Item(Codigo)
            Else
                Return ""
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CStr(Util.CategoriasDeRegisto.Entidades), ex, 1)
            Return Nothing
        End Try
    End Function


    Public Function ObterCodigo(ByVal EntidadeID As String) As String
        Try
            ' Same contract: "" when not found, Nothing after a logged error.
            If DicionarioEntidadeID2Codigo.ContainsKey(EntidadeID) Then
                Return DicionarioEntidadeID2Codigo.Item(EntidadeID)
            Else
                Return ""
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CStr(Util.CategoriasDeRegisto.Entidades), ex, 1)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Retorna o Pais de uma Entidade a partir do SAFT-PT 
    ''' </summary>
    Public Function ObterCountry(DataRow As DataRow) As String
        ' Spaces are removed so the country code can be placed in a code mask. "Desconhecido"
        ' is returned as "" so callers treat it as missing.
        Dim strCountry As String = _
            ObterDetalhe(DataRow, "Country").Replace(" ", "")
        If strCountry = "Desconhecido" Then
            Return ""
        Else
            Return strCountry
        End If
    End Function

    ''' <summary>
    ''' Retorna a Morada de uma Entidade a partir do SAFT-PT 
    ''' </summary>
    Public Function ObterAddressDetail(DataRow As DataRow) As String
        Return ObterDetalhe(DataRow, "AddressDetail")
    End Function
    ''' <summary>
    ''' Retorna a Cidade de uma Entidade a partir do SAFT-PT 
    ''' </summary>
    Public Function ObterCity(DataRow As DataRow) As String
        ' Spaces are kept, because city names contain them. "Desconhecido" still becomes "".
        Dim strCity As String = _
            ObterDetalhe(DataRow, "City")
        If strCity = "Desconhecido" Then
            Return ""
        Else
            Return strCity
        End If
    End Function

    ''' <summary>
    ''' Retorna o Código Postal de uma Entidade a partir do SAFT-PT 
    ''' </summary>
    Public Function ObterPostalCode(DataRow As DataRow) As String
        ' Spaces are removed and "Desconhecido" becomes "", as for the country.
        Dim PostalCode As String = _
            ObterDetalhe(DataRow, "PostalCode").Replace(" ", "")
        If PostalCode = "Desconhecido" Then
            Return ""
        Else
            Return PostalCode
        End If
    End Function


    ''' <summary>
    ''' Retorna o NIF de uma Entidade a partir do SAFT-PT 
    ''' </summary>
    Public Function ObterTaxID(DataRow As DataRow) As String
        ' Spaces are removed so the tax number can go into a code. "Desconhecido" becomes ""
        ' and is then reported as a missing tax number.
        Dim TaxID As String = _
            ObterDetalhe(DataRow, "TaxID").Replace(" ", "")
        If TaxID = "Desconhecido" Then
            Return ""
        Else
            Return TaxID
        End If
    End Function

    ''' <summary>
    ''' Adiciona uma regra à lista de regras
    ''' </summary>
    Public MustOverride Function AdicionarRegra(ByVal De As String, ByVal Para As String) As Boolean

    ''' <summary>
    ''' Adiciona uma regra automatica
    ''' </summary>
    Public MustOverride Function AdicionarRegrasAutomaticas() As Boolean

    ''' <summary>
    ''' Aplica uma mascara as entidades e adiciona as novas regras
    ''' </summary>
    ''' <param name="Rows">Linhas a aplicar a Mascara</param>
    ''' <param name="Mascara">Mascara a aplicar nas colunas ou '#' quando na coluna</param>
    ''' <returns>True quando as regras foram adicionadas com sucesso</returns>
    ''' <remarks>'#' é substituido por '0' e formata strings</remarks>
    Public MustOverride Function AdicionarRegrasViaMascara(ByVal Rows() As DataRow, ByVal Mascara As String) As Boolean

    ''' <summary>
    ''' Aplica uma mascara as restantes entidades
    ''' </summary>
    ''' <param name="DataRow">Linha a aplicar a Mascara</param>
    ''' <param name="Mascara">Mascara a aplicar nas colunas ou '#' quando na coluna</param>
    Public Function ProporCodigoViaMascara(ByVal DataRow As DataRow, ByVal Mascara As String) As String
        Try
            'efetuamos um replace com os campos 
            '[CP] para o código do País
            '[NIF] para o NIF da Entidade
            '[ID] para CustomerId ou SupplierId em Clientes e Fornecedores respectivamente
            Dim strCodigo As String = Mascara
            ' A mask field with no value stops the proposal with a warning and "", so no code
            ' is built with an empty part.
            If strCodigo.Contains("[CP]") Then
                Dim strCodigoPais = ObterCountry(DataRow)
                If strCodigoPais.Length = 0 Then
                    Importador.Registo.AdicionaEntrada(EventLogEntryType.Warning, CStr(Util.CategoriasDeRegisto.Entidades), "A Entidade não tem código de Pais", 1)
                    Return ""
                Else
                    strCodigo = strCodigo.Replace("[CP]", strCodigoPais)
                End If
            End If

            If strCodigo.Contains("[NIF]") Then
                Dim strCodigoNIF = ObterTaxID(DataRow)
                If strCodigoNIF.Length = 0 Then
                    Importador.Registo.AdicionaEntrada(EventLogEntryType.Warning, CStr(Util.CategoriasDeRegisto.Entidades), "A Entidade não tem NIF definido", 1)
                    Return ""
                Else
                    strCodigo = strCodigo.Replace("[NIF]", strCodigoNIF)
                End If
            End If

            If strCodigo.Contains("[ID]") Then
                Dim strCodigoID = ProporDe(DataRow)
                If strCodigoID.Length = 0 Then
                    Importador.Registo.AdicionaEntrada(EventLogEntryType.Warning, CStr(Util.CategoriasDeRegisto.Entidades), "A Entidade não tem ID definido", 1)
                    Return ""
                Else
                    strCodigo = strCodigo.Replace("[NIF]", strCodigoID)
                End If
            End If
            strCodigo = strCodigo.Replace("[ID]", ProporDe(DataRow))

            Dim objRegex = New Regex("\[#+\]")
            ' Only the first [#...] run is filled. For "C[###]", strZ is "000" and the maximum
            ' is 999, so C001, C002 and so on are tried, and the first one not in
            ' DicionarioCodigo2EntidadeID is used.
            If objRegex.Matches(Mascara).Count > 0 Then
                objRegex = New Regex("\[(#+)\]")
                If objRegex.Matches(strCodigo).Count > 0 Then
                    Dim strZ As String = objRegex.Matches(strCodigo)(0).Groups(1).Value
                    strZ = strZ.Replace("#", "0")
                    Dim dblMaximo As Double = CDbl(StrDup(strZ.Length, "9"))
                    Dim i As Double
                    ' On Exit For, i stays at or below dblMaximo. If every number is taken the
                    ' loop ends with i = dblMaximo + 1, for example 1000.
                    For i = 1 To dblMaximo
                        ' strZ holds only zeros, so turning them back into "#" rebuilds the
                        ' exact placeholder. Format pads i to that width, for example 7 with
                        ' "000" gives "007".
                        Dim strTemp = strCodigo.Replace("[" & strZ.Replace("0", "#") & "]", Format(i, strZ))
                        If DicionarioCodigo2EntidadeID.ContainsKey(strTemp) = False Then
                            strCodigo = strTemp
                            Exit For
                        End If
                    Next
                    ' When all counters are taken the result is "", which passes the length
                    ' check below and is returned as "no code".
                    If i > dblMaximo Then
                        strCodigo = ""
                    End If
                End If
            End If

            'Controla maximo de digitos
            If strCodigo.Length > MotorGcp.NumeroCaracteresCodigoEntidades Then
                Importador.Registo.AdicionaEntrada(EventLogEntryType.Warning, CStr(Util.CategoriasDeRegisto.Entidades), _
                    "O Codigo " & strCodigo & " excede o máximo de caratéres para o código de um Entidade (" & CStr(MotorGcp.NumeroCaracteresCodigoEntidades) & ")", 1)
                Return ""
            End If
            Return strCodigo
        Catch ex As Exception
            ' Returns Nothing on an exception, not "", so callers must test for both.
            Importador.Registo.AdicionaEntrada(CStr(Util.CategoriasDeRegisto.Entidades), ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Verifica se o DE e o PARA Cumprem a sua regras
    ''' </summary>
    Protected Function VerificaDePara(ByVal De As String, ByVal Para As String) As Boolean
        Try
            ' Both sides must be non-empty. Only Para is bounded by the ERP code length,
            ' because De is the audit-file key and is never stored as a code.
            If De Is Nothing Then
                Return False
            End If
            If Para Is Nothing Then
                Return False
            End If
            If De.Length = 0 Then
                Return False
            End If
            If Para.Length = 0 Then
                Return False
            End If
            If Para.Length > MotorGcp.NumeroCaracteresCodigoEntidades Then
                ' Only the length violation is logged. Empty or missing values are rejected
                ' silently.
                Importador.Registo.AdicionaEntrada(EventLogEntryType.Warning, CStr(Util.CategoriasDeRegisto.Entidades), _
                    "A dimensão do código excede " & CStr(MotorGcp.NumeroCaracteresCodigoEntidades) & " caractéres", 1)
                Return False
            End If
            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CStr(Util.CategoriasDeRegisto.Entidades), ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Verifica quais os Paises são que não existem na PRIMAVERA
    ''' </summary>
    ''' <returns>Lista de Paises que não existem na Primavera</returns>
    Public MustOverride Function VerificaEntidadesACriarComPaisEmFaltaNoERP() As String()

    ''' <summary>
    ''' Verifica quais os Paises que não existem no Saft importado, para as Entidades a criar no ERP
    ''' </summary>
    ''' <returns>Lista de Paises que não existem no SAF</returns>
    Public MustOverride Function VerificaEntidadesNoSAFTComPaisEmFaltaNoERP() As String()

    ''' <summary>
    ''' Procura uma Entidade correspondente ao Document Line do Saft
    ''' </summary>
    ''' <param name="DataRow">DAtaRow da linha do Document do SAFT</param>
    ''' <returns>Codigo Correspondente</returns>
    Public MustOverride Function EncontrarEntidadeCorrespondente(ByVal DataRow As System.Data.DataRow) As System.Data.DataRow


#End Region

#Region "Metodos MustOverride"

    ''' <summary>
    ''' Aplica as regras existentes
    ''' </summary>
    Public MustOverride Sub AplicarRegras()

    ''' <summary>
    ''' Aplica as regras existentes a um DataRow
    ''' </summary>
    Public MustOverride Sub AplicarRegra(ByVal DataRow As DataRow)

    ''' <summary>
    ''' Verifica se o nome das Entidades a criar no ERP já em uso por outra Entidade 
    ''' </summary>
    Public MustOverride Function VerificaEntidadesACriarComNIFSDuplicados() As String()

    ''' <summary>
    ''' Verifica se os nome das Entidades no SAF não irá violar o NIF já em uso
    ''' </summary>
    ''' <returns>Lista das Entidades com NIF duplicado</returns>
    Public MustOverride Function VerificaEntidadesNoSAFTComTaxIDDuplicados() As String()

    ''' <summary>
    ''' Desenha uma Sugestão de Codigo Mediante a PK base das tabelas da Entidade do SAF
    ''' </summary>
    ''' <param name="DataRow">Linha a Propor o Codigo</param>
    ''' <returns>Codigo proposto</returns>
    ''' <remarks>Para clientes o Codigo será ID por defeito</remarks>
    Public MustOverride Function ProporDe(ByVal DataRow As System.Data.DataRow) As String

    ''' <summary>
    ''' Desenha uma Sugestão de Nomes da Entidade
    ''' </summary>
    ''' <param name="DataRow">Linha a Propor o Nome</param>
    ''' <returns>Nome proposto</returns>
    Public MustOverride Function ProporPara(ByVal DataRow As System.Data.DataRow) As String

    ''' <summary>
    ''' Lê o Detalhe de uma Entidade
    ''' </summary>
    ''' <param name="DataRow">Linha a verificar o detalhe</param>
    ''' <param name="Detalhe">Nome do detalhe a verificar</param>
    ''' <returns>Informação obtida </returns>
    Public MustOverride Function ObterDetalhe(ByVal DataRow As System.Data.DataRow, ByVal Detalhe As String) As String


#End Region
#End Region

End Class
