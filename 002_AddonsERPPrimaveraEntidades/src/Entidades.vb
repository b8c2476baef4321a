' Four importer classes, IEVendedores, IESubFamilia, IESocios and IEViaturas, connect ERP entity
' managers to the shared ImportadorEntidade base. Each constructor registers key columns, a
' display name, a parent path and an SQL table name, then sets the template entity, the manager
' and the user-field definitions. The Gestor property gives the overrides a typed view of
' GestorEntidade. ObterDoERPInterno reads the records returned by Lista into rows. ObterObjecto
' either loads an existing record or creates a blank one for a row, and ValidoInterno,
' AtualizaInterno and RemoverInterno return ERP messages through the ByRef Erros and Avisos
' strings.
Imports System.Linq
Imports Interop
Class IEVendedores
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        ' Vendedor is the only key column, so ColunasChave.First in RemoverInterno resolves to it.
        RegistarColunaChave("Vendedor")
        RegistarNome("Vendedores")
        RegistarNomePai({"Vendas"})
        RegistarNomeTabelaSQL("Vendedores")

        Entidade = New GcpBE900.GcpBEVendedor
        GestorEntidade = ERP.Comercial.Vendedores
        DefCamposUtil = ERP.Comercial.Vendedores.DaDefCamposUtil()
    End Sub

    ''' <summary>
    ''' Exposes GestorEntidade as the vendor manager interface, so the overrides call its methods
    ''' early-bound.
    ''' </summary>
    Protected ReadOnly Property Gestor As IGcpBS900.IGcpBSVendedores
        Get
            Return GestorEntidade
        End Get
    End Property

    ''' <summary>
    ''' Warnings from Actualiza come back in Avisos. Any exception replaces Erros with its message
    ''' and does not propagate.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch exc As Exception
            Erros = exc.Message
        End Try
    End Sub


    ''' <summary>
    ''' Progress is raised before each item, and the loop goes on only while RaiseProgresso leaves
    ''' Continuar True; otherwise it returns False with the rows added so far. Max limits the count:
    ''' with Max = 3 and 10 items, three rows are added and progress reads 3 of 10. An exception is
    ''' shown in a message box and the method returns False.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim Total = 0
        Try
            Dim Itens = Lista()
            For Each Vendedor In Itens
                Total += 1
                Dim Continuar As Boolean
                RaiseProgresso(Total, Itens.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                ' Item1 of each list entry is the key passed to Edita. The loaded object becomes a
                ' new row, with ParaDiff passed through.
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Vendedor.Item1), ParaDiff)
                If Total >= Max Then
                    Exit For
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An error during the lookup is shown and counted as not existing, so ObterObjecto then
    ''' creates a new instance instead of editing.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha("Vendedor"))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' ValidaActualizacao writes its reasons into Erros. An exception overwrites Erros with the
    ''' exception message.
    ''' </summary>
    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch exc As Exception
            Erros = exc.Message
        End Try
    End Sub

    ''' <summary>
    ''' If the key exists, Edita loads the stored record so the row updates it; if not, a fresh
    ''' EntidadeType instance is created. After an error the method returns Nothing.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha("Vendedor"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only when ValidaRemocao returns True. A refusal leaves its reasons in
            ' Erros and returns False.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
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

Class IESubFamilia
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarNome("SubFamílias")
        RegistarNomePai({"Inventário", "Estrutura Artigos", "Famílias"})
        RegistarNomeTabelaSQL("SubFamilias")

        ' Familia is a virtual String column defaulting to empty. ObterDoERPInterno fills it, and
        ' AtualizaInterno and RemoverInterno read it back.
        RegistarColunaVirtual("Familia", GetType(String), "")
        ' Key order matters: ColunasChave(0) is Familia and ColunasChave(1) is SubFamilia, and
        ' Existe and ObterObjecto index them by position.
        RegistarColunaChave({"Familia", "SubFamilia"})

        Entidade = New GcpBE900.GcpBESubFamilia
        GestorEntidade = ERP.Comercial.Familias
        DefCamposUtil = ERP.Comercial.Familias.DaDefCamposUtilSubFamilias()
    End Sub

    Protected ReadOnly Property Gestor As IGcpBS900.IGcpBSFamilias
        Get
            Return GestorEntidade
        End Get
    End Property

    ''' <summary>
    ''' Wraps ObterListaTupple. ObterDoERPInterno treats Item1 as the family and Item2 as the
    ''' subfamily.
    ''' </summary>
    Public Function Lista() As List(Of Tuple(Of String, String))
        Return ObterListaTupple()
    End Function


    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' The family code comes from the row's Familia column and is passed separately from
            ' the subfamily object.
            Gestor.ActualizaSubFamilias(Linha("Familia"), Objecto, Avisos)
        Catch exc As Exception
            Erros = exc.Message
        End Try
    End Sub

    ''' <summary>
    ''' The stop test here is Total = Max rather than &gt;=. For a positive Max the result is the
    ''' same, but with Max = 0 no item matches and every subfamily is read, where the other
    ''' importers stop after the first.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim Total = 0
        Try
            Dim Itens = Lista()
            For Each Item In Itens
                Total += 1
                Dim Continuar As Boolean
                RaiseProgresso(Total, Itens.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                ' EditaSubFamilia takes the subfamily first and the family second. The new row's
                ' Familia column is then set directly to Item1.
                AdicionarLinhaAPartirDeObjecto(Gestor.EditaSubFamilia(Item.Item2, Item.Item1), ParaDiff)("Familia") = Item.Item1
                If Total = Max Then
                    Exit For
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' ExisteSubFamilia receives family then subfamily, in key-column order.
            Return Gestor.ExisteSubFamilia(Linha(ColunasChave(0)), Linha(ColunasChave(1)))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' No manager validation runs here, so Erros and Avisos stay as they were passed in.
    ''' </summary>
    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                ' The arguments are reversed relative to Existe: subfamily (key 1) first, family
                ' (key 0) second.
                Return Gestor.EditaSubFamilia(Linha(ColunasChave(1)), Linha(ColunasChave(0)))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' No ValidaRemocao step comes first; the method returns True unless RemoveSubFamilia
            ' throws.
            Gestor.RemoveSubFamilia(Linha("Familia"), Linha("SubFamilia"))
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class


Class IESocios
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        ' Socio is the single key, read by name in Existe and ObterObjecto and by
        ' ColunasChave.First in RemoverInterno.
        RegistarColunaChave("Socio")
        RegistarNome("Sócio")
        RegistarNomePai({"Gerais", "Terceiros"})
        RegistarNomeTabelaSQL("Socios")

        Entidade = New GcpBE900.GcpBESocio
        GestorEntidade = ERP.Comercial.Socios
        DefCamposUtil = ERP.Comercial.Socios.DaDefCamposUtil()
    End Sub

    ''' <summary>
    ''' Typed view of GestorEntidade for the partner manager.
    ''' </summary>
    Protected ReadOnly Property Gestor As IGcpBS900.IGcpBSSocios
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' This Actualiza call takes only the object, so this override never sets Avisos.
            Gestor.Actualiza(Objecto)
        Catch exc As Exception
            Erros = exc.Message
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern as the vendor importer: progress before each item, cancellation returns False,
    ''' and Total &gt;= Max ends the loop early.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim Total = 0
        Try
            Dim Itens = Lista()
            For Each Socio In Itens
                Total += 1
                Dim Continuar As Boolean
                RaiseProgresso(Total, Itens.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Socio.Item1), ParaDiff)
                If Total >= Max Then
                    Exit For
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lookup errors are shown and treated as not existing.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha("Socio"))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch exc As Exception
            Erros = exc.Message
        End Try
    End Sub

    ''' <summary>
    ''' Loads the stored record for an existing key, or creates a fresh EntidadeType instance. After
    ''' an error the method returns Nothing.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha("Socio"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Removal happens only after ValidaRemocao approves. Its reasons for refusal come back
            ' in Erros.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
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

Class IEViaturas
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        ' Matricula is the only key. Every method reads it through ColunasChave.First, so this
        ' registration is the only place the column name appears.
        RegistarColunaChave("Matricula")
        RegistarNome("Viaturas")
        RegistarNomePai({"Gerais", "Outras Tabelas"})
        RegistarNomeTabelaSQL("Viaturas")

        ' The template and the manager come from the Base module rather than Comercial.
        Entidade = New BasBE900.BasBEViatura
        GestorEntidade = ERP.Base.Viaturas
        DefCamposUtil = ERP.Base.Viaturas.DaDefCamposUtil()
    End Sub

    Protected ReadOnly Property Gestor As IBasBS900.IBasBSViaturas
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Warnings come back in Avisos, and an exception message replaces Erros.
            Gestor.Actualiza(Objecto, Avisos)
        Catch exc As Exception
            Erros = exc.Message
        End Try
    End Sub


    ''' <summary>
    ''' Each list entry's Item1 is loaded with Edita into a row. Cancellation from RaiseProgresso
    ''' returns False, and Total &gt;= Max stops the loop early.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim Total = 0
        Try
            Dim Itens = Lista()
            For Each Item In Itens
                Total += 1
                Dim Continuar As Boolean
                RaiseProgresso(Total, Itens.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Item.Item1), ParaDiff)
                If Total >= Max Then
                    Exit For
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An error during the lookup is shown in a message box and counts as not existing.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch exc As Exception
            Erros = exc.Message
        End Try
    End Sub

    ''' <summary>
    ''' An existing key yields the stored record for editing; otherwise a blank EntidadeType
    ''' instance is created.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove is called only when ValidaRemocao returns True. Otherwise its reasons stay in
            ' Erros and the method returns False.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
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
