Imports RefeicoesTests.Pagina

Public Class RefeicoesTests

    ''' <summary>An employee with the rights on the page's option 217.</summary>
    Private Shared Sub Empregado(ByVal numero As Long, ByVal nome As String, ByVal centro As String, Optional ByVal pessoal As Integer = 0, Optional ByVal notPessoal As Integer = 0)
        ' The cost centre stored here is what the list's rights compare against;
        ' ListShowsAllOwnOrManagedCentresByRight gives each employee a different centre to tell
        ' the cases apart.
        Sql("INSERT INTO Pessoal (NumeroEmpregado, Nome, CentroCusto) VALUES (?, ?, ?)", numero, nome, centro)
        ' The Pessoal and NotPessoal flags set how far the list reaches: with both 0 the first
        ' test expects every centre, with Pessoal=1 only the employee's own centre, and with
        ' NotPessoal=1 only the centres listed for him in PessoalCentrosCusto.
        Sql("INSERT INTO sisPermissoes (NumeroEmpregado, OpcaoMenu, Executar, Ler, Alterar, Pessoal, NotPessoal) VALUES (?, 217, 1, 1, 1, ?, ?)", numero, pessoal, notPessoal)
    End Sub

    ''' <summary>A meal (tipo Nothing: any type) and, unless numero is 0, his booking of it on data.</summary>
    Private Shared Sub Refeicao(ByVal numero As Long, ByVal refeicao As Integer, ByVal tipo As Object, ByVal data As Date)
        ' The tests look for these texts in the HTML, so meal 9021 shows as "R9021" and "Refeicao
        ' 9021".
        Sql("INSERT INTO Refeicoes (Refeicao, Abreviatura, Descricao, TipoRefeicao) VALUES (?, ?, ?, ?)", refeicao, "R" & refeicao, "Refeicao " & refeicao, tipo)
        ' A booking with no type falls back to type 2, so Refeicao(9002, 9001, Nothing, Today)
        ' books meal 9001 for today at 09:00, neither served nor cancelled.
        If numero <> 0 Then Sql("INSERT INTO RefeicoesUtente (NumeroEmpregado, TipoRefeicao, Refeicao, Data, DataHora, Efectuada, Anulada) VALUES (?, ?, ?, ?, ?, 0, 0)", numero, If(tipo, 2), refeicao, data, data.AddHours(9))
    End Sub

    Private Shared Function Contar(ByVal strSQL As String, ByVal ParamArray valores() As Object) As Long
        ' Callers pass the table and its WHERE clause, and the values fill the ? marks in order.
        Return CLng(Valor("SELECT count(*) FROM " & strSQL, valores))
    End Function

    ''' <summary>Almoço (2) is the current meal type, which Efectuar serves.</summary>
    Private Shared Sub AlmocoActual()
        ' One statement sets every type: type 2 gets -1 and each other type gets 1, so a booking
        ' of type 2 is the one the Efectuar screen finds.
        Sql("UPDATE FixaTipoRefeicao SET Activo = CASE WHEN TipoRefeicao = 2 THEN -1 ELSE 1 END")
    End Sub

    <Fact>
    Public Sub ListShowsAllOwnOrManagedCentresByRight()
        Empregado(9001, "Lista Todos", Nothing)
        Empregado(9002, "Lista Propria", "L1", pessoal:=1)
        Empregado(9003, "Lista Gestor", "L3", notPessoal:=1)
        Empregado(9004, "Lista Outro", "L2")
        ' Employee 9003 manages centre L1, so with NotPessoal=1 he should see L1's 9002 but not
        ' his own centre L3.
        Sql("INSERT INTO PessoalCentrosCusto VALUES (9003, 'L1')")
        ' Each employee gets one booking, so his name can appear in a list row.
        Refeicao(9002, 9001, Nothing, Today)
        Refeicao(9003, 9002, Nothing, Today)
        Refeicao(9004, 9003, Nothing, Today)

        Dim todos = New Pagina(9001).Html, propria = New Pagina(9002).Html, gestor = New Pagina(9003).Html
        Assert.True(todos.Contains("Lista Gestor") AndAlso todos.Contains("Lista Outro"))
        Assert.True(propria.Contains("Lista Propria") AndAlso Not propria.Contains("Lista Outro"))

        Assert.True(gestor.Contains("Lista Propria") AndAlso Not gestor.Contains("Lista Outro") AndAlso Not gestor.Contains("Lista Gestor"))
    End Sub

    <Fact>
    Public Sub SavedFilterTakesTheTypedValue()
        Empregado(9011, "Filtro Quem", Nothing)
        Empregado(9012, "Filtro Um", Nothing)
        Empregado(9013, "Filtro Dois", Nothing)
        Refeicao(9012, 9011, Nothing, Today)
        Refeicao(9013, 9012, Nothing, Today)
        ' Saved filter 90 belongs to option 217 and holds one field that compares NumeroEmpregado
        ' with '='.
        Sql("INSERT INTO OpcoesFiltros VALUES (90, 217, 'Por empregado')")
        Sql("INSERT INTO OpcoesFiltrosCampos VALUES (90, 1, 'NumeroEmpregado', '=', 'N', NULL)")

        Dim p As New Pagina(9011)
        ' The test picks filter 90 and types 9012 into its first value box before searching, so
        ' only the row for 9012 should remain.
        p.Clicar("btnPesquisar", "txtFiltro=90", "txtFiltroValor1=9012")
        Assert.Contains("Filtro Um", p.Html)
        Assert.DoesNotContain("Filtro Dois", p.Html)
    End Sub

    <Fact>
    Public Sub ListPagesBySavedLinesAPage()
        Empregado(9021, "Paginas", Nothing, pessoal:=1)
        ' Each meal is booked one to three days ago, which gives three rows.
        For i = 1 To 3
            Refeicao(9021, 9020 + i, Nothing, Today.AddDays(-i))
        Next
        ' Two lines a page is saved under filter 0, so the three rows split two and one, and meal
        ' 9021 is expected alone on page 2.
        Sql("INSERT INTO OpcoesFiltrosLinhasValores VALUES (0, 9021, 2)")

        Dim p As New Pagina(9021)
        Assert.DoesNotContain("Refeicao 9021", p.Html)
        ' With __EVENTTARGET grdDados, "Page$2" is the argument a GridView pager posts for its
        ' second page.
        p.Evento("grdDados", "__EVENTARGUMENT=Page$2")
        Assert.Contains("Refeicao 9021", p.Html)
        Assert.DoesNotContain("Refeicao 9022", p.Html)

        ' Opened for one employee, the next page keeps to him.
        Empregado(9024, "Paginas Gestor", Nothing)
        Empregado(9025, "Paginas Outro", Nothing)
        ' Another employee's booking exists so that a page which ignored the chosen employee would
        ' show it.
        Refeicao(9025, 9025, Nothing, Today)
        Sql("INSERT INTO OpcoesFiltrosLinhasValores VALUES (0, 9024, 2)")
        ' Manager 9024 opens the page for employee 9021 through the query string, and his own
        ' two-line setting applies.
        p = New Pagina(9024, "?EmpregadoEdicao=9021")
        p.Evento("grdDados", "__EVENTARGUMENT=Page$2")
        Assert.Contains("Refeicao 9021", p.Html)
        Assert.DoesNotContain("Paginas Outro", p.Html)
    End Sub

    <Fact>
    Public Sub SavesLinesAPageForTheNextVisit()
        Empregado(9031, "Opcoes", Nothing)
        Dim p As New Pagina(9031)
        ' Both the lines-a-page box and the pager position are posted with the save button.
        p.Clicar("btnGravarOpoes", "txtLinhasPagina=7", "cboPaginacaoPosicao=Top")

        Assert.Equal(7, CInt(Valor("SELECT LinhasPagina FROM OpcoesFiltrosLinhasValores WHERE Filtro=0 AND NumeroEmpregado=9031")))
        ' A fresh visit must read the saved 7 back into the box.
        Assert.Equal("7", New Pagina(9031).Campos()("txtLinhasPagina"))
    End Sub

    <Fact>
    Public Sub BooksAMeal()
        Empregado(9041, "Marcacao", Nothing)
        Refeicao(0, 9041, Nothing, Today)

        Dim p As New Pagina(9041)
        ' The booking panel has to be opened first so that its combos and confirm button are in
        ' the form.
        p.Clicar("btnMarcacaoRefeicoes")
        p.Clicar("btnConfirmarRefeicao", "cboUtenteRefeicao=9041", "cboRefeicao=9041")
        Assert.Equal(1L, Contar("RefeicoesUtente WHERE NumeroEmpregado=9041 AND Refeicao=9041 AND Data=? AND Efectuada=0", Today))
        ' The angle brackets match a cell whose whole text is 9041.
        Assert.Contains(">9041<", p.Html)
    End Sub

    <Fact>
    Public Sub ServesAMealAndBooksTheNext()
        Empregado(9051, "Efectuar", Nothing)
        Refeicao(0, 9051, Nothing, Today)
        Refeicao(0, 9052, Nothing, Today)
        Empregado(9053, "Efectuar Outro", Nothing)
        Refeicao(9053, 9053, 2, Today)
        AlmocoActual()

        Dim p As New Pagina(9051)
        p.Clicar("btnEfectuarRefeicoes")
        ' The next-meal date should default to the next working day after today, in dd-MM-yyyy
        ' format.
        Assert.Equal(LordaVex.FuncoesWeb.ProximoDiaUtil(Today, False).ToString("dd-MM-yyyy"), p.Campos()("txtDataProximaRefeicao"))
        p.Clicar("btnConfirmarRefeicao", "cboUtenteRefeicao=9051", "cboRefeicao=9051", "cboProximaRefeicao=9052")
        ' The meal is served under type 2 because AlmocoActual made that type current.
        Assert.Equal(1L, Contar("RefeicoesUtente WHERE NumeroEmpregado=9051 AND Refeicao=9051 AND TipoRefeicao=2 AND Efectuada<>0"))
        ' The next booking must be dated on the next working day, and that date must also be saved
        ' as DataProximaRefeicao in configuration row 1.
        Assert.Equal(1L, Contar("RefeicoesUtente WHERE NumeroEmpregado=9051 AND Refeicao=9052 AND Efectuada=0 AND Data=? AND Data=(SELECT DataProximaRefeicao FROM sisConfiguracaoGeral WHERE Codigo=1)", LordaVex.FuncoesWeb.ProximoDiaUtil(Today, False)))
        ' The next meal shows in its employee's row alone.
        Assert.Contains(">9053<", p.Html)
        ' Meal 9052's description must not show up anywhere else on the page.
        Assert.DoesNotContain("Refeicao 9052", p.Html)
    End Sub

    <Fact>
    Public Sub MovesTheDateByWorkingDays()
        Empregado(9061, "Dias", Nothing)
        Dim p As New Pagina(9061), seguinte = LordaVex.FuncoesWeb.ProximoDiaUtil(Today, False)
        p.Clicar("btnMarcacaoRefeicoes")
        p.Clicar("btnDiaMaisDia1")
        p.Clicar("btnDiaMaisDia1")
        ' Each expected date comes from the same ProximoDiaUtil, so weekends are skipped the same
        ' way here as on the page.
        Assert.Equal(LordaVex.FuncoesWeb.ProximoDiaUtil(seguinte, False).ToString("dd-MM-yyyy"), p.Campos()("txtData"))
        p.Clicar("btnDiaMenosDia1")
        Assert.Equal(seguinte.ToString("dd-MM-yyyy"), p.Campos()("txtData"))
    End Sub

    <Fact>
    Public Sub OrdersEmployeesByNameOrNumber()
        Empregado(9071, "Zz Ordem", Nothing)
        Empregado(9072, "Aa Ordem", Nothing)
        Dim p As New Pagina(9071)
        p.Clicar("btnMarcacaoRefeicoes")
        ' By default the list is ordered by name, so 9072 "Aa" comes before 9071 "Zz" even though
        ' its number is higher.
        Assert.True(p.Html.IndexOf("9072 - Aa Ordem") < p.Html.IndexOf("9071 - Zz Ordem"))
        p.Clicar("btnIndex")
        ' btnIndex switches the order to employee number.
        Assert.True(p.Html.IndexOf("9071 - Zz Ordem") < p.Html.IndexOf("9072 - Aa Ordem"))
    End Sub

    <Fact>
    Public Sub CancelsABookedMeal()
        Empregado(9081, "Anular", Nothing)
        Refeicao(9081, 9081, 2, Today)
        AlmocoActual()

        Dim p As New Pagina(9081)
        p.Clicar("btnEfectuarRefeicoes")
        ' NaLinha returns the checkbox's full generated name, which ends in $chkRefeicoesAnular,
        ' from the row showing 9081.
        Dim anular = p.NaLinha(">9081<", "chkRefeicoesAnular")
        ' Naming the checkbox as the event target and posting it as ticked acts like its
        ' AutoPostBack.
        p.Evento(anular, anular & "=on")
        Assert.Equal(1L, Contar("RefeicoesUtente WHERE NumeroEmpregado=9081 AND Anulada<>0"))
        ' A fresh page load shows the booking's status as cancelled.
        Assert.Contains(">Anulada<", New Pagina(9081).Html)
    End Sub

    <Fact>
    Public Sub SetsAMealsTypeAndATypesActivo()
        Empregado(9091, "Tabelas", Nothing)
        Refeicao(0, 9091, 1, Today)
        ' Type 3 starts with Activo=0, so the later tick has a visible effect.
        Sql("UPDATE FixaTipoRefeicao SET Activo=0 WHERE TipoRefeicao=3")

        Dim p As New Pagina(9091)
        p.Clicar("btnTabelasAuxiliares")
        Dim tipo = p.NaLinha(">9091<", "dropTipoRefeicao")
        ' Picking 3 in the meal's dropdown posts back and saves the new type on its own.
        p.Evento(tipo, tipo & "=3")
        Assert.Equal(3, CInt(Valor("SELECT TipoRefeicao FROM Refeicoes WHERE Refeicao=9091")))

        p.Evento("cboTabela", "cboTabela=FixaTipoRefeicao")
        ' The test treats the row that reads Jantar as type 3's row.
        Dim activo = p.NaLinha(">Jantar<", "chkTipoRefeicaoActivo")
        p.Evento(activo, activo & "=on")
        ' A ticked box is stored as -1.
        Assert.Equal(-1, CInt(Valor("SELECT Activo FROM FixaTipoRefeicao WHERE TipoRefeicao=3")))
    End Sub

    <Fact>
    Public Sub WithoutTheRightShowsTheNotice()
        ' This employee has no sisPermissoes row for option 217, so the page shows the notice
        ' instead of the list.
        Sql("INSERT INTO Pessoal (NumeroEmpregado, Nome) VALUES (9099, 'Sem Direito')")
        Assert.Contains("Não tem permissão para executar esta opção.", New Pagina(9099).Html)
    End Sub
End Class
