/*
 * Static helpers shared across the application. They cover error reporting, XML serialization
 * round trips with text fix-ups for older saved XML, combo box binding, property code lists and
 * SQL IN criteria, file name splitting and cleaning, file reading, writing, hashing and opening,
 * image resizing, proxy detection, and small string and reflection helpers. State lives in public
 * static fields. PropertyFilter must be assigned before the property selection methods run,
 * because they read its AddressItemArray directly. Some methods chain: each HandleException
 * overload logs through LogGeneralException before showing a dialog, DWGToPDF hands its output to
 * OpenInProgram, and RemoveIllegalFilenameCharacters splits paths with the Safe* helpers.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using System.Data.Common;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.IO.Compression;
using System.Globalization;
using System.Net;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Security.Principal;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using System.Windows.Forms;
using System.Xml.Serialization;
using Lifespan.Common;
using Lifespan.Forms;
using Lifespan.Core;


namespace Lifespan.Core
{
    public static class Utilities
    {
        public static int LifesurveyDatabaseVersion = 5;
        /// <summary>
        /// Null until code elsewhere assigns it. GetSelectedPropertiesCount, GetSelectedProperties,
        /// GetPropertyCodeInCriteria and Get_Property_Address_ProperyCode all dereference it
        /// without a null test, so calling any of them earlier throws NullReferenceException.
        /// </summary>
        public static PropertyListFilter PropertyFilter = null;
        /// <summary>
        /// Chooses which rows of PropertyFilter.AddressItemArray the selection methods act on. Only
        /// paApplyHighlightedOnly and paApplyAll are tested by name. Every other value,
        /// paApplySelected and paApplyHighlightedItemOnly included, falls through to taking the
        /// checked rows.
        /// </summary>
        public enum paApply
        {
            paApplyHighlightedOnly = 1,
            paApplySelected = 2,
            paApplyAll = 3,
            paApplyHighlightedItemOnly = 4
        }

        /// <summary>
        /// A fixed en-GB culture, so text formatted or parsed with it uses day/month/year order
        /// whatever the machine's regional settings are.
        /// </summary>
        public static CultureInfo culture = new CultureInfo("en-GB");
        /// <summary>
        /// Application-wide default for the apply setting. It starts at highlighted-only until
        /// something assigns another value.
        /// </summary>
        public static paApply ApplyChange = paApply.paApplyHighlightedOnly;

        /// <summary>
        /// Win32 show-window command values passed as nCmdShow. SW_RESTORE (9) brings a minimized
        /// window back to its normal size and position.
        /// </summary>
        private const int SW_HIDE = 0;
        private const int SW_SHOWNORMAL = 1;
        private const int SW_SHOWMINIMIZED = 2;
        private const int SW_SHOWMAXIMIZED = 3;
        private const int SW_SHOWNOACTIVATE = 4;
        private const int SW_RESTORE = 9;
        private const int SW_SHOWDEFAULT = 10;

        /// <summary>
        /// Win32 call that brings the given top-level window to the front and activates it. It
        /// returns false when Windows refuses the request.
        /// </summary>
        [DllImport("user32.dll")]
        [return: MarshalAs(UnmanagedType.Bool)]
        private static extern bool SetForegroundWindow(IntPtr hWnd);

        [DllImport("user32.dll")]
        [return: MarshalAs(UnmanagedType.Bool)]
        private static extern bool ShowWindowAsync(IntPtr hWnd, int nCmdShow);

        /// <summary>
        /// Win32 call that returns true when the window is minimized, which is how
        /// SetFocusIfAlreadyRunning decides whether to restore it first.
        /// </summary>
        [DllImport("user32.dll")]
        [return: MarshalAs(UnmanagedType.Bool)]
        private static extern bool IsIconic(IntPtr hWnd);

        /// <summary>
        /// Members have implicit values counting up from 0 in declaration order, so inserting or
        /// reordering members shifts the number of every member after them.
        /// </summary>
        public enum LocationDescription
        {
            District,
            Estate,
            Block,
            Archetype,
            Analysis1,
            Analysis2,
            Analysis3,
            Analysis4,
            Address1,
            Address2,
            Town,
            County,
            Postcode,
            SurveyType,
            CloneType
        }

        public enum MaintenanceCategoryDescription
        {
            Category1,
            Category2,
            Category3,
            Category4
        }

        public enum EditMode
        {
            Create,
            Update
        }

        public enum SurveyComponent
        {
            PropertyAddress,
            PropertyAttributes,
            DecentHomes,
            WHQS,
            SAP2001,
            RdSAP2005,
            SpecialistSurveys,
            PlannedMaintenance,
            Asbestos,
            HHSRS,
            ApplianceServicing,
            Ecohomes,
            ScheduleOfRates,
            Fire,
            WaterAssessments,
            WaterSamples,
            WaterMeasures,
            WaterAssessmentEvents,
            PropertyAppraisal
        }

        /// <summary>
        /// Thirty-two members grouped by prefix: nine DH1, eleven DH2Key, three DH2Other, six DH3
        /// and three DH4. Their implicit values run 0 to 31 in declaration order.
        /// </summary>
        public enum DecentHomesFieldName
        {
            DH1_1,
            DH1_2,
            DH1_3,
            DH1_4,
            DH1_5,
            DH1_6,
            DH1_7,
            DH1_8,
            DH1_9,

            DH2Key1,
            DH2Key2,
            DH2Key3,
            DH2Key4,
            DH2Key5,
            DH2Key6,
            DH2Key7,
            DH2Key8,
            DH2Key9,
            DH2Key10,
            DH2Key11,
            DH2Other1,
            DH2Other2,
            DH2Other3,

            DH3_1,
            DH3_2,
            DH3_3,
            DH3_4,
            DH3_5,
            DH3_6,

            DH4_1,
            DH4_2,
            DH4_3
        }

        /// <summary>
        /// The exception is written to a log file first, so it is recorded even if the error form
        /// itself fails. ShowDialog then blocks until the user closes the report. No owner window
        /// is given here.
        /// </summary>
        public static void HandleException(Exception ex)
        {
            LogGeneralException(ex);
            Forms.FormErrorReporting fer = new Forms.FormErrorReporting();
            fer.LoadFormData(ex);
            fer.ShowDialog();
        }

        /// <summary>
        /// Same as the overload above, except that the error form is shown modal to the given
        /// window, so it stays in front of that window.
        /// </summary>
        public static void HandleException(Exception ex, IWin32Window window)
        {
            LogGeneralException(ex);
            FormErrorReporting fer = new FormErrorReporting();
            fer.LoadFormData(ex);
            fer.ShowDialog(window);
        }

        /// <summary>
        /// Wraps the original as the InnerException of a new exception carrying the caller's
        /// message, so the report shows the message with the cause beneath it. The original is
        /// logged here and the wrapper is logged again by the overload called next, so each call
        /// writes two log entries.
        /// </summary>
        public static void HandleException(string message, Exception ex)
        {
            LogGeneralException(ex);
            HandleException(new Exception(message, ex));
        }

        public static void HandleException(string message, Exception ex, IWin32Window window)
        {
            LogGeneralException(ex);
            HandleException(new Exception(message, ex), window);
        }

        /// <summary>
        /// Serializes obj with an XmlSerializer built for T, writes it through an XmlTextWriter
        /// into memory, and decodes the bytes as UTF-8 text. DeserializeObject reverses it. Any
        /// serializer exception propagates unchanged, and the finally block makes sure the writer
        /// is closed on that path.
        /// </summary>
        public static String SerializeObject<T>(T obj)
        {
            XmlTextWriter writer = null;
            try
            {
                string str = string.Empty;
                XmlSerializer serializer = new XmlSerializer(typeof(T));

                using (MemoryStream ms = new MemoryStream())
                {
                    // The parameterless UTF8Encoding emits no byte-order mark, so the returned
                    // string starts directly with the XML declaration rather than an invisible
                    // marker character.
                    writer = new XmlTextWriter(ms, new UTF8Encoding());
                    serializer.Serialize(writer, obj);
                    writer.Flush();
                    // Closing the writer also closes the MemoryStream, but only after the last
                    // buffered output has been flushed into it.
                    writer.Close();
                    // ToArray returns the written bytes only (it still works once the writer has
                    // closed the stream).
                    str = UTF8Encoding.UTF8.GetString(ms.ToArray());
                }
                return str;
            }
            catch (Exception)
            {
                // A bare throw rethrows with the original stack trace kept.
                throw;
            }
            finally
            {
                // On success the writer was already closed inside the using block, so this branch
                // only runs when serialization threw partway.
                if (writer != null && writer.WriteState != WriteState.Closed)
                {
                    writer.Close();
                }
            }
        }

        /// <summary>
        /// Encodes the text to UTF-8 bytes and deserializes them as T. The root element must match
        /// what XmlSerializer expects for T, otherwise it throws InvalidOperationException. Text
        /// produced by SerializeObject for the same T round-trips.
        /// </summary>
        public static T DeserializeObject<T>(string xml)
        {
            XmlSerializer serializer = new XmlSerializer(typeof(T));
            using (MemoryStream ms = new MemoryStream(UTF8Encoding.UTF8.GetBytes(xml)))
            {
                return (T)serializer.Deserialize(ms);
            }
        }

        /// <summary>
        /// Rewrites saved XML so older date wrappers load into the current shape. Given
        /// &lt;DateCreated&gt;&lt;DatabaseFriendlyValue
        /// xsi:type="xsd:dateTime"&gt;X&lt;/DatabaseFriendlyValue&gt;&lt;DateTimePickerFriendlyValue&gt;Y&lt;/DateTimePickerFriendlyValue&gt;&lt;/DateCreated&gt;,
        /// the first two replaces leave
        /// &lt;DateCreated&gt;X&lt;DateTimePickerFriendlyValue&gt;Y&lt;/DateTimePickerFriendlyValue&gt;&lt;/DateCreated&gt;.
        /// The regex then yields &lt;DateCreated&gt;X&lt;/DateCreated&gt;. The replaces must run
        /// before the regex, because the pattern expects the picker element to sit directly before
        /// the closing tag.
        /// </summary>
        public static string FixDateTimeWrapperXml(string xml)
        {
            xml = xml.Replace("<DatabaseFriendlyValue xsi:type=\"xsd:dateTime\">", string.Empty);
            xml = xml.Replace("</DatabaseFriendlyValue>", string.Empty);
            xml = Regex.Replace(xml, "<DateTimePickerFriendlyValue>.*</DateTimePickerFriendlyValue></DateCreated>", "</DateCreated>");
            xml = Regex.Replace(xml, "<DateTimePickerFriendlyValue>.*</DateTimePickerFriendlyValue></DateLastRevised>", "</DateLastRevised>");

            // Applies the save-format renames as well, so callers loading this kind of XML need
            // only call this method.
            xml = FixAsposeSaveFormatXml(xml);

            return xml;
        }

        /// <summary>
        /// Plain substring replaces over the whole document. The first two rename any occurrence of
        /// those words, not only inside a save-format element. For example, "Excel2007Xlsx" becomes
        /// "Xlsx" wherever it appears.
        /// </summary>
        public static string FixAsposeSaveFormatXml(string xml)
        {
            // Change from enumerator names as serialized in rev 2.0.5.5 to allow compatibility with current serialization.
            xml = xml.Replace("AsposePdf", "Pdf");
            xml = xml.Replace("Excel2007Xlsx", "Xlsx");
            // Only the save format's own value is renamed, so "Default" in a report name, title or
            // filter value is kept as it was.
            xml = xml.Replace("<SaveFormat>Default</SaveFormat>", "<SaveFormat>Excel97To2003</SaveFormat>");
            return xml;
        }

        /// <summary>
        /// Builds a new SQLServer on each call. The connection string uses the server and database
        /// names held in SystemSettings, read at call time, so changes to those settings apply to
        /// the next call.
        /// </summary>
        public static SQLServer CreateSqlServer()
        {
            return new SQLServer("Data Source="
                        + SystemSettings.SQLServer + ";"
                        + "user=lifespan;pwd=<db-password>;"
                        + "Initial Catalog=" + SystemSettings.SQLDatabase
                        + ";");
        }

        /// <summary>
        /// DisplayMember and ValueMember are set before DataSource, so the first binding already
        /// uses them. BeginUpdate and EndUpdate hold back repainting while the binding is replaced.
        /// </summary>
        public static void PopulateComboboxFromArrayList(ComboBox combobox, ArrayList list, string DisplayMember, string ValueMember)
        {
            combobox.BeginUpdate();

            combobox.DisplayMember = DisplayMember;
            combobox.ValueMember = ValueMember;
            combobox.DataSource = list;

            combobox.EndUpdate();
        }

        /// <summary>
        /// Copies each element's ToString text into Items, so later changes to the list are not
        /// reflected. WinForms does not allow Items to change while DataSource is set, so the combo
        /// box must be unbound before this runs.
        /// </summary>
        public static void PopulateComboboxFromArrayList(ComboBox combobox, ArrayList list)
        {
            combobox.BeginUpdate();

            combobox.Items.Clear();
            for (int i = 0; i < list.Count; i++)
            {
                combobox.Items.Add(list[i].ToString());
            }

            combobox.EndUpdate();
        }

        /// <summary>
        /// Clears any old binding first, then binds either the caller's table or a copy with a
        /// leading placeholder row. In the copy, columns added by name alone are string typed, so
        /// the -1 placeholder and every copied value are held as text. If valueMember and
        /// displayMember are the same name, the second Columns.Add throws DuplicateNameException.
        /// </summary>
        public static void PopulateComboboxFromDatatable(ComboBox cbo, DataTable datatable
            , string valueMember, string displayMember, bool containExtraRow, string ExtraRowText)
        {
            cbo.DataSource = null;
            if (containExtraRow)
            {
                DataTable dtExtra = new DataTable();
                dtExtra.Columns.Add(valueMember);
                dtExtra.Columns.Add(displayMember);

                DataRow dr = dtExtra.NewRow();

                // Blank or whitespace-only text falls back to "Select...". A null ExtraRowText
                // throws at Trim.
                if (ExtraRowText.Trim().Length == 0)
                {
                    ExtraRowText = "Select...";
                }

                dr[valueMember] = -1;
                dr[displayMember] = ExtraRowText;
                dtExtra.Rows.Add(dr);

                foreach (DataRow row in datatable.Rows)
                {
                    dr = dtExtra.NewRow();
                    dr[valueMember] = row[valueMember];
                    dr[displayMember] = row[displayMember];
                    dtExtra.Rows.Add(dr);
                }

                // The placeholder row is added first, so it sits at index 0 above the copied rows.
                cbo.DataSource = dtExtra;
                cbo.ValueMember = valueMember;
                cbo.DisplayMember = displayMember;
                cbo.SelectedValue = -1;
            }
            else
            {
                // Without a placeholder, the caller's own table is bound, so later edits to it
                // show in the combo box.
                cbo.DataSource = datatable;
                cbo.ValueMember = valueMember;
                cbo.DisplayMember = displayMember;
            }
        }

        public static int GetSelectedPropertiesCount()
        {
            // The ratings thread on the filter is stopped before counting. This happens even when
            // the method then returns 0 because there are no items.
            Utilities.PropertyFilter.StopPropertyRatingsThread();
            int i = 0;
            if (PropertyFilter.AddressItemArray == null) return 0;
            foreach (ListViewItem lvi in PropertyFilter.AddressItemArray)
            {
                if (lvi.Checked)
                {
                    i++;
                }
            }
            return i;
        }

        /// <summary>
        /// Gets Selected Properties with a checkbox ticked
        /// </summary>
        /// <returns>ArrayList of ints - propertycodes</returns>
        public static ArrayList GetSelectedProperties(paApply ApplySetting, int PropertyCode)
        {
            // Under paApplyHighlightedOnly, the list holds only the PropertyCode passed in and the
            // filter's items are not read. Under paApplyAll it holds every item's Tag. Under any
            // other setting it holds the Tags of checked items. Tags are converted with
            // ConvertAdapter.ToInt32, so the result holds ints.
            ArrayList lstPropertycodes = new ArrayList();

            if (ApplySetting == paApply.paApplyHighlightedOnly)
            {
                lstPropertycodes.Add(PropertyCode);
            }
            else
            {
                foreach (ListViewItem lvi in PropertyFilter.AddressItemArray)
                {
                    if (lvi.Checked || ApplySetting == paApply.paApplyAll)
                    {
                        lstPropertycodes.Add(ConvertAdapter.ToInt32(lvi.Tag));
                    }
                }
            }
            return lstPropertycodes;
        }

        /// <summary>
        /// Gets Properties to retrun as a string
        /// the string built contains brackets, suitable for a SQL criteria.
        /// eg. propertircode in  (1,12,24) where 1,12, and 24 are propertycodes
        /// </summary>
        /// <returns>string</returns>
        public static string GetPropertyCodeInCriteria(paApply ApplySetting)
        {
            // A missing item array gives "( )" without inspecting the apply setting.
            if (PropertyFilter.AddressItemArray == null)
            {
                return "( )";
            }

            ArrayList arrlstPropertyCodes = new ArrayList();

            foreach (ListViewItem lvi in PropertyFilter.AddressItemArray)
            {
                // Here highlighted-only means rows selected in the list view.
                // GetSelectedProperties instead uses the single code it is passed.
                if (ApplySetting == paApply.paApplyHighlightedOnly)
                {
                    if (lvi.Selected)
                    {
                        arrlstPropertyCodes.Add(lvi.Tag);
                    }
                }
                else if (lvi.Checked || ApplySetting == paApply.paApplyAll)
                {
                    arrlstPropertyCodes.Add(lvi.Tag);
                }
            }

            // No matching rows gives "(-1)", so the clause still has one value rather than empty
            // brackets.
            if (arrlstPropertyCodes.Count == 0)
            {
                return "(-1)";
            }
            else
            {
                // Tags 1, 12 and 24 produce " (1, 12, 24) ". The leading and trailing spaces let
                // it be appended straight after "in" in a SQL string.
                StringBuilder strcodes = new StringBuilder();
                strcodes.Append(" (");
                for (int i = 0; i < arrlstPropertyCodes.Count; i++)
                {
                    strcodes.Append(arrlstPropertyCodes[i].ToString());
                    if (i != arrlstPropertyCodes.Count - 1)
                    {
                        strcodes.Append(", ");
                    }
                }
                strcodes.Append(") ");
                return strcodes.ToString();
            }
        }

        /// <summary>
        /// Returns three ArrayLists of Tag strings. [0] holds every row taken. [1] holds codes
        /// found in dt, each only once. [2] holds codes missing from dt, plus every repeat of a
        /// code already in [1]. For example, with checked tags "5", "7", "5" and dt holding only 5,
        /// the result is [0] = 5,7,5, [1] = 5 and [2] = 7,5. With dt null, [1] and [2] stay empty.
        /// </summary>
        public static ArrayList Get_Property_Address_ProperyCode(bool ApplyToSelected, DataTable dt)
        {
            ArrayList arrlstPropertyListAddress = new ArrayList();
            ArrayList arrlstPropertyCodes = new ArrayList();
            ArrayList arrlstDuplicates = new ArrayList();

            foreach (ListViewItem lvi in PropertyFilter.AddressItemArray)
            {
                string tmpString = "";

                if (ApplyToSelected)
                {
                    if (lvi.Checked)
                    {
                        tmpString += lvi.Tag.ToString();
                    }
                }
                else
                {
                    tmpString += lvi.Tag.ToString();
                }

                // An empty string means the row was skipped, either because it was unchecked or
                // because its Tag text is empty.
                if (tmpString.Length > 0)
                {
                    arrlstPropertyListAddress.Add(tmpString);

                    if (dt != null)
                    {
                        // The Tag text is placed directly into a DataTable filter expression, so
                        // it must read as a value the expression parser accepts. Non-numeric text
                        // makes Select throw.
                        if (dt.Select("propertyCode = " + tmpString).Length > 0)
                        {
                            if (arrlstPropertyCodes.Contains(tmpString))
                            {
                                arrlstDuplicates.Add(tmpString);
                            }
                            else
                            {
                                arrlstPropertyCodes.Add(tmpString);
                            }
                        }
                        else
                        {
                            arrlstDuplicates.Add(tmpString);
                        }
                    }
                }
            }

            return new ArrayList() { arrlstPropertyListAddress, arrlstPropertyCodes, arrlstDuplicates };
        }

        /// <summary>
        ///   Opens the application help file to a given html page
        /// </summary>
        /// <param name="TopicName">eg. "frmDatabaseSiteSettings"</param>
        public static void ShowHelp(string TopicName)
        {
            // The help file is expected beside the assembly, in the folder GetApplicationDirectory
            // returns. If it is missing, the user is told where it was looked for and nothing
            // opens.
            if (File.Exists(Path.Combine(Utilities.GetApplicationDirectory(), "LifespanHousing.chm")) == false)
            {
                MessageBox.Show("Could not find help file 'LifespanHousing.chm' in the Program Files folder for Lifespan at " + Environment.NewLine + Environment.NewLine + Utilities.GetApplicationDirectory(),
                    "Help Unavailable",
                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);
                return;
            }
            else
            {
                // Help.ShowHelp needs a parent control, and a new, unparented ComboBox serves as
                // one. The topic is the given name plus ".html" inside the compiled help file.
                System.Windows.Forms.Help.ShowHelp(
                    new ComboBox()
                    , Path.Combine(Utilities.GetApplicationDirectory(), "LifespanHousing.chm"),
                    HelpNavigator.Topic,
                    TopicName + ".html");
            }
        }

        public static string RemoveIllegalFilenameCharacters(string FilenameIn)
        {
            // The extension and directory are removed before cleaning, so the '.' and path
            // characters in them survive.
            string strFilename = SafeGetFileNameWithoutExtension(FilenameIn);
            // Spaces become underscores rather than being dropped, so word breaks stay visible.
            // For "C:\Out\My Report: v1.xls", the base name "My Report: v1" becomes
            // "My_Report:_v1" here and "My_Report_v1" once ':' is removed. The result is
            // "C:\Out\My_Report_v1.xls".
            strFilename = strFilename.Replace(@" ", @"_");
            strFilename = strFilename.Replace(@":", string.Empty);
            strFilename = strFilename.Replace(@";", string.Empty);
            strFilename = strFilename.Replace(@".", string.Empty);
            strFilename = strFilename.Replace(@",", string.Empty);
            strFilename = strFilename.Replace(@"'", string.Empty);
            strFilename = strFilename.Replace(@"/", string.Empty);
            strFilename = strFilename.Replace(@">", string.Empty);
            strFilename = strFilename.Replace(@"<", string.Empty);
            strFilename = strFilename.Replace(@"|", string.Empty);
            strFilename = strFilename.Replace(@"+", string.Empty);
            strFilename = strFilename.Replace(@"*", string.Empty);
            strFilename = strFilename.Replace(@"%", string.Empty);
            strFilename = strFilename.Replace(@"!", string.Empty);
            strFilename = strFilename.Replace(@"£", string.Empty);
            strFilename = strFilename.Replace(@"$", string.Empty);
            strFilename = strFilename.Replace(@"^", string.Empty);
            strFilename = strFilename.Replace(@"&", string.Empty);
            strFilename = strFilename.Replace(@"(", string.Empty);
            strFilename = strFilename.Replace(@")", string.Empty);
            strFilename = strFilename.Replace(@"=", string.Empty);
            strFilename = strFilename.Replace(@"[", string.Empty);
            strFilename = strFilename.Replace(@"]", string.Empty);
            strFilename = strFilename.Replace(@"{", string.Empty);
            strFilename = strFilename.Replace(@"}", string.Empty);
            strFilename = strFilename.Replace(@"@", string.Empty);
            strFilename = strFilename.Replace(@"#", string.Empty);
            strFilename = strFilename.Replace(@"~", string.Empty);
            strFilename = strFilename.Replace(@"?", string.Empty);
            strFilename = strFilename.Replace(@"`", string.Empty);
            strFilename = strFilename.Replace(@"¬", string.Empty);
            strFilename = strFilename.Replace(@"/", string.Empty);
            strFilename = strFilename.Replace("\"", string.Empty);
            // Backslash is not in the list because the base name was cut at the last backslash and
            // cannot contain one. With no directory, SafeGetDirectoryName gives "" and
            // Path.Combine returns the bare name.
            strFilename = Path.Combine(SafeGetDirectoryName(FilenameIn), strFilename);
            return strFilename + SafeGetExtension(FilenameIn);
        }

        /// <summary>
        /// Splits on the last backslash only; forward slashes are not treated as separators.
        /// "C:\a\b.txt" gives "b.txt", and text with no backslash comes back unchanged. No
        /// invalid-character check is made, so names still holding characters such as '&lt;' or '|'
        /// split without an exception.
        /// </summary>
        public static string SafeGetFileName(string FilenameIn)
        {
            int i = FilenameIn.LastIndexOf("\\");
            if (i == -1 || i == FilenameIn.Length)
            {
                return FilenameIn;
            }
            return FilenameIn.Remove(0, i + 1);
        }

        /// <summary>
        /// Cuts at the last dot of the file name part, so "report.final.xls" gives "report.final".
        /// </summary>
        public static string SafeGetFileNameWithoutExtension(string FilenameIn)
        {
            string str = SafeGetFileName(FilenameIn);
            int i = str.LastIndexOf(".");
            if (i == -1 || i == str.Length)
            {
                // With no extension, the name itself is the base name.
                return str;
            }
            return str.Remove(i);
        }

        /// <summary>
        /// Returns everything before the last backslash, without the backslash: "C:\a\b.txt" gives
        /// "C:\a". Text with no backslash gives "".
        /// </summary>
        public static string SafeGetDirectoryName(string FilenameIn)
        {
            int i = FilenameIn.LastIndexOf("\\");
            if (i == -1 || i == FilenameIn.Length)
            {
                return "";
            }
            return FilenameIn.Remove(i);
        }

        /// <summary>
        /// Searches the whole string for its last dot and keeps the dot: "C:\a\b.txt" gives ".txt".
        /// With no dot the result is "".
        /// </summary>
        public static string SafeGetExtension(string FilenameIn)
        {
            int i = FilenameIn.LastIndexOf(".");
            if (i == -1 || i == FilenameIn.Length)
            {
                return "";
            }
            return FilenameIn.Remove(0, i);
        }

        /// <summary>
        /// Reads the whole file in one ReadBytes call after an existence check that throws a plain
        /// Exception naming the file. The length is cast to int, so a file longer than int.MaxValue
        /// bytes wraps to a wrong count rather than being read.
        /// </summary>
        public static byte[] ReadFileBytes(string filename)
        {
            byte[] buffer;
            try
            {
                if (File.Exists(filename) == false)
                {
                    throw new Exception("File not found: " + filename);
                }

                using (FileStream fs = new FileStream(filename, FileMode.Open, FileAccess.Read))
                {
                    BinaryReader br = new BinaryReader(fs);
                    buffer = br.ReadBytes((int)fs.Length);
                    fs.Close();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return buffer;
        }

        /// <summary>
        /// Refuses to overwrite: an existing file throws before anything is opened. Otherwise the
        /// whole array is written to a newly created file.
        /// </summary>
        public static void WriteFileBytes(string filename, byte[] file)
        {
            try
            {
                if (File.Exists(filename) == true)
                {
                    throw new Exception("File already exists: " + filename);
                }

                using (FileStream fs = new FileStream(filename, FileMode.Create, FileAccess.Write))
                {
                    BinaryWriter bw = new BinaryWriter(fs);
                    bw.Write(file);
                    fs.Flush();
                    fs.Close();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Starts the file through its shell association with the given arguments. It returns false
        /// when the file is missing or the start fails. When the exception text matches the
        /// no-association message exactly, it also opens the Windows "Open With" dialog through
        /// rundll32, and still returns false.
        /// </summary>
        public static bool OpenFileType(string filename, string arguments)
        {
            if (File.Exists(filename) == false)
            {
                return false;
            }
            ProcessStartInfo pi;
            try
            {
                pi = new ProcessStartInfo(filename, arguments);
                Process.Start(pi);
            }
            catch (Exception ex)
            {
                if (ex.Message == "No application is associated with the specified file for this operation")
                {
                    pi = new ProcessStartInfo(Environment.GetEnvironmentVariable("windir") + "\\system32\\rundll32.exe");
                    pi.Arguments = " " + Environment.GetEnvironmentVariable("windir") + "\\shell32.dll, OpenAs_RunDLL ." + Path.GetExtension(filename);
                    Process.Start(pi);
                }
                return false;
            }
            return true;
        }

        public static bool OpenFileType(string filename)
        {
            return OpenFileType(filename, "");
        }

        /// <summary>
        /// Returns the MD5 digest as 32 uppercase hex characters: BitConverter gives "AB-CD-..."
        /// and the dashes are removed. FileShare.Read means opening fails when another process
        /// holds the file open for writing.
        /// </summary>
        public static string MD5Hash(string filename)
        {
            if (File.Exists(filename) == false)
            {
                throw new Exception("The filename " + filename + " does not exist");
            }

            MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
            try
            {
                FileStream fs = new FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read);
                byte[] buffer = md5.ComputeHash(fs);
                fs.Close();
                string strHash = BitConverter.ToString(buffer);
                return strHash.Replace("-", "");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Converts a drawing to PDF and opens the result. Problems are shown to the user in
        /// message boxes rather than thrown: a missing input file, a converter exception, or an
        /// output file that never appears. The converter's PostScript path is the "PS" folder under
        /// the application directory.
        /// </summary>
        public static void DWGToPDF(string DWG_FullFilename, string PDF_SavePath)
        {
            if (System.IO.File.Exists(DWG_FullFilename) == false)
            {
                MessageBox.Show("The plan \"" + DWG_FullFilename + "\" does not exist, please ensure the drawings path has been correctly configured.", "File not found", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                return;
            }

            try
            {
                DWGTOPDFXLib.ConvertPDFClass MyConverter = new DWGTOPDFXLib.ConvertPDFClass();

                Cursor.Current = Cursors.WaitCursor;
                MyConverter.Width = 200;
                MyConverter.Height = 150;
                MyConverter.ColorMode = 0;
                MyConverter.InputFile = DWG_FullFilename;
                MyConverter.PsPath = Path.Combine(GetApplicationDirectory(), "PS");
                // Set path where pdf files are to be saved
                MyConverter.Convert(PDF_SavePath);
            }
            catch (Exception ex)
            {
                // The return here still runs the finally block, so the cursor is reset either way.
                Cursor.Current = Cursors.Default;
                MessageBox.Show(ex.Message);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            // Conversion can finish without an exception yet write no file, so the output is
            // checked before OpenInProgram is called, since that method throws on a missing file.
            if (System.IO.File.Exists(PDF_SavePath) == false)
            {
                MessageBox.Show("An internal fault prevented the drawing being generated, please try again.", "Converted drawing not found", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                return;
            }
            Utilities.OpenInProgram(PDF_SavePath);
        }

        public static void DWGToPDF(string DWG_FullFilename)
        {
            // The PDF name has no directory, so "C:\plans\A1.dwg" is written as "A1.pdf" relative
            // to the process's current working directory.
            DWGToPDF(DWG_FullFilename, System.IO.Path.GetFileNameWithoutExtension(DWG_FullFilename) + ".pdf");
        }

        /// <summary>
        /// Compares by ToString text, so int 5 and string "5" are equal. Two nulls are equal, and
        /// one null against a value is not. DBNull.Value is a non-null object whose ToString is
        /// empty, so it takes the first branch and equals "".
        /// </summary>
        public static bool ObjectCompare(object obj1, object obj2)
        {
            if (obj1 != null && obj2 != null)
            {
                if (obj1.ToString() == obj2.ToString())
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else if (obj1 == null && obj2 == null)
            {
                return true;
            }
            else if ((obj1 == null && obj2 != null)
                || (obj1 != null && obj2 == null))
            {
                return false;
            }
            else if ((!(obj1 is DBNull)) && (!(obj2 is DBNull)))
            {
                if (obj1.ToString() == obj2.ToString())
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else if (obj1 is DBNull && obj2 is DBNull)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// A missing or zero-length file returns null. Image.FromFile locks the file until the
        /// image is disposed, and the overload below disposes it, which releases the lock.
        /// </summary>
        public static Image Image_resize(System.IO.FileInfo fileInfo, int maxWidth, int maxHeight)
        {
            if (fileInfo.Exists)
            {
                if (fileInfo.Length > 0)
                {
                    return Image_resize(Image.FromFile(fileInfo.FullName), maxWidth, maxHeight);
                }
                else
                {
                    return null;
                }
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Scales down to fit within the limits, keeping the aspect ratio and never enlarging. For
        /// 1000x2000 with limits 800x800, the width ratio 1.25 gives 800x1600, then the height
        /// ratio 2 gives 400x800. A maxWidth of 0 or less skips scaling and keeps the original
        /// size.
        /// </summary>
        public static Image Image_resize(Image image, int maxWidth, int maxHeight)
        {
            if (image != null)
            {
                int newWidth, newHeight;
                float ratio;
                Image inputImage;

                inputImage = image;
                newWidth = inputImage.Width;
                newHeight = inputImage.Height;

                if (maxWidth > 0 && newHeight > 0)
                {
                    if (newWidth > maxWidth)
                    {
                        ratio = (float)newWidth / maxWidth;
                        newWidth = (int)Math.Round(newWidth / ratio, 0);
                        newHeight = (int)Math.Round(newHeight / ratio, 0);
                    }

                    if (newHeight > maxHeight)
                    {
                        ratio = (float)newHeight / maxHeight;
                        newHeight = (int)Math.Round(newHeight / ratio, 0);
                        newWidth = (int)Math.Round(newWidth / ratio, 0);
                    }
                }

                Bitmap outputImage = new Bitmap(newWidth, newHeight);
                using (Graphics g = Graphics.FromImage(outputImage))
                {
                    // The white fill goes down before drawing, so transparent areas of the source
                    // come out white.
                    SolidBrush brush = new SolidBrush(Color.White);
                    g.FillRectangle(brush, 0, 0, outputImage.Width, outputImage.Height);
                    g.DrawImage(inputImage, 0, 0, outputImage.Width, outputImage.Height);
                    brush.Dispose();
                    g.Dispose();
                    // The input image is disposed here, so callers must not use the image they
                    // passed in once this returns.
                    inputImage.Dispose();
                }
                return outputImage;
            }
            else
            {
                return null;
            }
        }

        public static string GetApplicationDirectory()
        {
            // Returns the folder of the file holding this class's assembly, which may differ from
            // the folder of the executable that started the process.
            return Path.GetDirectoryName(Assembly.GetExecutingAssembly().GetModules()[0].FullyQualifiedName);
        }

        public static Stream AsposeLicense
        {
            get
            {
                // GetManifestResource searches the assembly of its caller, which from this
                // property is the one holding Utilities.
                return GetManifestResource("Aspose.Total.lic");
            }
        }

        /// <summary>
        /// Searches the calling assembly's resource names for a case-sensitive suffix match. The
        /// loop does not stop at a match, so when several names end with the suffix, the last one
        /// wins. The caller owns the returned stream and should dispose it. No match throws.
        /// </summary>
        public static Stream GetManifestResource(string NameEndsWith)
        {
            Assembly assy = Assembly.GetCallingAssembly();
            string[] resources = assy.GetManifestResourceNames();
            Stream ret = null;
            foreach (string resourcestring in resources)
            {
                if (resourcestring.EndsWith(NameEndsWith))
                {
                    ret = assy.GetManifestResourceStream(resourcestring);
                }
            }

            if (ret == null)
            {
                throw new Exception("Could not locate Embedded Resource ending with '" + NameEndsWith + "'");
            }
            return ret;
        }
        
        public static IWebProxy SetupProxyAccessAsRequired(string url)
        {
            return  SetupProxyAccessAsRequired(null, url);
        }
        
        /// <summary>
        /// When auto-detection is enabled in settings, asks the system default proxy which proxy
        /// serves url, and returns a WebProxy for it or null. Null is also returned when detection
        /// is disabled. url must be absolute, or the Uri constructor throws UriFormatException.
        /// Every log call is skipped when logs is null.
        /// </summary>
        public static IWebProxy SetupProxyAccessAsRequired(LogFile logs, string url )
        {
            IWebProxy Proxyinfo = null;
            
            if (logs != null)
            {
                logs.WriteLogSectionHeader("UTILITY - SetupProxy");
            }

            if (!Properties.Settings.Default.DisableAutoProxyDetect)
            {
                if (logs != null)
                {
                    logs.WriteToLog("DisableAutoProxyDetect was False. Detecting proxy...");
                }
                
                IWebProxy proxy = WebRequest.DefaultWebProxy;
                // GetProxy returns the destination itself when no proxy applies. An https url with
                // no proxy therefore comes back starting with "https" and goes to the no-proxy
                // branch.
                string ProxyUri = proxy.GetProxy(new Uri(url)).ToString();
                
                if (logs != null && ProxyUri != null)
                {
                    logs.WriteToLog("Result of get Proxy was " + ProxyUri);
                }
                if (!String.IsNullOrEmpty(ProxyUri) && !ProxyUri.StartsWith("https"))
                {
                    if (logs != null)
                    {
                        logs.WriteToLog("Detected proxy...");
                    }
                    WebProxy Proxy = new WebProxy(ProxyUri);
                    // Local addresses bypass the proxy and are contacted directly.
                    Proxy.BypassProxyOnLocal = true;
                    if (logs != null)
                    {
                        logs.WriteToLog("BypassProxyOnLocal = true");
                    }

                    // A setting chooses which of the current user's credential sets the proxy
                    // receives.
                    if (Properties.Settings.Default.UseNetworkCredsInProxy)
                    {
                        if (logs != null)
                        {
                            logs.WriteToLog("Using Network Credentials...");
                        }
                        Proxy.Credentials = CredentialCache.DefaultNetworkCredentials;
                    }
                    else
                    {
                        if (logs != null)
                        {
                            logs.WriteToLog("Using Default Credentials...");
                        }
                        Proxy.Credentials = CredentialCache.DefaultCredentials;
                    }
                    Proxyinfo = Proxy;
                    if (logs != null)
                    {
                        logs.WriteToLog("Proxy configured");
                    }
                }
                else
                {
                    if (logs != null)
                    {
                        logs.WriteToLog("No Proxy detected.");
                    }
                    Proxyinfo = null;
                }
            }
            if (logs != null)
            {
                logs.WriteLogSectionFooter("UTILITY - SetupProxy");
            }
            return Proxyinfo;
        }
        
        /// <summary>
        /// Detects the type by attempting a cast and catching the InvalidCastException. Subclasses
        /// of CheckBox pass, and a null argument casts without error, so null returns true. The
        /// three checks below work the same way for their types.
        /// </summary>
        public static bool IsCheckBox(Control c)
        {
            try
            {
                CheckBox cb;
                cb = (CheckBox)c;
                return true;
            }
            catch
            {
                return false;
            }
        }
        
        public static bool IsTextBox(Control c)
        {
            try
            {
                TextBox textbox;
                textbox = (TextBox)c;
                return true;
            }
            catch
            {
                return false;
            }
        }
        
        public static bool IsComboBox(Control c)
        {
            try
            {
                ComboBox cb;
                cb = (ComboBox)c;
                return true;
            }
            catch
            {
                return false;
            }
        }
        
        public static bool IsNumericUpDown(Control c)
        {
            try
            {
                NumericUpDown nud;
                nud = (NumericUpDown)c;
                return true;
            }
            catch
            {
                return false;
            }
        }
        
        /// <summary>
        /// TextBox is tested before ComboBox. Any other control type gives false.
        /// </summary>
        public static bool HasSelectedText(Control c)
        {
            if (IsTextBox(c))
            {
                return !String.IsNullOrEmpty(((TextBox)c).SelectedText);
            }
            else if (IsComboBox(c))
            {
                return !String.IsNullOrEmpty(((ComboBox)c).SelectedText);
            }
            return false;
        }
        
        /// <summary>
        /// Holds a field name and value used to filter by the current selection. Built from a name
        /// and value, it returns what was stored. Built from a control, every getter reads the
        /// control afresh and the stored values are ignored. For a text box named "txtTown" holding
        /// "Bristol", HumanDescription gives "txtTown='Bristol'".
        /// </summary>
        public class FilterBySelectionHolder
        {
            public string FieldName;
            private string _FieldValue;
            
            private string _HumanNameDescription;
            private string _HumanValueDescription;
            
            private Control SourceControl;
            
            public string FieldValue
            {
                get
                {
                    // With no source control, the value stored through the setter or constructor
                    // is returned.
                    if (SourceControl == null)
                    {
                        return _FieldValue;
                    }
                    if (Utilities.IsCheckBox(SourceControl))
                    {
                        // A check box gives its bit form from SqlHelpers, turned into text.
                        return SqlHelpers.ConvertBooleanToBit(((CheckBox)SourceControl).Checked)
                            .ToString();
                    }
                    else if (Utilities.IsTextBox(SourceControl))
                    {
                        // Only the highlighted part of the text is used when there is one, so a
                        // user can filter on part of a value.
                        if (Utilities.HasSelectedText(SourceControl))
                        {
                            return ((TextBox)SourceControl).SelectedText;
                        }
                        else
                        {
                            return SourceControl.Text;
                        }
                    }
                    else if (Utilities.IsComboBox(SourceControl))
                    {
                        if (Utilities.HasSelectedText(SourceControl))
                        {
                            return ((ComboBox)SourceControl).SelectedText;
                        }
                        else
                        {
                            return SourceControl.Text;
                        }
                    }
                    else
                    {
                        return SourceControl.Text;
                    }
                }
                set
                {
                    _FieldValue = value;
                }
            }
            
            public string HumanNameDescription
            {
                get
                {
                    if (SourceControl == null)
                    {
                        return _HumanNameDescription;
                    }
                    // A control-backed holder always reports the control's Name, even after the
                    // setter has been called.
                    return SourceControl.Name;
                }
                set
                {
                    _HumanNameDescription = value;
                }
            }
            
            public string HumanValueDescription
            {
                get {
                    if (SourceControl == null) {
                        return _HumanValueDescription;
                    }
                    // Check boxes read as "True" or "False" here, unlike FieldValue, which gives
                    // the bit form.
                    if (Utilities.IsCheckBox(SourceControl)) {
                        return ((CheckBox)SourceControl).Checked.ToString();
                    }
                    return FieldValue;
                }
                set {
                    _HumanValueDescription = value;
                }
            }
            
            public string HumanDescription
            {
                get
                {
                    // The value is placed between single quotes as it stands, so a quote inside it
                    // is not escaped.
                    return HumanNameDescription + "='" + HumanValueDescription + "'";
                }
            }
            
            public FilterBySelectionHolder(string FieldName, string FieldValue)
            {
                this.FieldName = FieldName;
                this.FieldValue = FieldValue;
            }
            
            /// <summary>
            /// FieldName takes the control's Name, and SourceControl stays set for the holder's
            /// lifetime.
            /// </summary>
            public FilterBySelectionHolder(Control c)
            {
                this.FieldName = c.Name;
                this.SourceControl = c;
            }
        }
        
        public static bool OpenInProgram(string filename)
        {
            // Web and ftp addresses skip the existence check and go straight to the shell. A local
            // path that does not exist throws, rather than returning false as OpenFileType does.
            if (!(filename.StartsWith("http://") || filename.StartsWith("https://") || filename.StartsWith("ftp://")))
            {
                if (File.Exists(filename) == false)
                {
                    throw new Exception("Could not open \"" + filename + "\" the file does not exist.");
                }
            }
            
            ProcessStartInfo pi;
            try {
                pi = new ProcessStartInfo(filename);
                Process.Start(pi);
                return true;
            }
            catch (Exception ex) {
                // The no-association case is recognised by exact message text. It offers the "Open
                // With" dialog, and the user's choice there does not change the false returned
                // below.
                if (ex.Message == "No application is associated with the specified file for this operation") {
                    if (DialogResult.Yes == MessageBox.Show(
                        "Unable to open \"" + filename + "\"" + 
                        "\nPlease ensure " + ( FileTypeDescription(filename) == null ? "a" : FileTypeDescription(filename) + " or an alternative " ) +" ." + Path.GetExtension(filename) + " viewer is installed." +
                        "\n\nWould you like to associate this filetype now?"
                        ,"Required application not found"
                        , MessageBoxButtons.YesNo
                        , MessageBoxIcon.Error)) {
                        pi = new ProcessStartInfo( Environment.GetEnvironmentVariable("windir") + "\\system32\\rundll32.exe");
                        pi.Arguments = " " + Environment.GetEnvironmentVariable("windir") + "\\shell32.dll, OpenAs_RunDLL ." + Path.GetExtension(filename); 
                        Process.Start(pi);
                    }
                }
                else
                {
                    MessageBox.Show("Unable to open filename \"" + filename + "\" due to an unspecfied error." +
                        "\n" + ex.Message.ToString()
                        , "Unspecified Error"
                        , MessageBoxButtons.OK
                        , MessageBoxIcon.Error);
                }
            }
            return false;
        }
        
        public static string FileTypeDescription(string filename)
        {
            // Takes everything from the last dot to the end and lower-cases it, so "Plan.DWG"
            // gives ".dwg". A name with no dot gives -1 from LastIndexOf, and Substring throws
            // ArgumentOutOfRangeException.
            string ext = filename.Substring(filename.LastIndexOf("."), filename.Length - filename.LastIndexOf(".")); 
            ext = ext.ToLower();
            switch (ext)
            {
                case ".doc":
                    return "Microsoft Word";
                case ".xls":
                    return "Microsoft Excel";
                case ".pdf":
                    return "Acrobat Reader";
                case ".mdb":
                case ".adp":
                case ".ade":
                    return "Microsoft Access";
                case ".dwg":
                    return "AutoCad";
                case ".bmp":
                case ".jpg":
                case ".png":
                case ".gif":
                case ".emf":
                case ".tif":
                    return "Paint";
                case ".txt":
                    return "Notepad";
                default:
                    return null;
            }
        }

        public static bool SetFocusIfAlreadyRunning(string processname)
        {
            // Windows will add .EXE to the end of the process name to identify it. 
            // if there is already an instance of the process running with that name, 
            // then set focus to it.

            string CurrentProcessName = processname;

            // GetProcessesByName also returns the current process when its name matches, so prc[0]
            // may be this process itself.
            Process[] prc = System.Diagnostics.Process.GetProcessesByName(CurrentProcessName);

            if ((prc.Length > 0))
            {
                IntPtr hWnd = prc[0].MainWindowHandle;
                // A minimized window is restored first, because SetForegroundWindow alone would
                // leave it minimized.
                if (IsIconic(hWnd))
                {
                    ShowWindowAsync(hWnd, SW_RESTORE);
                }
                SetForegroundWindow(hWnd);

                return true;
            }
            else
            {
                return false;
            }
        }
        
        public static bool IsImageFile(string filename)
        {
            // Case-insensitive, and the list matches the image group in FileTypeDescription.
            // Extensions such as ".jpeg" or ".tiff" give false, as does a name without an
            // extension.
            string strExtension = Path.GetExtension(filename).ToLowerInvariant();
            
            return strExtension == ".bmp"
                 | strExtension == ".jpg"
                 | strExtension == ".png"
                 | strExtension == ".gif"
                 | strExtension == ".emf"
                 | strExtension == ".tif";
        }
        
        /// <summary>
        /// Same output format as MD5Hash. FileShare.ReadWrite lets it hash a file that another
        /// process has open for writing, where MD5Hash would fail.
        /// </summary>
        public static string MD5HashFile(string filename)
        {
            if (File.Exists(filename) == false)
            {
                throw new Exception("Unable to hash filename \"" + filename + "\" file not found");
            }

            string strHash = "";
            string sTemp = "";
            byte[] buffer;
            FileStream fs = null;
            
            MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();

            try
            {
                fs = new FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);

                buffer = md5.ComputeHash(fs);
                
                fs.Close();
                
                sTemp = BitConverter.ToString(buffer);
                sTemp = sTemp.Replace("-","");
                
                strHash = sTemp;
            }
            catch (Exception)
            {
                throw;
            }
            return strHash;
        }
        
        public static bool IsFileIdentical(string File1, string File2)
        {
            // Both files must exist, or MD5Hash throws. Each file is read in full, and equal
            // digests are taken to mean identical contents.
            return Utilities.MD5Hash(File1) == Utilities.MD5Hash(File2);
        }
        
        public static string ParseSoapExceptionText(string SoapExceptionText)
        {
            // Passing false selects the branch of ExtractString that lower-cases both text and
            // delimiters, so these searches ignore case. "...SoapException: Invalid login\n   at
            // ..." gives "Invalid login".
            string strMessage = ExtractString(SoapExceptionText, "SoapException: ", "\n", false);
            if (!String.IsNullOrEmpty(strMessage))
            {
                return strMessage;
            }
            else
            {
                // With no newline after the marker, the text up to the inner-exception arrow is
                // tried instead.
                strMessage = ExtractString(SoapExceptionText, "SoapException: ", " --->", false);
            }

            if (strMessage == "Server was unable to process request.")
            {
                strMessage = ExtractString(SoapExceptionText, "-->", "\n", false);
                // Keeps what follows the first colon, leading space included: " System.Exception:
                // Bad data" gives " Bad data". With no colon, IndexOf gives -1, the start becomes
                // 0, and the whole text is kept.
                strMessage = strMessage.Substring(strMessage.IndexOf(":") + 1);
            }
            
            if (String.IsNullOrEmpty(strMessage))
            {
                // When nothing could be extracted, the full original text is returned rather than
                // an empty message.
                return SoapExceptionText.ToString();
            }
            
            return strMessage;
        }
        
        /// <summary>
        /// Returns the text between the first BeginDelim and the next EndDelim after it, or "" when
        /// either is not found. For "a[bc]d" with "[" and "]", begin is 1 and end is 4, so
        /// Substring(2, 2) gives "bc". The end position must also exceed 1.
        /// </summary>
        public static string ExtractString(string Source, string BeginDelim, string EndDelim, bool CaseInSensitive)
        {
            int intBeginPosition;
            int intEndPosition;

            if (CaseInSensitive)
            {
                intBeginPosition = Source.IndexOf(BeginDelim);
                intEndPosition = Source.IndexOf(EndDelim, intBeginPosition + BeginDelim.Length);
            }
            else
            {
                // Positions found in the lower-cased copy are used to cut the original Source, so
                // the returned text keeps its case.
                string strFindSource = Source.ToLower();
                intBeginPosition = strFindSource.IndexOf(BeginDelim.ToLower());
                intEndPosition = strFindSource.IndexOf(EndDelim.ToLower(), intBeginPosition + BeginDelim.Length);
            }
            
            if (intBeginPosition > -1 & intEndPosition > 1)
            {
                return Source.Substring((intBeginPosition + BeginDelim.Length), (intEndPosition - intBeginPosition - BeginDelim.Length));
            }
            else
            {
                return "";
            }
        }
        
        /// <summary>
        /// row_data is read row after row: columns {"A","B"} with data {"1","2","3",null} give rows
        /// (1,2) and (3,""). Every column is string typed and null cells become "". The data length
        /// must be a multiple of the column count, otherwise the last row reads past the array and
        /// throws IndexOutOfRangeException.
        /// </summary>
        public static DataTable ConvertArrayToDataTable(string table_name, string[] column_names, string[] row_data)
        {
            DataTable table = new DataTable();

            for (int i = 0; i < column_names.Length; i++)
            {
                table.Columns.Add(new DataColumn(column_names[i].ToString(), typeof(string)));
            }

            int j = 0;
            for (int i = 0; i < row_data.Length; i += column_names.Length)
            {
                DataRow row = table.NewRow();
                for (int k = 0; k < column_names.Length; k++)
                {
                    if (row_data[j] != null)
                    {
                        row[column_names[k].ToString()] = row_data[j].ToString();
                    }
                    else
                    {
                        row[column_names[k].ToString()] = "";
                    }
                    j++;
                }
                table.Rows.Add(row);
            }

            table.TableName = table_name;

            return table;
        }
        
        public static bool DoesBoilerDatabaseExist(SQLServer server)
        {
            DataRow dr;
            // A missing row returns false, a version of "1" returns false, and any other value
            // returns true.
            dr = server.GetDataRow("select [BoilerDatabaseVersion] from [983 RdSAP2005-SAP - Boiler Database Information]");
            if (dr == null) {
                return false;
            }
            else
            {
                if (dr["BoilerDatabaseVersion"].ToString() == "1")
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
        }
        
        /// <summary>
        /// Joins without spaces: {1,2,3} gives "1,2,3", and an empty list gives "". TrimEnd strips
        /// every trailing comma, including any that end the last item's own text.
        /// </summary>
        public static string CommaSeparateArrayListItems(ArrayList list)
        {
            StringBuilder str = new StringBuilder();
            for (int i = 0; i < list.Count; i++)
            {
                str.Append(list[i].ToString());
                str.Append(",");
            }
            return str.ToString().TrimEnd(new char[] { ',' });
        }
        
        /// <summary>
        /// Copies the value of each public field of CopyFrom into the public field of the same name
        /// on CopyTo, static fields included. Fields with no namesake are skipped. Properties are
        /// not copied, and reference values are shared rather than cloned. A type mismatch makes
        /// SetValue throw ArgumentException. The same CopyTo object is returned.
        /// </summary>
        public static object ReflectionCopyTo(object CopyFrom, object CopyTo)
        {
            foreach (FieldInfo fi in CopyFrom.GetType().GetFields())
            {
                FieldInfo ToFi = CopyTo.GetType().GetField(fi.Name);
                if (ToFi != null)
                {
                    object OldValue = ToFi.GetValue(CopyTo);
                    
                    FieldInfo FromFi = CopyFrom.GetType().GetField(fi.Name);
                    object NewValue = FromFi.GetValue(CopyFrom);
                    
                    CopyTo.GetType().GetField(fi.Name).SetValue(CopyTo, NewValue);
                }
            }
            return CopyTo;
        }

        /// <summary>
        /// Each call writes a separate log entry named with the time in 12-hour form, so 14:05:09
        /// gives "EXCEPTION - 02-05-09". Any failure while logging is swallowed, so HandleException
        /// goes on to show its dialog.
        /// </summary>
        public static void LogGeneralException(Exception ex) // Creates a log file to assist in diagnosing internal errors
        {
            try
            {
                using (LogFile log = new LogFile(String.Format("EXCEPTION - {0:hh-mm-ss}", DateTime.Now)))
                {
                    log.WriteLogSectionHeader("EXCEPTION");
                    log.WriteExceptionToLog(ex.ToString());
                    log.WriteLogSectionFooter("EXCEPTION");
                }
            }
            catch { }
        }
    }
}
