Imports System.Data.OleDb
Imports System.Web.UI.WebControls
Imports LordaVex
Imports LordaVex.FuncoesWeb
Imports LordaVex.DAL.OLEDB

Partial Public Class Refeicoes
    Inherits System.Web.UI.Page

    Private login As New LordaVex.Classes.login
    Private permissoes As New LordaVex.Classes.Permissoes

    Public Const IndexTipoRefeicao = 11

    Protected WithEvents lblMsg As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblIndex As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblMarcacoes As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtData As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents cboUtenteRefeicao As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents cboRefeicao As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents cboProximaRefeicao As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents cboTipoRefeicao As Global.System.Web.UI.WebControls.DropDownList

#Region "    Formatação Da Grid"

    ''' <summary>
    ''' Runs for each row as grdDados binds. Any failure, such as an unparsable date, stops
    ''' formatting for that row and shows its message in lblMsg instead of breaking the page.
    ''' </summary>
    Protected Sub grdDados_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdDados.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.Header Then

            End If

            If e.Row.RowType <> DataControlRowType.Pager Then
            End If

            If e.Row.RowType = DataControlRowType.DataRow Then

                ' A GridView renders empty text as "&nbsp;", so that is stripped before CDate. An
                ' empty cell then fails conversion and ends in the Catch.
                e.Row.Cells(5).Text = Format(CDate(e.Row.Cells(5).Text.Replace("&nbsp;", "")), "dd-MM-yyyy")
                e.Row.Cells(7).Text = Format(CDate(e.Row.Cells(7).Text.Replace("&nbsp;", "")), "dd-MM-yyyy")
            End If

            If e.Row.RowType = DataControlRowType.Header Or e.Row.RowType = DataControlRowType.DataRow Then
                ' Hiding the same index in the header and in data rows keeps the header cells
                ' aligned with the body.
                e.Row.Cells(IndexTipoRefeicao).Visible = False
            End If

        Catch ex As Exception
            lblMsg.ForeColor = Drawing.Color.Red
            lblMsg.Text = "Erro: " & ex.Message
            lblMsg.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Opens the edit panel in booking mode. CarregaEdicao stores that mode in lblMarcacoes so
    ''' later postbacks can read it.
    ''' </summary>
    Protected Sub btnMarcacaoRefeicoes_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        CarregaEdicao(True, False)
    End Sub

    ''' <summary>
    ''' Opens the edit panel in serving mode, which also shows the next-meal combo and date box.
    ''' </summary>
    Protected Sub btnEfectuarRefeicoes_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        CarregaEdicao(False, True)
    End Sub

    ''' <summary>
    ''' Any error jumps to Fim and leaves the combo as it was, with no message. Booking mode lists
    ''' every type whose Activo is nonzero. Serving mode lists only types flagged -1, the flag
    ''' lerTipoRefeicao gives the current type.
    ''' </summary>
    Private Sub CarregaComboTipoRefeicao(ByVal blnMarcacaoRefeicoes As Boolean)
        On Error GoTo Fim
        Dim strSQL As String

        If blnMarcacaoRefeicoes Then
            strSQL = "SELECT FixaTipoRefeicao.TipoRefeicao, FixaTipoRefeicao.Descricao, " & _
            "FixaTipoRefeicao.Activo, FixaTipoRefeicao.HoraInicio, FixaTipoRefeicao.HoraFim FROM FixaTipoRefeicao " & _
            "WHERE FixaTipoRefeicao.Activo<>0"
        Else
            strSQL = "SELECT FixaTipoRefeicao.TipoRefeicao, FixaTipoRefeicao.Descricao, " & _
            "FixaTipoRefeicao.Activo, FixaTipoRefeicao.HoraInicio, FixaTipoRefeicao.HoraFim FROM FixaTipoRefeicao " & _
            "WHERE FixaTipoRefeicao.Activo=-1"
        End If
        cboTipoRefeicao.DataValueField = "TipoRefeicao"
        cboTipoRefeicao.DataTextField = "Descricao"
        cboTipoRefeicao.DataSource = LigacaoFastOLEDB.FastExecReader(strSQL)
        cboTipoRefeicao.DataBind()

        ' lerTipoRefeicao picks the type for the current hour and also rewrites the Activo flags.
        ' If it returns a value not in the list, the assignment raises and Fim absorbs it.
        If blnMarcacaoRefeicoes Then cboTipoRefeicao.SelectedValue = lerTipoRefeicao()

Fim:
    End Sub

    ''' <summary>
    ''' The unioned Top 1 Null row gives both combos a blank first entry, so "no meal" is a valid
    ''' choice in btnConfirmarRefeicao. Meals with a null TipoRefeicao appear under every type.
    ''' cboTipoRefeicao must already be bound: with no selection, CLng("") raises and both combos
    ''' stay unbound.
    ''' </summary>
    Private Sub CarregaComboRefeicao()
        On Error GoTo Fim
        Dim strSQL As String

        strSQL = "SELECT Top 1 Null As Refeicao, '' As Abreviatura, '' As Descricao " & _
            "FROM Refeicoes Union SELECT Refeicoes.Refeicao, Refeicoes.Abreviatura, Refeicoes.Descricao " & _
            "FROM Refeicoes WHERE Refeicoes.TipoRefeicao Is Null Or Refeicoes.TipoRefeicao=" & CLng(cboTipoRefeicao.SelectedValue)
        cboRefeicao.DataValueField = "Refeicao"
        cboRefeicao.DataTextField = "Abreviatura"
        cboRefeicao.DataSource = LigacaoFastOLEDB.FastExecReader(strSQL)
        cboRefeicao.DataBind()

        cboProximaRefeicao.DataValueField = "Refeicao"
        cboProximaRefeicao.DataTextField = "Abreviatura"
        ' The reader is fetched a second time rather than shared, so each combo binds its own
        ' result set.
        cboProximaRefeicao.DataSource = LigacaoFastOLEDB.FastExecReader(strSQL)
        cboProximaRefeicao.DataBind()

Fim:
    End Sub

    ''' <summary>
    ''' Chooses one of three scopes. With permissoes.Pessoal, only the logged-in employee. When the
    ''' user has rows in PessoalCentrosCusto, employees of those cost centres, plus the user unless
    ''' NotPessoal is set. Otherwise, every employee with a positive number.
    ''' </summary>
    Private Sub CarregaComboUtente(ByVal strIndex As String, ByVal lngNumeroEmpregado As Long)
        Dim strSQL As String
        Dim blnFiltrarTodosPrecarios As Boolean

        blnFiltrarTodosPrecarios = (FuncoesWeb.LerCampoTabela("PessoalCentrosCusto", "CentroCusto", "NumeroEmpregado=" & login.NumeroEmpregado, "") <> "" And Not permissoes.Pessoal)
        If permissoes.Pessoal Then
            strSQL = "NumeroEmpregado=" & login.NumeroEmpregado
        ElseIf blnFiltrarTodosPrecarios Then
            strSQL = " (Pessoal.CentroCusto In (Select PessoalCentrosCusto.CentroCusto From PessoalCentrosCusto Where PessoalCentrosCusto.NumeroEmpregado=" & login.NumeroEmpregado & ")" & IIf(permissoes.NotPessoal, "", " Or Pessoal.NumeroEmpregado = " & login.NumeroEmpregado) & ")"
        Else
            strSQL = "NumeroEmpregado>0"
        End If
        ' The inner query is wrapped as P so the blank row and the employees share the single
        ' Order By appended below. strIndex holds either Nome or NumeroEmpregado.
        strSQL = "SELECT Top 1 Null As NumeroEmpregado, '' As Nome, '' As DescNome FROM Pessoal " & _
            "Union Select NumeroEmpregado, Nome, DescNome From (SELECT NumeroEmpregado, Nome, " & _
            "str(NumeroEmpregado) + ' - ' + Nome As DescNome FROM Pessoal Where " & strSQL & ") As P"
        cboUtenteRefeicao.DataValueField = "Numeroempregado"
        cboUtenteRefeicao.DataTextField = "DescNome"
        cboUtenteRefeicao.DataSource = LigacaoFastOLEDB.FastExecReader(strSQL & " Order By " & strIndex)
        cboUtenteRefeicao.DataBind()
        ' A Pessoal user is always set to their own number. Otherwise an earlier choice is
        ' restored when a nonzero number is passed.
        If permissoes.Pessoal Then
            cboUtenteRefeicao.SelectedValue = login.NumeroEmpregado
        ElseIf lngNumeroEmpregado <> 0 Then
            cboUtenteRefeicao.SelectedValue = lngNumeroEmpregado

        End If
    End Sub

    ''' <summary>
    ''' lblIndex keeps the sort column across postbacks, and each click flips it between Nome and
    ''' NumeroEmpregado. Val of the blank entry is 0, so in that case no selection is restored.
    ''' </summary>
    Protected Sub btnIndex_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        If lblIndex.Text = "Nome" Then
            lblIndex.Text = "NumeroEmpregado"
        Else : lblIndex.Text = "Nome"
        End If
        CarregaComboUtente(lblIndex.Text, Val(cboUtenteRefeicao.SelectedValue))
    End Sub

    ''' <summary>
    ''' Requires an employee and at least one of the two meals. The first insert always runs for
    ''' txtData's date and adds Refeicao and Efectuada only when a meal is chosen. A second insert
    ''' books the next meal as not served. lngRecordsAffected holds the count from the last insert,
    ''' which decides the grid refresh.
    ''' </summary>
    Protected Sub btnConfirmarRefeicao_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCampos As String = ""
        Dim strValores As String = ""
        Dim strSQL As String
        Dim dat As Date
        Dim lngRecordsAffected As Long

        Dim EstadoMarcacoesRefeicao As Integer

        If cboUtenteRefeicao.SelectedValue <> "" And (cboRefeicao.SelectedValue <> "" Or cboProximaRefeicao.SelectedValue <> "") Then
            dat = CDate(txtData.Text)

            strCampos = "NumeroEmpregado, TipoRefeicao, Data, DataHora"
            strValores = strValores & CLng(cboUtenteRefeicao.SelectedValue) & ", " & CLng(cboTipoRefeicao.SelectedValue) & ", '" & Format(dat, "yyyy-MM-dd") & "', '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "'"

            If cboRefeicao.SelectedValue <> "" Then
                ' Booking mode stores Efectuada 0, meaning booked. Serving mode stores -1,
                ' recording the meal as eaten.
                If lblMarcacoes.Text = "1" Then
                    EstadoMarcacoesRefeicao = 0
                Else
                    EstadoMarcacoesRefeicao = -1
                End If
                strCampos = strCampos & ", Refeicao, Efectuada"
                strValores = strValores & ", " & CLng(cboRefeicao.SelectedValue) & ", " & EstadoMarcacoesRefeicao
            End If

            strSQL = "Insert Into RefeicoesUtente(" & strCampos & ") Values(" & strValores & ")"
            lngRecordsAffected = LigacaoFastOLEDB.FastExecNonQuery(strSQL)

            If cboProximaRefeicao.SelectedValue <> "" Then
                strCampos = "NumeroEmpregado, TipoRefeicao, Data, DataHora, Refeicao, Efectuada"
                strValores = CLng(cboUtenteRefeicao.SelectedValue) & ", " & CLng(cboTipoRefeicao.SelectedValue) & ", '" & Format(CDate(txtDataProximaRefeicao.Text), "yyyy-MM-dd") & "', '" & _
                    Format(Now, "yyyy-MM-dd HH:mm:ss") & "', " & CLng(cboProximaRefeicao.SelectedValue) & ", 0"

                strSQL = "Insert Into RefeicoesUtente(" & strCampos & ") Values(" & strValores & ")"
                lngRecordsAffected = LigacaoFastOLEDB.FastExecNonQuery(strSQL)
            End If

            If lngRecordsAffected > 0 Then
                CarregaGrelhaRefeicoesUtente(lblMarcacoes.Text = "1")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills a dropdown inside a grid row with every meal type, cutting descriptions to 40
    ''' characters. The Items.Count check stops the items being appended again on postbacks, when
    ''' view state has already restored them.
    ''' </summary>
    Protected Sub dropTipoRefeicao_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim tblrefeicao As New System.Data.DataTable
        Dim strSQL As String

        Try
            lblMsg.Visible = False
            If CType(sender, DropDownList).Items.Count = 0 Then

                Dim index As Integer

                strSQL = "SELECT FixaTipoRefeicao.TipoRefeicao, FixaTipoRefeicao.Descricao, " & _
"FixaTipoRefeicao.Activo FROM FixaTipoRefeicao"

                tblrefeicao = LigacaoFastOLEDB.FastExecReader(strSQL)
                For index = 0 To tblrefeicao.Rows.Count - 1
                    CType(sender, DropDownList).Items.Add(New ListItem(Microsoft.VisualBasic.Left(tblrefeicao.Rows(index).Item("Descricao"), 40), "" & tblrefeicao.Rows(index).Item("TipoRefeicao")))
                Next
            End If

        Catch ex As Exception
            lblMsg.Text = ex.Message
            lblMsg.Visible = True

        End Try

    End Sub


    ''' <summary>
    ''' sender.parent.parent climbs from the dropdown through its cell to the GridViewRow, whose
    ''' cell 1 holds the meal code. An empty choice stores Null, which CarregaComboRefeicao treats
    ''' as a meal offered for every type.
    ''' </summary>
    Protected Sub dropTipoRefeicao_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim linha As GridViewRow
        Dim igrIndice As Integer
        Dim strSQL As String
        Dim intTipoRefeicao As Integer

        linha = sender.parent.parent
        igrIndice = CInt(linha.Cells(1).Text)

        If CType(linha.Cells(0).FindControl("dropTipoRefeicao"), DropDownList).SelectedValue <> "" Then

            intTipoRefeicao = CInt((CType(linha.Cells(0).FindControl("dropTipoRefeicao"), DropDownList).SelectedValue))
            strSQL = "UPDATE Refeicoes SET Refeicoes.TipoRefeicao=" & intTipoRefeicao & " WHERE Refeicoes.Refeicao = " & igrIndice

            LigacaoFastOLEDB.FastExecNonQuery(strSQL)
        Else
            strSQL = "UPDATE Refeicoes SET Refeicoes.TipoRefeicao=Null WHERE Refeicoes.Refeicao = " & igrIndice

            LigacaoFastOLEDB.FastExecNonQuery(strSQL)
        End If


    End Sub

    ''' <summary>
    ''' Cell 9 of the row holds the type code. Checked stores -1, the flag lerTipoRefeicao gives the
    ''' current type, so a checked type also appears in the serving-mode list until lerTipoRefeicao
    ''' next rewrites the flags.
    ''' </summary>
    Protected Sub chkTipoRefeicaoActivo_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim blnActivo As Boolean
        Dim linha As GridViewRow
        Dim igrIndice As Integer

        linha = sender.parent.parent
        igrIndice = linha.Cells(9).Text

        blnActivo = sender.FindControl("chkTipoRefeicaoActivo").Checked

        LigacaoFastOLEDB.FastExecNonQuery("UPDATE FixaTipoRefeicao SET FixaTipoRefeicao.Activo=" & IIf(blnActivo, -1, 0) & " WHERE FixaTipoRefeicao.TipoRefeicao =" & igrIndice)
        CarregaGrelhaTabelasAuxiliares()
    End Sub

    Protected Sub lnkCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CancelarEdicao()
    End Sub

    ''' <summary>
    ''' A booking is identified by employee (cell 1) and its DataHora timestamp (cell 8), which
    ''' FormataStrData wraps in single quotes. -1 marks it cancelled and 0 restores it. Afterwards
    ''' grdDadosOpcoesFiltros is rebound.
    ''' </summary>
    Protected Sub chkRefeicoesAnular_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strSQL As String
        Dim blnAnular As Boolean
        Dim linha As GridViewRow
        Dim NumeroEmpregado As Long
        Dim strDataHora As String
        Dim strAspas As String = "'"

        linha = sender.parent.parent
        NumeroEmpregado = CLng(linha.Cells(1).Text)
        strDataHora = FuncoesWeb.FormataStrData(linha.Cells(8).Text, strAspas)

        blnAnular = sender.FindControl("chkRefeicoesAnular").Checked

        strSQL = "UPDATE RefeicoesUtente SET RefeicoesUtente.Anulada=" & IIf(blnAnular, -1, 0) & _
            " WHERE RefeicoesUtente.NumeroEmpregado=" & NumeroEmpregado & " And RefeicoesUtente.DataHora=" & strDataHora

        LigacaoFastOLEDB.FastExecNonQuery(strSQL)
        CarregaGrelhaOpcoesFiltros()
    End Sub

    ''' <summary>
    ''' One handler serves both modes and reads cells by fixed index, so the column order in
    ''' CarregaGrelhaRefeicoesUtente's queries must not change.
    ''' </summary>
    Protected Sub grdDadosRefeicoes_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs)
        Try
            If e.Row.RowType = DataControlRowType.Header Then

            End If

            If e.Row.RowType = DataControlRowType.DataRow Then
                e.Row.Cells(3).Text = Format(CDate(e.Row.Cells(3).Text.Replace("&nbsp;", "")), "dd-MM-yyyy")

                Dim strAnular As String
                strAnular = e.Row.Cells(9).Text

                ' Only the exact text "True" checks the box. Any other rendering of Anulada leaves
                ' it unchecked.
                Dim blnAnularRefeicao As Boolean = (strAnular = "True")
                CType(e.Row.Cells(0).FindControl("chkRefeicoesAnular"), CheckBox).Checked = blnAnularRefeicao

            End If

            If e.Row.RowType = DataControlRowType.Header Or e.Row.RowType = DataControlRowType.DataRow Then
                ' Booking mode hides cell 5, and serving mode hides cells 3 and 6. Cells 7 to 9
                ' are hidden in both modes, although chkRefeicoesAnular_Clicked still reads cell
                ' 8.
                If lblMarcacoes.Text = "1" Then
                    e.Row.Cells(5).Visible = False
                Else
                    e.Row.Cells(3).Visible = False
                    e.Row.Cells(6).Visible = False
                End If

                e.Row.Cells(7).Visible = False
                e.Row.Cells(8).Visible = False
                e.Row.Cells(9).Visible = False
            End If

        Catch ex As Exception
            lblMsg.ForeColor = Drawing.Color.Red
            lblMsg.Text = "Erro: " & ex.Message
            lblMsg.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Moves the date earlier only while it is later than Now. Because Now includes the time,
    ''' today's date (at midnight) is already earlier and stays put. Example: at 14:00 on the 10th,
    ''' a date of the 10th does not move, but one of the 12th does.
    ''' </summary>
    Protected Sub btnDiaMenosDia1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim dat As Date
        dat = CDate(txtData.Text)
        If dat > Now Then
            dat = ProximoDiaUtil(dat, True)
            txtData.Text = Format(dat, "dd-MM-yyyy")
        End If
    End Sub

    Protected Sub btnDiaMaisDia1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim dat As Date
        dat = CDate(txtData.Text)
        dat = ProximoDiaUtil(dat, False)
        txtData.Text = Format(dat, "dd-MM-yyyy")
    End Sub

    ''' <summary>
    ''' Reads the stored next-meal date, using Now when it is absent. If the stored date is still in
    ''' the future, the result is ProximoDiaUtil of one week from now; otherwise it is
    ''' ProximoDiaUtil of now. The result is written back, so the next call starts from the new
    ''' value.
    ''' </summary>
    Public Function InicializarDataProximaRefeicao() As Date
        Dim dat As Date
        dat = CDate(FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "DataProximaRefeicao", "Codigo=1", Now))

        If dat > Now Then
            InicializarDataProximaRefeicao = ProximoDiaUtil(DateAdd(DateInterval.Day, 7, Now()), False)
        Else
            InicializarDataProximaRefeicao = ProximoDiaUtil(Now(), False)
        End If
        FuncoesWeb.AlteraCampoTabela("sisConfiguracaoGeral", "DataProximaRefeicao", InicializarDataProximaRefeicao, "Codigo=1")
    End Function

    ''' <summary>
    ''' If the stored date is later than Now+7, the result is ProximoDiaUtil(Now+7); anything else
    ''' gives ProximoDiaUtil(Now). Example: a date stored 20 days ahead yields the result computed
    ''' from one week out. The value is saved as a quoted 'yyyy-MM-dd HH:mm' string, which keeps the
    ''' time of Now. On error the function returns Nothing, the minimum Date.
    ''' </summary>
    Public Function dataProximaRefeicao() As Date
        On Error GoTo Fim
        Dim dat As Date
        dat = CDate(FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "DataProximaRefeicao", "Codigo=1", Now))
        If dat > DateAdd(DateInterval.Day, 7, Now()) Then
            dat = ProximoDiaUtil(DateAdd(DateInterval.Day, 7, Now()), False)
        Else
            dat = ProximoDiaUtil(Now(), False)
        End If
        FuncoesWeb.AlteraCampoTabela("sisConfiguracaoGeral", "DataProximaRefeicao", "'" & Format(dat, "yyyy-MM-dd HH:mm") & "'", "Codigo=1")
        Return dat

Fim:
        dataProximaRefeicao = Nothing
    End Function

    ''' <summary>
    ''' On every load, a date earlier than Now, including today at midnight, is replaced with the
    ''' current date, so the date box never holds a past day.
    ''' </summary>
    Protected Sub txtData_Load(sender As Object, e As System.EventArgs)
        If txtData.Text <> "" Then
            Dim dat As Date
            dat = CDate(txtData.Text)
            If dat < Now Then
                dat = Now()
                txtData.Text = Format(dat, "dd-MM-yyyy")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts from the type currently flagged -1, then overrides it by hour, with each later test
    ''' winning. From 15:00 it picks type 3 if 'Jantar' is active. Before 15:00 it picks 2 if
    ''' 'Almoço' is active, and before 10:00 it picks 1 if 'Pequeno Almoço' is active. Example: at
    ''' 08:30 with all three active, 2 is chosen and then replaced by 1. Activity is looked up by
    ''' description, but the codes 1 to 3 are fixed. Resume Next skips any failing read.
    ''' </summary>
    Public Function lerTipoRefeicao() As Integer
        On Error Resume Next
        Dim intTipoRefeicao As Integer

        intTipoRefeicao = FuncoesWeb.LerCampoTabela("FixaTipoRefeicao", "TipoRefeicao", "Activo = -1", "")

        If Hour(Now) >= 15 And intTipoRefeicao <> 3 Then
            intTipoRefeicao = IIf(FuncoesWeb.LerCampoTabela("FixaTipoRefeicao", "Activo", "Descricao = 'Jantar'", "") <> 0, _
                            3, intTipoRefeicao)
        End If

        If Hour(Now) < 15 And intTipoRefeicao <> 2 Then
            intTipoRefeicao = IIf(FuncoesWeb.LerCampoTabela("FixaTipoRefeicao", "Activo", "Descricao = 'Almoço'", "") <> 0, _
                            2, intTipoRefeicao)
        End If

        If Hour(Now) < 10 And intTipoRefeicao <> 1 Then
            intTipoRefeicao = IIf(FuncoesWeb.LerCampoTabela("FixaTipoRefeicao", "Activo", "Descricao = 'Pequeno Almoço'", "") <> 0, _
               1, intTipoRefeicao)
        End If

        Dim strSQL As String
        ' When no type is found, the flags are left untouched and 0 is returned.
        If intTipoRefeicao = 0 Then Return intTipoRefeicao
        ' Sets every nonzero flag to 1, then flags the chosen type -1, so only that type holds -1
        ' afterwards, even if it had been 0.
        strSQL = "UPDATE FixaTipoRefeicao SET Activo = 1 Where FixaTipoRefeicao.Activo <> 0"
        LigacaoFastOLEDB.FastExecNonQuery(strSQL)

        strSQL = "UPDATE FixaTipoRefeicao SET Activo = -1 " & _
           "Where  FixaTipoRefeicao.TipoRefeicao=" & intTipoRefeicao

        LigacaoFastOLEDB.FastExecNonQuery(strSQL)

        Return intTipoRefeicao

    End Function

    Protected Sub cboTipoRefeicao_SelectedIndexChanged(sender As Object, e As System.EventArgs)

        CarregaGrelhaRefeicoesUtente(lblMarcacoes.Text = "1")
    End Sub


#End Region


End Class
