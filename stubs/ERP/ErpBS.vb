' Stand-in for the ERP's engine object (Interop.ErpBS900): opens a company of the stand-in's store
' (Nucleo.vb), answers Consulta, holds the transaction, the user tables and the module objects.
Namespace ErpBS900

    Public Class ErpBS

        Private pEmpresa As Nucleo.Empresa

        Public ReadOnly Property Contexto As New ErpContexto
        Public ReadOnly Property Licenca As New ErpLicenca
        Public ReadOnly Property TabelasUtilizador As New TabelasUtilizador(Me)
        Public ReadOnly Property Contabilidade As New ICblBS900.ICblBS(Me)
        Public ReadOnly Property Comercial As New IGcpBS900.IGcpBS(Me)

        ''' <summary>The open company's store.</summary>
        Public ReadOnly Property Empresa As Nucleo.Empresa
            Get
                If pEmpresa Is Nothing Then Throw New InvalidOperationException("Não existe nenhuma empresa aberta.")
                Return pEmpresa
            End Get
        End Property

        ''' <summary>Opens a company; the user and password are taken, not checked.</summary>
        Public Sub AbreEmpresaTrabalho(TipoPlataforma As Integer, Empresa As String, Utilizador As String, Password As String, Optional Instancia As String = "DEFAULT")
            pEmpresa = New Nucleo.Empresa(Empresa)
            Contexto.CodEmp = Empresa
            Contexto.Instancia = Instancia
            Contexto.UtilizadorActual = Utilizador
            Contexto.PasswordUtilizadorActual = Password
            Contexto.TipoPlataforma = TipoPlataforma
            Dim Dados As DataTable = pEmpresa.Tabela("DadosEmpresa")
            Contexto.IFNIF = If(Dados Is Nothing OrElse Dados.Rows.Count = 0, "", Convert.ToString(Dados.Rows(0)("NIF")))
            Licenca.Utilizador = Utilizador
        End Sub

        Public Function Consulta(Sql As String) As StdBE900.StdBELista
            Return New StdBE900.StdBELista(Empresa.Consulta(Sql), Sql)
        End Function

        Public Sub IniciaTransaccao()
            Empresa.IniciaTransaccao()
        End Sub

        Public Sub TerminaTransaccao()
            Empresa.TerminaTransaccao()
        End Sub

        Public Sub DesfazTransaccao()
            Empresa.DesfazTransaccao()
        End Sub
    End Class

    Public Class ErpContexto
        Public Property CodEmp As String
        Public Property Instancia As String
        Public Property UtilizadorActual As String
        Public Property PasswordUtilizadorActual As String
        Public Property TipoPlataforma As Integer
        Public Property IFNIF As String
    End Class

    Public Class ErpLicenca
        Public Property Utilizador As String
    End Class

    ''' <summary>The company's user tables (TDU_...), read and written by their key fields.</summary>
    Public Class TabelasUtilizador

        Private ReadOnly pErp As ErpBS

        Public Sub New(Erp As ErpBS)
            pErp = Erp
        End Sub

        Private Function Procura(Tabela As String, CamposChave As StdBE900.StdBECamposChave) As DataRow
            Dim Origem As DataTable = pErp.Empresa.Tabela(Tabela)
            If Origem Is Nothing Then Return Nothing
            For Each Linha As DataRow In Origem.Select()
                If CamposChave.All(Function(Campo) Origem.Columns(Campo.Nome) IsNot Nothing AndAlso
                                       Nucleo.Empresa.Igual(Linha(Campo.Nome), Campo.Valor)) Then Return Linha
            Next
            Return Nothing
        End Function

        Private Function ProcuraExistente(Tabela As String, CamposChave As StdBE900.StdBECamposChave) As DataRow
            Dim Linha As DataRow = Procura(Tabela, CamposChave)
            If Linha Is Nothing Then
                Throw New InvalidOperationException(Tabela & ": o registo " & String.Join(", ", CamposChave.Select(Function(C) Convert.ToString(C.Valor))) & " não existe.")
            End If
            Return Linha
        End Function

        Public Function Existe(Tabela As String, CamposChave As StdBE900.StdBECamposChave) As Boolean
            Return Procura(Tabela, CamposChave) IsNot Nothing
        End Function

        Public Function DaValorAtributo(Tabela As String, CamposChave As StdBE900.StdBECamposChave, Atributo As String) As Object
            Return ProcuraExistente(Tabela, CamposChave)(Atributo)
        End Function

        Public Sub ActualizaValorAtributo(Tabela As String, CamposChave As StdBE900.StdBECamposChave, Atributo As String, Valor As Object)
            Nucleo.GestorTabela.Escrever(ProcuraExistente(Tabela, CamposChave), Atributo, Valor)
            pErp.Empresa.Gravar()
        End Sub

        ''' <summary>Inserts a record.</summary>
        Public Sub Actualiza(Tabela As String, Registo As StdBE900.StdBERegistoUtil)
            Dim Destino As DataTable = pErp.Empresa.Tabela(Tabela, True)
            Dim Linha As DataRow = Destino.NewRow()
            For Each Campo As StdBE900.StdBECampo In Registo.Campos
                Nucleo.GestorTabela.Escrever(Linha, Campo.Nome, Campo.Valor)
            Next
            Destino.Rows.Add(Linha)
            pErp.Empresa.Gravar()
        End Sub
    End Class

End Namespace
