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
            DataTable rsPermissoes = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader(
                "SELECT Executar, Ler, Alterar, Pessoal, NotPessoal FROM sisPermissoes WHERE NumeroEmpregado=? AND OpcaoMenu=?",
                Login.NumeroEmpregado, intOpcao);
            DataRow rsLinha = rsPermissoes.Rows.Count > 0 ? rsPermissoes.Rows[0] : null;

            if (strAccao == "")
            {
                Executar = Direito(rsLinha, "Executar");
                Alterar = Direito(rsLinha, "Alterar");
                Pessoal = Direito(rsLinha, "Pessoal");
                NotPessoal = Direito(rsLinha, "NotPessoal");
            }
            return Direito(rsLinha, strAccao == "" ? "Executar" : strAccao);
        }

        /// <summary>Whether the field strCampo of rsLinha grants the right; no row grants none.</summary>
        private static bool Direito(DataRow rsLinha, string strCampo)
        {
            return rsLinha != null && Convert.ToInt32(rsLinha[strCampo]) != 0;
        }
    }
}
