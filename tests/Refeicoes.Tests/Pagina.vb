Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports LordaVex.DAL.OLEDB

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Refeicoes.aspx on the test site (run.sh test) as a browser signed in as one employee sees it; the test database.</summary>
Public Class Pagina
    Public Shared ReadOnly Url As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8081/")
    Private ReadOnly cliente As HttpClient
    Public Html As String

    Public Shared Sub Sql(ByVal strSQL As String, ByVal ParamArray valores() As Object)
        LigacaoFastOLEDB.FastExecNonQuery(strSQL, valores)
    End Sub

    Public Shared Function Valor(ByVal strSQL As String, ByVal ParamArray valores() As Object) As Object
        Return LigacaoFastOLEDB.FastExecScalar(strSQL, valores)
    End Function

    ''' <summary>Signs in through the stand-in as employee numero, which goes on to the page (with the query string consulta).</summary>
    Public Sub New(ByVal numero As Long, Optional ByVal consulta As String = "")
        cliente = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {.BaseAddress = New Uri(Url)}
        Ler(cliente.PostAsync("login.ashx?ReturnUrl=" & Uri.EscapeDataString("/Refeicoes.aspx" & consulta), New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"NumeroEmpregado", CStr(numero)}})).Result)
    End Sub

    Private Sub Ler(ByVal resposta As HttpResponseMessage)
        Html = resposta.Content.ReadAsStringAsync().Result
        Assert.True(resposta.IsSuccessStatusCode, Html)
    End Sub

    Private Shared Function Atributos(ByVal tag As String) As Dictionary(Of String, String)
        Dim a As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(tag, "(\w+)=""([^""]*)""")
            a(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return a
    End Function

    ''' <summary>The form's fields as a browser posts them.</summary>
    Public Function Campos() As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\s[^>]*>")
            Dim a = Atributos(m.Value)
            Dim tipo = If(a.ContainsKey("type"), a("type"), "text")
            If a.ContainsKey("name") AndAlso (tipo = "text" OrElse tipo = "hidden" OrElse a.ContainsKey("checked")) Then
                f(a("name")) = If(a.ContainsKey("value"), a("value"), If(tipo = "text", "", "on"))
            End If
        Next
        For Each m As Match In Regex.Matches(Html, "<select[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim opcoes = Regex.Matches(m.Groups(2).Value, "<option( selected=""selected"")? value=""([^""]*)""")
            For Each o As Match In opcoes
                If o.Groups(1).Success OrElse Not f.ContainsKey(m.Groups(1).Value) Then f(m.Groups(1).Value) = WebUtility.HtmlDecode(o.Groups(2).Value)
            Next
        Next
        Return f
    End Function

    ''' <summary>Posts the form back to its action, alteracoes set ("name=value"; "name=" leaves it out).</summary>
    Private Sub Enviar(ByVal extra As Dictionary(Of String, String), ByVal alteracoes() As String)
        Dim f = Campos()
        For Each alteracao In alteracoes
            Dim par = alteracao.Split({"="c}, 2)
            If par(1) = "" Then f.Remove(par(0)) Else f(par(0)) = par(1)
        Next
        For Each par In extra
            f(par.Key) = par.Value
        Next
        Ler(cliente.PostAsync(WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value), New FormUrlEncodedContent(f)).Result)
    End Sub

    ''' <summary>Clicks the ImageButton nome.</summary>
    Public Sub Clicar(ByVal nome As String, ByVal ParamArray alteracoes() As String)
        Enviar(New Dictionary(Of String, String) From {{nome & ".x", "1"}, {nome & ".y", "1"}}, alteracoes)
    End Sub

    ''' <summary>Posts back as the control nome does by itself (AutoPostBack, pager).</summary>
    Public Sub Evento(ByVal nome As String, ByVal ParamArray alteracoes() As String)
        Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", nome}}, alteracoes)
    End Sub

    ''' <summary>The name of the control controlo in the grid row that shows texto.</summary>

    Public Function NaLinha(ByVal texto As String, ByVal controlo As String) As String
        For Each linha In Html.Split({"<tr"}, StringSplitOptions.None)
            Dim m = Regex.Match(linha, "name=""([^""]*\$" & controlo & ")""")
            If m.Success AndAlso linha.Contains(texto) Then Return m.Groups(1).Value
        Next
        Throw New Xunit.Sdk.XunitException(texto & " is in no row with " & controlo)
    End Function
End Class
