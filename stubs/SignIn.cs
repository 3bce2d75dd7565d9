// Stand-in for the site's login screen, which is not in these files: it takes an employee number
// (no password), keeps it in Session("NumeroEmpregado"), where LordaVex.Classes.login reads it, and
// goes on to the page asked for (ReturnUrl). web.config serves it as login.ashx.
using System;
using System.Web;
using System.Web.Security;
using System.Web.SessionState;

namespace Stubs
{
    public sealed class SignIn : IHttpHandler, IRequiresSessionState
    {
        public bool IsReusable { get { return true; } }

        public void ProcessRequest(HttpContext context)
        {
            long numero;
            if (context.Request.HttpMethod == "POST" && long.TryParse(context.Request.Form["NumeroEmpregado"], out numero))
            {
                context.Session["NumeroEmpregado"] = numero;
                FormsAuthentication.RedirectFromLoginPage(numero.ToString(), false);
                return;
            }
            context.Response.ContentType = "text/html";
            context.Response.Write("<html><body><form method='post'>Número de empregado: <input name='NumeroEmpregado' />"
                + " <input type='submit' value='Entrar' /></form></body></html>");
        }
    }
}
