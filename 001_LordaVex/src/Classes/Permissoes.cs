using System;
using System.Data;

namespace LordaVex.Classes
{
    /// <summary>
    /// The rights of the signed-in employee on a menu option, from sisPermissoes.
    /// </summary>
    public class Permissoes
    {
        public login Login { get; set; }

        public bool Executar { get; private set; }
        public bool Alterar { get; private set; }
        /// <summary>Only the employee's own records.</summary>
        public bool Pessoal { get; private set; }
        public bool NotPessoal { get; private set; }

        /// <summary>
        /// Reads the rights on intOpcao and returns the one strAccao names: "" Executar, "Ler" or
        /// "Alterar". The check of the option itself ("") also sets the properties.
        /// </summary>
        public bool VerificaPermissao(int intOpcao, string strAccao)
        {
            DataTable rs = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader(
                "SELECT Executar, Ler, Alterar, Pessoal, NotPessoal FROM sisPermissoes WHERE NumeroEmpregado=? AND OpcaoMenu=?",
                Login.NumeroEmpregado, intOpcao);
            DataRow linha = rs.Rows.Count > 0 ? rs.Rows[0] : null;
            Func<string, bool> direito = campo => linha != null && Convert.ToInt32(linha[campo]) != 0;

            if (strAccao == "")
            {
                Executar = direito("Executar");
                Alterar = direito("Alterar");
                Pessoal = direito("Pessoal");
                NotPessoal = direito("NotPessoal");
            }
            return direito(strAccao == "" ? "Executar" : strAccao);
        }
    }
}
