/*
 * Keeps a property-survey form consistent with the chosen region, dwelling type and construction
 * age bands. A postcode leaving focus looks up the region, writes it back and calls
 * Region_Changed. Region_Changed saves the current transaction type and the ten wall and roof
 * age-band texts, refills those lists with the region's scheme, and maps each saved text onto the
 * nearest band of that scheme through the matching ChangeAgeBandTo... method. It then calls
 * ChangeScotland, which is also called when the transaction type changes. The dwelling-type
 * handler and AgeBand_Changed enable, disable and refill dependent lists, using helpers from
 * SAP2005General.
 */
namespace Lifespan
{
    using System.Drawing;
    using System.Windows.Forms;

    public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form
    {
        #region Methods

        /// <summary>
        /// Rebuilds the region-dependent lists and maps the old choices onto them. The region must
        /// match one of three exact strings. Any other value, including an empty one after a failed
        /// postcode lookup, skips all three branches and leaves every list as it was. The
        /// roof-extension enabling and ChangeScotland still run in that case.
        /// </summary>
        private void Region_Changed()
        {
            // All eleven texts are read here, before any list is refilled, so the translation
            // below starts from the choices as they stood. strWallAge holds the main roof band,
            // not a wall band.
            string region = null, tranType = null;
            string strMainWall = null, strExtWall1 = null, strExtWall2 = null, strExtWall3 = null, strExtWall4 = null;
            string strWallAge = null, strExtRoof1 = null, strExtRoof2 = null, strExtRoof3 = null, strExtRoof4 = null;

            region = this.RegionTextBox.Text;
            tranType = this.TransactionType.Text;
            strMainWall = this.AgeBandMain.Text;
            strExtWall1 = this.AgeBandExtension.Text;
            strExtWall2 = this.AgeBandExtension2.Text;
            strExtWall3 = this.AgeBandExtension3.Text;
            strExtWall4 = this.AgeBandExtension4.Text;
            strWallAge = this.AgeBandRoof.Text;
            strExtRoof1 = this.AgeBandRoofExtension.Text;
            strExtRoof2 = this.AgeBandRoofExtension2.Text;
            strExtRoof3 = this.AgeBandRoofExtension3.Text;
            strExtRoof4 = this.AgeBandRoofExtension4.Text;

            if (region == "England and Wales")
            {
                // England and Wales offers "Marketed Sale" where Scotland offers "Single Survey".
                // The rest of the five-item transaction list is the same in all three regions.
                SAP2005General.FillListPA(ref this.TransactionType, new string[] { "Marketed Sale", "Non-Marketed Sale", "Rental (Social)", "Rental (Private)", "Not Sale or Rental" });

                // map existing selection
                if (tranType == "Single Survey")
                {
                    tranType = "Marketed Sale";
                }

                this.TransactionType.Text = tranType;

                // The Welsh EPC option is enabled only for England and Wales. Its ticked state is
                // kept here, while the other two regions untick it.
                this.lblWelshEPC.Enabled = true;
                this.WelshEPC.Enabled = true;

                // England and Wales uses eleven bands, A to K. The same list goes to the main wall
                // and to each of the nine extension and roof combos.
                SAP2005General.FillListPA(ref this.AgeBandMain, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension2, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension3, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension4, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoof, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension2, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension3, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension4, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });

                // Each saved band is translated from the Scottish or Northern Irish wording to the
                // same letter in this scheme. Text the switch does not know, such as "Not
                // Applicable", passes through unchanged.
                this.AgeBandMain.Text = ChangeAgeBandToEW(strMainWall);
                this.AgeBandExtension.Text = ChangeAgeBandToEW(strExtWall1);
                this.AgeBandExtension2.Text = ChangeAgeBandToEW(strExtWall2);
                this.AgeBandExtension3.Text = ChangeAgeBandToEW(strExtWall3);
                this.AgeBandExtension4.Text = ChangeAgeBandToEW(strExtWall4);
                this.AgeBandRoof.Text = ChangeAgeBandToEW(strWallAge);
                this.AgeBandRoofExtension.Text = ChangeAgeBandToEW(strExtRoof1);
                this.AgeBandRoofExtension2.Text = ChangeAgeBandToEW(strExtRoof2);
                this.AgeBandRoofExtension3.Text = ChangeAgeBandToEW(strExtRoof3);
                this.AgeBandRoofExtension4.Text = ChangeAgeBandToEW(strExtRoof4);
            }
            else if (region == "Scotland")
            {
                // In Scotland "Single Survey" takes the place of "Marketed Sale", and a saved
                // "Marketed Sale" is renamed to it below.
                SAP2005General.FillListPA(ref this.TransactionType, new string[] { "Single Survey", "Non-Marketed Sale", "Rental (Social)", "Rental (Private)", "Not Sale or Rental" });

                // map existing selection
                if (tranType == "Marketed Sale")
                {
                    tranType = "Single Survey";
                }

                this.TransactionType.Text = tranType;

                // Scotland cannot use the Welsh EPC option, so it is disabled and unticked.
                this.lblWelshEPC.Enabled = false;
                this.WelshEPC.Enabled = false;
                this.WelshEPC.Checked = false;

                // The Scottish scheme also has eleven bands with the same letters, but different
                // year limits, e.g. D is 1950-1964 instead of 1950-1966.
                SAP2005General.FillListPA(ref this.AgeBandMain, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension2, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension3, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension4, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoof, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension2, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension3, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension4, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });

                // Example: a saved "D] 1950-1966" from England and Wales becomes "D] 1950-1964".
                this.AgeBandMain.Text = ChangeAgeBandToScotland(strMainWall);
                this.AgeBandExtension.Text = ChangeAgeBandToScotland(strExtWall1);
                this.AgeBandExtension2.Text = ChangeAgeBandToScotland(strExtWall2);
                this.AgeBandExtension3.Text = ChangeAgeBandToScotland(strExtWall3);
                this.AgeBandExtension4.Text = ChangeAgeBandToScotland(strExtWall4);
                this.AgeBandRoof.Text = ChangeAgeBandToScotland(strWallAge);
                this.AgeBandRoofExtension.Text = ChangeAgeBandToScotland(strExtRoof1);
                this.AgeBandRoofExtension2.Text = ChangeAgeBandToScotland(strExtRoof2);
                this.AgeBandRoofExtension3.Text = ChangeAgeBandToScotland(strExtRoof3);
                this.AgeBandRoofExtension4.Text = ChangeAgeBandToScotland(strExtRoof4);
            }
            else if (region == "Northern Ireland")
            {
                // Northern Ireland uses the same transaction list as England and Wales, so a
                // Scottish "Single Survey" is renamed back to "Marketed Sale".
                SAP2005General.FillListPA(ref this.TransactionType, new string[] { "Marketed Sale", "Non-Marketed Sale", "Rental (Social)", "Rental (Private)", "Not Sale or Rental" });

                // map existing selection
                if (tranType == "Single Survey")
                {
                    tranType = "Marketed Sale";
                }

                this.TransactionType.Text = tranType;

                this.lblWelshEPC.Enabled = false;
                this.WelshEPC.Enabled = false;
                this.WelshEPC.Checked = false;

                SAP2005General.FillListPA(ref this.AgeBandMain, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension2, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension3, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandExtension4, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoof, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension2, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension3, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
                SAP2005General.FillListPA2(ref this.AgeBandRoofExtension4, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });

                // Because the list has no J, ChangeAgeBandToNI folds both J labels into "I]
                // 2000-2006".
                this.AgeBandMain.Text = ChangeAgeBandToNI(strMainWall);
                this.AgeBandExtension.Text = ChangeAgeBandToNI(strExtWall1);
                this.AgeBandExtension2.Text = ChangeAgeBandToNI(strExtWall2);
                this.AgeBandExtension3.Text = ChangeAgeBandToNI(strExtWall3);
                this.AgeBandExtension4.Text = ChangeAgeBandToNI(strExtWall4);
                this.AgeBandRoof.Text = ChangeAgeBandToNI(strWallAge);
                this.AgeBandRoofExtension.Text = ChangeAgeBandToNI(strExtRoof1);
                this.AgeBandRoofExtension2.Text = ChangeAgeBandToNI(strExtRoof2);
                this.AgeBandRoofExtension3.Text = ChangeAgeBandToNI(strExtRoof3);
                this.AgeBandRoofExtension4.Text = ChangeAgeBandToNI(strExtRoof4);
            }

            // Each roof-extension band combo is usable only while its matching wall extension has
            // an age band. The main roof combo is not handled here.
            this.lblAgeBandRoofExtension.Enabled = this.AgeBandExtension.Text != "Not Applicable";
            this.AgeBandRoofExtension.Enabled = this.AgeBandExtension.Text != "Not Applicable";

            this.lblAgeBandRoofExtension2.Enabled = this.AgeBandExtension2.Text != "Not Applicable";
            this.AgeBandRoofExtension2.Enabled = this.AgeBandExtension2.Text != "Not Applicable";

            this.lblAgeBandRoofExtension3.Enabled = this.AgeBandExtension3.Text != "Not Applicable";
            this.AgeBandRoofExtension3.Enabled = this.AgeBandExtension3.Text != "Not Applicable";

            this.lblAgeBandRoofExtension4.Enabled = this.AgeBandExtension4.Text != "Not Applicable";
            this.AgeBandRoofExtension4.Enabled = this.AgeBandExtension4.Text != "Not Applicable";
            // Runs last so that it sees the transaction type and region written above.
            ChangeScotland();
        }

        /// <summary>
        /// Maps a Scottish or Northern Irish band label to the England and Wales label with the
        /// same letter. The first group of cases covers the Scottish wording and the second the
        /// Northern Irish wording. Labels both schemes share, such as "A] Pre 1919" and "C]
        /// 1930-1949", need only one case. Labels already in England and Wales wording, "Not
        /// Applicable", empty text and any other unknown text come back unchanged. Example: "F]
        /// 1978-1985" goes to "F] 1976-1982".
        /// </summary>
        private string ChangeAgeBandToEW(string strAgeBand)
        {
            switch (strAgeBand)
            {
                case "A] Pre 1919":
                    strAgeBand = "A] Pre 1900";
                    break;
                case "B] 1919-1929":
                    strAgeBand = "B] 1900-1929";
                    break;
                case "C] 1930-1949":
                    strAgeBand = "C] 1930-1949";
                    break;
                case "D] 1950-1964":
                    strAgeBand = "D] 1950-1966";
                    break;
                case "E] 1965-1975":
                    strAgeBand = "E] 1967-1975";
                    break;
                case "F] 1976-1983":
                    strAgeBand = "F] 1976-1982";
                    break;
                case "G] 1984-1991":
                    strAgeBand = "G] 1983-1990";
                    break;
                case "H] 1992-1998":
                    strAgeBand = "H] 1991-1995";
                    break;
                case "I] 1999-2002":
                    strAgeBand = "I] 1996-2002";
                    break;
                case "J] 2003-2007":
                    strAgeBand = "J] 2003-2006";
                    break;
                case "K] 2008 Onwards":
                    strAgeBand = "K] 2007 Onwards";
                    break;

                // Northern Irish labels. There is no Northern Irish J, so nothing maps to "J]
                // 2003-2006" from here.
                case "D] 1950-1973":
                    strAgeBand = "D] 1950-1966";
                    break;
                case "E] 1974-1977":
                    strAgeBand = "E] 1967-1975";
                    break;
                case "F] 1978-1985":
                    strAgeBand = "F] 1976-1982";
                    break;
                case "G] 1986-1991":
                    strAgeBand = "G] 1983-1990";
                    break;
                case "H] 1992-1999":
                    strAgeBand = "H] 1991-1995";
                    break;
                case "I] 2000-2006":
                    strAgeBand = "I] 1996-2002";
                    break;
                // Maps to itself, because Northern Ireland and England and Wales share this label.
                case "K] 2007 Onwards":
                    strAgeBand = "K] 2007 Onwards";
                    break;
            }

            return strAgeBand;
        }

        /// <summary>
        /// Maps an England and Wales or Northern Irish band label to the Scottish label with the
        /// same letter. Scottish labels and unknown text come back unchanged. Example: "G]
        /// 1986-1991" from Northern Ireland becomes "G] 1984-1991".
        /// </summary>
        private string ChangeAgeBandToScotland(string strAgeBand)
        {
            switch (strAgeBand)
            {
                case "A] Pre 1900":
                    strAgeBand = "A] Pre 1919";
                    break;
                case "B] 1900-1929":
                    strAgeBand = "B] 1919-1929";
                    break;
                case "C] 1930-1949":
                    strAgeBand = "C] 1930-1949";
                    break;
                case "D] 1950-1966":
                    strAgeBand = "D] 1950-1964";
                    break;
                case "E] 1967-1975":
                    strAgeBand = "E] 1965-1975";
                    break;
                case "F] 1976-1982":
                    strAgeBand = "F] 1976-1983";
                    break;
                case "G] 1983-1990":
                    strAgeBand = "G] 1984-1991";
                    break;
                case "H] 1991-1995":
                    strAgeBand = "H] 1992-1998";
                    break;
                case "I] 1996-2002":
                    strAgeBand = "I] 1999-2002";
                    break;
                case "J] 2003-2006":
                    strAgeBand = "J] 2003-2007";
                    break;
                // This case also covers the Northern Irish K band, which uses the same wording as
                // England and Wales.
                case "K] 2007 Onwards":
                    strAgeBand = "K] 2008 Onwards";
                    break;

                // Northern Irish labels. The first two already match the Scottish wording and are
                // listed only for completeness. No J case is needed because Northern Ireland has
                // no J band.
                case "A] Pre 1919":
                    strAgeBand = "A] Pre 1919";
                    break;
                case "B] 1919-1929":
                    strAgeBand = "B] 1919-1929";
                    break;
                case "D] 1950-1973":
                    strAgeBand = "D] 1950-1964";
                    break;
                case "E] 1974-1977":
                    strAgeBand = "E] 1965-1975";
                    break;
                case "F] 1978-1985":
                    strAgeBand = "F] 1976-1983";
                    break;
                case "G] 1986-1991":
                    strAgeBand = "G] 1984-1991";
                    break;
                case "H] 1992-1999":
                    strAgeBand = "H] 1992-1998";
                    break;
                case "I] 2000-2006":
                    strAgeBand = "I] 1999-2002";
                    break;
            }

            return strAgeBand;
        }

        /// <summary>
        /// Maps an England and Wales or Scottish band label onto the ten-band Northern Irish
        /// scheme. Both J labels become "I] 2000-2006", because that scheme has no J. Example round
        /// trip: "J] 2003-2006" in England and Wales turns into "I] 2000-2006" here and then into
        /// "I] 1996-2002" when switched back. Northern Irish labels and unknown text come back
        /// unchanged.
        /// </summary>
        private string ChangeAgeBandToNI(string strAgeBand)
        {
            switch (strAgeBand)
            {
                case "A] Pre 1900":
                    strAgeBand = "A] Pre 1919";
                    break;
                case "B] 1900-1929":
                    strAgeBand = "B] 1919-1929";
                    break;
                case "C] 1930-1949":
                    strAgeBand = "C] 1930-1949";
                    break;
                case "D] 1950-1966":
                    strAgeBand = "D] 1950-1973";
                    break;
                case "E] 1967-1975":
                    strAgeBand = "E] 1974-1977";
                    break;
                case "F] 1976-1982":
                    strAgeBand = "F] 1978-1985";
                    break;
                case "G] 1983-1990":
                    strAgeBand = "G] 1986-1991";
                    break;
                case "H] 1991-1995":
                    strAgeBand = "H] 1992-1999";
                    break;
                case "I] 1996-2002":
                    strAgeBand = "I] 2000-2006";
                    break;
                // No J band in Northern Ireland, so the nearest earlier band is used.
                case "J] 2003-2006":
                    strAgeBand = "I] 2000-2006";
                    break;
                case "K] 2007 Onwards":
                    strAgeBand = "K] 2007 Onwards";
                    break;

                case "A] Pre 1919":
                    strAgeBand = "A] Pre 1919";
                    break;
                case "B] 1919-1929":
                    strAgeBand = "B] 1919-1929";
                    break;
                case "D] 1950-1964":
                    strAgeBand = "D] 1950-1973";
                    break;
                case "E] 1965-1975":
                    strAgeBand = "E] 1974-1977";
                    break;
                case "F] 1976-1983":
                    strAgeBand = "F] 1978-1985";
                    break;
                case "G] 1984-1991":
                    strAgeBand = "G] 1986-1991";
                    break;
                case "H] 1992-1998":
                    strAgeBand = "H] 1992-1999";
                    break;
                case "I] 1999-2002":
                    strAgeBand = "I] 2000-2006";
                    break;
                case "J] 2003-2007":
                    strAgeBand = "I] 2000-2006";
                    break;
                // Both K labels end up as the Northern Irish "K] 2007 Onwards".
                case "K] 2008 Onwards":
                    strAgeBand = "K] 2007 Onwards";
                    break;
            }

            return strAgeBand;
        }

        /// <summary>
        /// Sets the two Scottish checkboxes from the region and transaction type. Example: Scotland
        /// with "Single Survey" locks both boxes ticked. Any other Scottish transaction type
        /// unlocks them but keeps whatever ticked state they had. Every other region locks them
        /// unticked.
        /// </summary>
        private void ChangeScotland()
        {
            string type = this.TransactionType.Text;

            // This reads the region text box, not a cached value, so it reflects whatever
            // Region_Changed or the postcode lookup last wrote.
            if (this.RegionTextBox.Text == "Scotland")
            {
                if (type == "Single Survey")
                {
                    this.lblScotland.Enabled = false;
                    this.lblScotlandCR.Enabled = false;
                    this.ScotlandCR.Enabled = false;
                    this.ScotlandCR.Checked = true;
                    this.lblScotlandER.Enabled = false;
                    this.ScotlandER.Enabled = false;
                    this.ScotlandER.Checked = true;
                }
                else
                {
                    this.lblScotland.Enabled = true;
                    this.lblScotlandCR.Enabled = true;
                    this.ScotlandCR.Enabled = true;
                    this.lblScotlandER.Enabled = true;
                    this.ScotlandER.Enabled = true;
                }
            }
            else
            {
                this.lblScotland.Enabled = false;
                this.lblScotlandCR.Enabled = false;
                this.ScotlandCR.Enabled = false;
                this.ScotlandCR.Checked = false;
                this.lblScotlandER.Enabled = false;
                this.ScotlandER.Enabled = false;
                this.ScotlandER.Checked = false;
            }
        }

        /// <summary>
        /// Normalises the postcode, resolves its country and sub-region, and rebuilds the
        /// region-dependent lists. The two region values are passed by reference, starting from the
        /// current texts, so FindCountryAndRegion can overwrite them. They are written back before
        /// Region_Changed reads RegionTextBox.
        /// </summary>
        private void Postcode_LostFocus(object sender, System.EventArgs e)
        {
            SAP2005General.ShowHourglass(true);
            // Upper-cases the postcode before the lookup, and the upper-cased text is also what
            // stays in the box.
            this.Postcode.Text = this.Postcode.Text.ToUpperInvariant();

            string region = this.RegionTextBox.Text;
            string region2 = this.Region2.Text;
            FindCountryAndRegion(this.Postcode.Text, ref region, ref region2);
            this.RegionTextBox.Text = region; this.Region2.Text = region2;

            // The busy cursor is switched off before any warning, so the message box is not shown
            // with the hourglass up. An empty region or sub-region after the lookup is treated as
            // an unknown postcode.
            this.Region_Changed(); SAP2005General.ShowHourglass(false);
            if (this.RegionTextBox.Text == string.Empty || this.Region2.Text == string.Empty)
            {
                SAP2005General.StopMessage("Invalid Postcode.  Regional Data Not Found.");
            }
        }

        /// <summary>
        /// Only the Scottish checkboxes depend on the transaction type, so nothing else is
        /// recomputed.
        /// </summary>
        private void TransactionType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            this.ChangeScotland();
        }

        /// <summary>
        /// EnableControls runs first, and the branches below then override the controls that depend
        /// on the dwelling type. Houses and bungalows have no flat position or block details. Flats
        /// and maisonettes get a position list, a fixed internal dimension type and editable block
        /// fields. Any other text clears both subtype lists.
        /// </summary>
        private void DwellingType1_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            this.EnableControls();

            if (this.DwellingType1.Text == "House" || this.DwellingType1.Text == "Bungalow")
            {
                this.lblDwellingType2.Enabled = true;
                SAP2005General.FillListPA(ref this.DwellingType2, new string[] { "Detached", "Semi-Detached", "Mid-Terrace", "End-Terrace", "Enclosed Mid-Terrace", "Enclosed End-Terrace" });

                // A house or bungalow has no floor position, so the third dwelling-type list is
                // marked not applicable.
                SAP2005General.MakeListNA(ref this.DwellingType3, ref this.lblDwellingType3);

                // The default storey count is filled in only when the box is empty, so a value the
                // user entered is kept.
                if (this.NoOfStoreys.Text == "") this.NoOfStoreys.Text = "2";

                SAP2005General.FillListPA(ref this.DimensionType, new string[] { "Internal", "External" });

                // Block corridor and floor details apply only to flats and maisonettes. Here they
                // are locked, and the numeric block fields are set to "0".
                SAP2005General.MakeListNonSelectable(ref this.BlockCorridorType, "Not Applicable");
                SAP2005General.EnableTB(ref this.BlockWallLength, false); this.BlockWallLength.Text = "0";
                SAP2005General.EnableCB(ref this.BlockFloorLevel, false); this.BlockFloorLevel.Text = "0";
                SAP2005General.EnableCB(ref this.BlockNoOfStoreys, false); this.BlockNoOfStoreys.Text = "0";
                SAP2005General.MakeListNonSelectable(ref this.BlockFloorType, "Not Applicable");
            }
            else if (this.DwellingType1.Text == "Flat" || this.DwellingType1.Text == "Maisonette")
            {
                this.lblDwellingType2.Enabled = true;
                SAP2005General.FillListPA(ref this.DwellingType2, new string[] { "Detached", "Semi-Detached", "Mid-Terrace", "End-Terrace", "Enclosed Mid-Terrace", "Enclosed End-Terrace" });
                this.lblDwellingType3.Enabled = true;

                // The same third list serves both types, and only its label wording changes.
                if (this.DwellingType1.Text == "Flat")
                {
                    this.lblDwellingType3.Text = "Flat Position :";
                }
                else
                {
                    this.lblDwellingType3.Text = "Maisonette Position :";
                }

                SAP2005General.FillListPA(ref this.DwellingType3, new string[] { "Basement", "Ground-Floor", "Mid-Floor", "Top-Floor" });
                // A flat or maisonette defaults to one storey, again only when no count was
                // entered.
                if (this.NoOfStoreys.Text == "") this.NoOfStoreys.Text = "1";

                // Flats and maisonettes allow only internal dimensions, so the list is locked to
                // "Internal".
                SAP2005General.MakeListNonSelectable(ref this.DimensionType, "Internal");

                SAP2005General.FillListPA(ref this.BlockCorridorType, new string[] { "No Corridor", "Heated Corridor", "Unheated Corridor" });
                SAP2005General.EnableTB(ref this.BlockWallLength, true);
                SAP2005General.EnableCB(ref this.BlockFloorLevel, true);
                SAP2005General.EnableCB(ref this.BlockNoOfStoreys, true);
                SAP2005General.FillListPA(ref this.BlockFloorType, new string[] { "Above Heated Space", "Above Partially Heated Space", "Above Unheated Space", "Fully Exposed", "Ground Floor" });
            }
            else
            {
                // For any other dwelling type both subtype lists are emptied. The dimension and
                // block fields keep whatever state the previous selection left.
                this.lblDwellingType2.Enabled = false;
                SAP2005General.ClearList(ref this.DwellingType2);

                this.lblDwellingType3.Enabled = false;
                SAP2005General.ClearList(ref this.DwellingType3);
            }
        }

        private void CopyNoOfRooms_Click(object sender, System.EventArgs e)
        {
            // Copies the text as it is, so an empty or non-numeric room count is copied too.
            this.NoOfHeatedRooms.Text = this.NoOfRooms.Text;
        }

        /// <summary>
        /// Applies one building part's age band to that part's storeys, construction, floor, roof
        /// band and roof-area controls. The controls are passed in so that one method can serve the
        /// main dwelling and each extension. Only the age-band combo is read, so it alone is passed
        /// by value.
        /// </summary>
        private void AgeBand_Changed(ComboBox cbAgeBand, ref Label lblNoOfStoreys, ref ComboBox cbNoOfStoreys, ref Label lblWallConstruction, ref ComboBox cbWallConstruction, ref Label lblGroundFloorType, ref ComboBox cbGroundFloorType, ref Label lblRoofConstruction, ref ComboBox cbRoofConstruction, ref Label lblAgeBandRoof, ref ComboBox cbAgeBandRoof, ref Label lblRoofFloorArea, ref TextBox tbRoofFloorArea)
        {
            // A part with no age band does not exist. All its dependent inputs are locked, and the
            // storeys and roof area are set to zero.
            if (cbAgeBand.Text == "Not Applicable")
            {
                lblNoOfStoreys.Enabled = false;
                SAP2005General.MakeListNonSelectable(ref cbNoOfStoreys, "0");
                lblWallConstruction.Enabled = false;
                SAP2005General.MakeListNA(ref cbWallConstruction);
                lblGroundFloorType.Enabled = false;
                SAP2005General.MakeListNA(ref cbGroundFloorType);
                lblRoofConstruction.Enabled = false;
                SAP2005General.MakeListNA(ref cbRoofConstruction);
                lblAgeBandRoof.Enabled = false;
                cbAgeBandRoof.Enabled = false;
                cbAgeBandRoof.BackColor = Color.Gainsboro;
                // The roof band is set directly rather than through a helper so that its colour
                // and text can be fixed explicitly.
                cbAgeBandRoof.Text = "Not Applicable";
                lblRoofFloorArea.Enabled = false;

                tbRoofFloorArea.Text = "0";
                SAP2005General.EnableTB(ref tbRoofFloorArea, false);
            }
            else
            {
                lblNoOfStoreys.Enabled = true;
                // The storey count is limited to 1-8 for any existing part.
                SAP2005General.FillListPA(ref cbNoOfStoreys, new string[] { "1", "2", "3", "4", "5", "6", "7", "8" });
                lblWallConstruction.Enabled = true;
                SAP2005General.FillListPA(ref cbWallConstruction, new string[] { "Stone (Granite or Whin)", "Stone (Sandstone)", "Solid Brick", "Cob", "Cavity", "Timber Frame", "System Build" });
                lblGroundFloorType.Enabled = true;
                SAP2005General.FillListPA(ref cbGroundFloorType, new string[] { "Ground Floor", "Above Partially Heated Space", "Above Unheated Space", "Fully Exposed", "Another Dwelling Below", "Same Dwelling Below" });
                lblRoofConstruction.Enabled = true;
                SAP2005General.FillListPA(ref cbRoofConstruction, new string[] { "Pitched (Slates or Tiles)", "Pitched (Thatched)", "Flat", "Another Dwelling Above", "Same Dwelling Above" });
                lblAgeBandRoof.Enabled = true;
                cbAgeBandRoof.Enabled = true;
                cbAgeBandRoof.BackColor = Color.White;
                // The roof area follows the roof band's current text. Example: if the first branch
                // earlier forced the roof band to "Not Applicable", it still reads that after
                // being re-enabled. The roof area then stays at 0 and disabled until a roof band
                // is chosen.
                if (cbAgeBandRoof.Text == "Not Applicable")
                {
                    lblRoofFloorArea.Enabled = false;

                    tbRoofFloorArea.Text = "0";
                    SAP2005General.EnableTB(ref tbRoofFloorArea, false);
                }
                else
                {
                    // Enabling does not set the area text here, so any earlier value, including
                    // the 0 written above, stays until it is edited.
                    lblRoofFloorArea.Enabled = true;
                    SAP2005General.EnableTB(ref tbRoofFloorArea, true);
                }
            }
        }
        #endregion
    }
}
