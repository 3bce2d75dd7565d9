using System;
using System.Web;

namespace LordaVex.Classes
{
    /// <summary>
    /// The signed-in user, whose employee number the sign-in keeps in Session("NumeroEmpregado").
    /// </summary>
    public class login
    {
        /// <summary>The signed-in employee, 0 when nobody signed in.</summary>
        public long NumeroEmpregado { get; private set; }

        public void getLogin(string strUtilizador)
        {
            NumeroEmpregado = Convert.ToInt64(HttpContext.Current.Session["NumeroEmpregado"]);
        }
    }
}
