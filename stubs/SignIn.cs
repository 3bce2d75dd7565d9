// Stand-in for the site's login screen, which is not in these files: it takes an employee number
// (no password), keeps it in Session("NumeroEmpregado"), where LordaVex.Classes.login reads it, and
// goes on to the page asked for (ReturnUrl). web.config serves it as login.ashx, and registers
// SignInModule, which sends a page request with no one signed in to it.
using System;
using System.Web;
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
                context.Response.Redirect(context.Request.QueryString["ReturnUrl"] ?? "login.ashx", false);
                return;
            }
            context.Response.ContentType = "text/html";
            context.Response.Write("<html><body><form method='post'>Número de empregado: <input name='NumeroEmpregado' />"
                + " <input type='submit' value='Entrar' /></form></body></html>");
        }
    }

    public sealed class SignInModule : IHttpModule
    {
        public void Init(HttpApplication application)
        {
            application.PostAcquireRequestState += delegate
            {
                HttpContext context = application.Context;
                if (context.Session != null && context.Session["NumeroEmpregado"] == null && !(context.Handler is SignIn))
                    context.Response.Redirect("~/login.ashx?ReturnUrl=" + HttpUtility.UrlEncode(context.Request.RawUrl));
            };
        }

        public void Dispose() { }
    }
}
