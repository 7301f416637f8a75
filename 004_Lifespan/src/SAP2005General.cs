using System.Collections.Generic;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using RdSAP983Calculation;

namespace Lifespan
{
    /// <summary>
    /// Helpers shared by the RdSAP screens: filling and locking their drop-down lists, enabling a
    /// field together with its label, and the number and message rules of the RdSAP 9.83 library
    /// (002), to which those rules are handed on.
    /// </summary>
    public static class SAP2005General
    {
        public const string NotApplicable = "Not Applicable";

        private static readonly GeneralFunctions general = new GeneralFunctions();

        // The text each list held before a refill, kept until RestoreCBText puts it back.
        private static readonly Dictionary<ComboBox, string> savedText = new Dictionary<ComboBox, string>();

        public static string GetSapVersion() { return SAP2005Calculations.SAP_VERSION; }
        public static string GetSapSystem() { return SAP2005Calculations.SAP_SYSTEM_EXISTING; }

        public static void StopMessage(string strMessage) { general.StopMessage(strMessage); }
        public static void InfoMessage(string strMessage) { general.InfoMessage(strMessage); }
        public static void ShowHourglass(bool fShow) { general.ShowHourglass(fShow); }
        public static bool Contains(string strSearch, string strSought) { return general.Contains(strSearch, strSought); }
        public static string NullToZLS(object objValue) { return general.NullToZLS(objValue); }

        /// <summary>Digits and one decimal point; "0" passes only with fAllowZero.</summary>
        public static bool IsValidNumber(string strValue, bool fAllowZero = false)
        {
            return general.IsValidNumber(strValue, null, fAllowZero);
        }

        /// <summary>A number (zero allowed) from strMinimum to strMaximum inclusive.</summary>
        public static bool IsValidNumber(string strValue, string strMinimum, string strMaximum)
        {
            if (!general.IsValidNumber(strValue, null, true)) return false;
            double dblValue = Conversion.Val(strValue);
            return dblValue >= Conversion.Val(strMinimum) && dblValue <= Conversion.Val(strMaximum);
        }

        /// <summary>Replaces the choices of the list and lets the user choose again.</summary>
        public static void FillListPA<T>(ref T cb, params string[] aItems) where T : ComboBox
        {
            cb.BeginUpdate();
            cb.Items.Clear();
            cb.Items.AddRange(aItems);
            cb.EndUpdate();
            cb.Enabled = true;
        }

        /// <summary>As FillListPA, for a list that may not apply: "Not Applicable" comes first.</summary>
        public static void FillListPA2<T>(ref T cb, params string[] aItems) where T : ComboBox
        {
            FillListPA(ref cb, aItems);
            cb.Items.Insert(0, NotApplicable);
        }

        /// <summary>The list holds and shows the one value given, and can't be changed.</summary>
        public static void MakeListNonSelectable<T>(ref T cb, string strValue) where T : ComboBox
        {
            cb.Items.Clear();
            cb.Items.Add(strValue);
            cb.SelectedIndex = 0;
            cb.Enabled = false;
        }

        public static void MakeListNA<T>(ref T cb) where T : ComboBox
        {
            MakeListNonSelectable(ref cb, NotApplicable);
        }

        /// <summary>The forms that pass the list's label keep the label enabled with the list.</summary>
        public static void MakeListNA<T, L>(ref T cb, ref L lbl) where T : ComboBox where L : Control
        {
            MakeListNA(ref cb);
            lbl.Enabled = cb.Enabled;
        }

        public static void MakeListNonSelectable<T, L>(ref T cb, string strValue, ref L lbl) where T : ComboBox where L : Control
        {
            MakeListNonSelectable(ref cb, strValue);
            lbl.Enabled = cb.Enabled;
        }

        /// <summary>Empties the list and its text; the list keeps its enabled state.</summary>
        public static void ClearList<T>(ref T cb) where T : ComboBox
        {
            cb.Items.Clear();
            cb.Text = "";
        }

        public static void ClearList<T, L>(ref T cb, ref L lbl) where T : ComboBox where L : Control
        {
            ClearList(ref cb);
            lbl.Enabled = cb.Enabled;
        }

        public static void SaveCBText(ComboBox cb) { savedText[cb] = cb.Text; }

        /// <summary>Puts back the text saved by SaveCBText when the list still offers it.</summary>
        public static void RestoreCBText<T>(ref T cb) where T : ComboBox
        {
            string strText;
            if (savedText.TryGetValue(cb, out strText)) SetCBText(ref cb, strText);
        }

        /// <summary>Selects the entry with this text; a text the list doesn't hold leaves it unselected.</summary>
        public static void SetCBText<T>(ref T cb, string strText) where T : ComboBox
        {
            cb.SelectedIndex = cb.FindStringExact(strText ?? "");
        }

        public static void EnableTB<T>(ref T tb, bool fEnable) where T : Control { tb.Enabled = fEnable; }
        public static void EnableCB<T>(ref T cb, bool fEnable) where T : Control { cb.Enabled = fEnable; }
        public static void EnableChk<T>(ref T chk, bool fEnable) where T : Control { chk.Enabled = fEnable; }

        public static void EnableTB<T, L>(ref T tb, bool fEnable, ref L lbl) where T : Control where L : Control { tb.Enabled = fEnable; lbl.Enabled = fEnable; }
        public static void EnableCB<T, L>(ref T cb, bool fEnable, ref L lbl) where T : Control where L : Control { cb.Enabled = fEnable; lbl.Enabled = fEnable; }
        public static void EnableChk<T, L>(ref T chk, bool fEnable, ref L lbl) where T : Control where L : Control { chk.Enabled = fEnable; lbl.Enabled = fEnable; }
    }
}
