''' <summary>
''' Four importer classes connect ERP record types to the shared ImportadorEntidade base: production
''' work posts, production sections, commercial sections and production operators. Each constructor
''' registers a display name, a parent path, a SQL table and key or hidden columns, then supplies an
''' entity prototype, the ERP manager and its user-field definitions. Each class overrides the same
''' hooks: load every ERP record into rows, test existence, build an object from a row, validate,
''' update and remove. All hooks reach the manager through Gestor, which casts the GestorEntidade
''' set in the constructor, so the constructor must run before any hook.
''' </summary>
Friend Class IEPostosTrabalho
    Inherits ImportadorEntidade


    ''' <summary>
    ''' The Registar calls describe the table and columns to the base. The last three assignments
    ''' fill the base state the hooks rely on: Entidade as the prototype, GestorEntidade for Gestor
    ''' to cast, and DefCamposUtil for user fields.
    ''' </summary>
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarNome("Postos de Trabalho")
        RegistarNomePai({"Produção", "Organização"})
        RegistarNomeTabelaSQL("GPR_PostosTrabalho")
        ' IDPostoTrabalho is hidden while PostoTrabalho is the key, so Existe, Edita and Remove
        ' receive the code value and not the ID.
        RegistarColunaOculta("IDPostoTrabalho")
        RegistarColunaChave("PostoTrabalho")

        Entidade = New GprBE900.GprBEPostoTrabalhoClass
        GestorEntidade = ERP.Producao.PostosTrabalho
        DefCamposUtil = DirectCast(ERP.Producao.PostosTrabalho, IGprBS900.IGprBSPostosTrabalho).DaDefCamposUtil
    End Sub

    ''' <summary>
    ''' The cast runs on every access. A GestorEntidade that does not implement this interface makes
    ''' CType throw, and each hook's Catch block turns that into its own error result.
    ''' </summary>
    Protected ReadOnly Property Gestor As IGprBS900.IGprBSPostosTrabalho
        Get
            Return CType(GestorEntidade, IGprBS900.IGprBSPostosTrabalho)
        End Get
    End Property
    ''' <summary>
    ''' Linha is not used here. Warnings from Actualiza come back through Avisos, and an exception
    ''' replaces Erros with its message.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Walks Me.Lista, opens each record by the key in Item1 and adds a row for it, with ParaDiff
    ''' passed through. Returns True when the loop ends or the Max limit is reached, and False when
    ''' the user cancels or an exception occurs.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            ' Reads the list once, so the loop and the progress total both use the same
            ' collection.
            Dim Lista = Me.Lista
            For Each RowGR In Lista
                i += 1
                Dim Continuar As Boolean
                ' RaiseProgresso receives Continuar. If it is still False afterwards, loading
                ' stops and the rows added so far stay in place.
                RaiseProgresso(i, Lista.Count, Continuar)
                If Not Continuar Then Return False
                Dim objecto = Gestor.Edita(RowGR.Item1)
                AdicionarLinhaAPartirDeObjecto(objecto, ParaDiff)
                ' The check runs after the row is added, so Max is the exact row limit. For
                ' example, with Max = 3 the third row is added, i becomes 3 and the function
                ' returns True. The default of 999999 effectively means no limit.
                If i >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only the first registered key column is passed to the manager. A lookup exception is shown
    ''' to the user and treated as "does not exist".
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha.Item(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub


    ''' <summary>
    ''' An existing key returns the ERP's editable object, so the later validation and update change
    ''' that record. Any other key returns a new blank instance of EntidadeType.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' Existe swallows its own exceptions and returns False, so a lookup that fails takes
            ' the creation branch.
            If Me.Existe(Linha) Then
                Return Gestor.Edita(Linha.Item(Me.ColunasChave.First))
            Else
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Remove is called only when ValidaRemocao returns True. When it returns False, its reasons
    ''' stay in Erros and the record is left untouched.
    ''' </summary>
    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            If Gestor.ValidaRemocao(Linha.Item(Me.ColunasChave.First), Erros) Then
                Gestor.Remove(Linha.Item(Me.ColunasChave.First))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

''' <summary>
''' Same pattern as IEPostosTrabalho, applied to production sections.
''' </summary>
Friend Class IEProducaoSeccoes
    Inherits ImportadorEntidade


    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        ' IESeccoes registers the same display name, so only the parent path tells the two
        ' importers apart.
        RegistarNome("Secções")
        RegistarNomePai({"Produção", "Organização"})
        RegistarNomeTabelaSQL("GPR_Seccoes")
        ' IDSeccao is hidden and Seccao is the key, so lookups use the section code.
        RegistarColunaOculta("IDSeccao")
        RegistarColunaChave("Seccao")

        Entidade = New GprBE900.GprBESeccaoClass
        GestorEntidade = ERP.Producao.Seccoes
        DefCamposUtil = DirectCast(ERP.Producao.Seccoes, IGprBS900.IGprBSSeccoes).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As IGprBS900.IGprBSSeccoes
        Get
            Return CType(GestorEntidade, IGprBS900.IGprBSSeccoes)
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            Dim Lista = Me.Lista
            For Each RowGR In Lista
                i += 1
                Dim Continuar As Boolean
                RaiseProgresso(i, Lista.Count, Continuar)
                If Not Continuar Then Return False
                Dim objecto = Gestor.Edita(RowGR.Item1)
                AdicionarLinhaAPartirDeObjecto(objecto, ParaDiff)
                If i >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            ' ColunasChave(0) reads the same column as ColunasChave.First in the other methods.
            Return Gestor.Existe(Linha.Item(Me.ColunasChave(0)))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub


    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            If Me.Existe(Linha) Then
                ' Edita receives the same key value that Existe has just confirmed.
                Return Gestor.Edita(Linha.Item(Me.ColunasChave(0)))
            Else
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Validation and removal both read the first key column from the same row, so they act
            ' on the same record.
            If Gestor.ValidaRemocao(Linha.Item(Me.ColunasChave.First), Erros) Then
                Gestor.Remove(Linha.Item(Me.ColunasChave.First))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class
''' <summary>
''' Same pattern, but it targets the commercial module and registers no hidden column, so only
''' Seccao is special.
''' </summary>
Friend Class IESeccoes
    Inherits ImportadorEntidade


    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarNome("Secções")
        RegistarNomePai({"Vendas", "Outras Tabelas"})
        RegistarNomeTabelaSQL("Seccoes")
        RegistarColunaChave("Seccao")

        ' Uses the commercial (Gcp) entity and manager types instead of the production (Gpr) ones,
        ' which is why Gestor casts to IGcpBSSeccoes.
        Entidade = New Interop.GcpBE900.GcpBESeccaoClass
        GestorEntidade = ERP.Comercial.Seccoes
        DefCamposUtil = DirectCast(ERP.Comercial.Seccoes, Interop.IGcpBS900.IGcpBSSeccoes).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSSeccoes
        Get
            Return CType(GestorEntidade, Interop.IGcpBS900.IGcpBSSeccoes)
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Any warnings from the update overwrite whatever the caller passed in Avisos.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            Dim Lista = Me.Lista
            For Each RowGR In Lista
                i += 1
                Dim Continuar As Boolean
                RaiseProgresso(i, Lista.Count, Continuar)
                If Not Continuar Then Return False
                Dim objecto = Gestor.Edita(RowGR.Item1)
                AdicionarLinhaAPartirDeObjecto(objecto, ParaDiff)
                ' The Max limit works as in the other importers: it is checked after each added
                ' row.
                If i >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha.Item(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub


    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            If Me.Existe(Linha) Then
                Return Gestor.Edita(Linha.Item(Me.ColunasChave.First))
            Else
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' ValidaRemocao fills Erros, which the caller can show when the result is False.
            If Gestor.ValidaRemocao(Linha.Item(Me.ColunasChave.First), Erros) Then
                Gestor.Remove(Linha.Item(Me.ColunasChave.First))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class
''' <summary>
''' Same pattern, applied to production operators.
''' </summary>
Friend Class IEOperadores
    Inherits ImportadorEntidade


    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarNome("Operadores")
        RegistarNomePai({"Produção", "Outras Tabelas"})
        RegistarNomeTabelaSQL("GPR_Operadores")
        ' The key is the IDOperador column itself and nothing is hidden, so Existe, Edita and
        ' Remove receive the ID value.
        RegistarColunaChave("IDOperador")


        Entidade = New GprBE900.GprBEOperadorClass
        GestorEntidade = ERP.Producao.Operadores
        DefCamposUtil = DirectCast(ERP.Producao.Operadores, IGprBS900.IGprBSOperadores).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As IGprBS900.IGprBSOperadores
        Get
            Return CType(GestorEntidade, IGprBS900.IGprBSOperadores)
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            Dim Lista = Me.Lista
            For Each RowGR In Lista
                i += 1
                Dim Continuar As Boolean
                ' A False Continuar after this call stops loading with a False result.
                RaiseProgresso(i, Lista.Count, Continuar)
                If Not Continuar Then Return False
                Dim objecto = Gestor.Edita(RowGR.Item1)
                AdicionarLinhaAPartirDeObjecto(objecto, ParaDiff)
                If i >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha.Item(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub


    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' When the lookup succeeds, the stored operator is opened for editing. Otherwise a new
            ' empty operator is created.
            If Me.Existe(Linha) Then
                Return Gestor.Edita(Linha.Item(Me.ColunasChave.First))
            Else
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Removal is skipped whenever validation returns False, leaving its messages in Erros.
            If Gestor.ValidaRemocao(Linha.Item(Me.ColunasChave.First), Erros) Then
                Gestor.Remove(Linha.Item(Me.ColunasChave.First))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class
