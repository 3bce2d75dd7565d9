/*
 * Sets up the page's 31 day checkboxes for the current month on the first request. Page_Load
 * numbers each box, hides those past the month's end, and asks LordaVex.FuncoesWeb.ProximoDiaUtil
 * whether each day should be marked. Marked days are passed by their label to ChkDiaCor, which
 * finds the box by its text and sets its font colour. ChkDiaCor depends on Page_Load having
 * already set the box's label.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;
using System.Drawing;
using Microsoft.VisualBasic;

public partial class Horariospessoal : System.Web.UI.Page
{
    /// <summary>
    /// On the first request each day checkbox shows its day number in the current month; days past
    /// the month's end are hidden, and the days that ProximoDiaUtil skips (Saturday, Sunday) show red.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        // Setup runs only on the first request, so later postbacks do not rebuild the labels or
        // colours.
        if (IsPostBack)
            return;
        // All 31 boxes are counted from the first day of the current month, so box n stands for
        // day n.
        DateTime dtInicio = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1);
        for (int intDia = 1; intDia <= 31; intDia++)
        {
            // The cast assumes that controls ChkDia1 to ChkDia31 all exist, since FindControl's
            // result is used directly.
            CheckBox chkDia = (CheckBox)FindControl("ChkDia" + intDia);
            DateTime dtDia = dtInicio.AddDays(intDia - 1);
            chkDia.Text = intDia.ToString();
            // In a 30-day month, box 31 gets the 1st plus 30 days, which is the 1st of the next
            // month, so it is hidden; only the month's own days stay visible.
            chkDia.Visible = dtDia.Month == dtInicio.Month;
            // A visible day is marked when ProximoDiaUtil, given the previous day and false,
            // returns a date other than that day; hidden boxes are never marked.
            if (chkDia.Visible && LordaVex.FuncoesWeb.ProximoDiaUtil(dtDia.AddDays(-1), false) != dtDia)
                ChkDiaCor(chkDia.Text, 255);
        }
    }

    
    /// <summary>
    /// Finds the first box, from 1 to 31, whose text contains strDia and sets its font colour;
    /// lngCor 255 gives red and any other value gives black.
    /// </summary>
    protected void ChkDiaCor(string strDia, long lngCor)
    {
        // Matching is by substring in box order, so it relies on labels already set: for day 12,
        // boxes 1 to 11 hold "1" to "11", none contains "12", and box 12 matches; boxes after the
        // target, whose labels Page_Load has not set yet, are never reached.
        if (Strings.InStr(ChkDia1.Text, strDia, CompareMethod.Binary) != 0)
        {
            // Only the first match is coloured, because each branch is an else-if.
            ChkDia1.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia2.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia2.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia3.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia3.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia4.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia4.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia5.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia5.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia6.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia6.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia7.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia7.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia8.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia8.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia9.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia9.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia10.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia10.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia11.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia11.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia12.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia12.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia13.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia13.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia14.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia14.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia15.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia15.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia16.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia16.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia17.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia17.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia18.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia18.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia19.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia19.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia20.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia20.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia21.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia21.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia22.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia22.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia23.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia23.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia24.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia24.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia25.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia25.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia26.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia26.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia27.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia27.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia28.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia28.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia29.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia29.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia30.Text, strDia, CompareMethod.Binary) != 0)
        {
            ChkDia30.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }
        else if (Strings.InStr(ChkDia31.Text, strDia, CompareMethod.Binary) != 0)
        {
            // If no box text contains strDia, no colour changes.
            ChkDia31.ForeColor = lngCor == 255 ? Color.Red : Color.Black;
        }

    }
}
