/*
 * Builds and previews a printable blank survey form. The four check boxes choose which sections
 * BuildLines fetches from the lookup DAOs into a list of text lines. SaveFields, run by the OK
 * button relabelled Print, stores that list, opens a print preview and returns false, so the
 * dialog stays open for another run. PrintPage walks the shared list from nextLine, so the index
 * carries across pages and is reset at the start of each print run.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Prints the blank property survey form the surveyors fill in on site: the chosen sections
    /// list the current survey design (attributes with their values, elements with their
    /// sub-elements, condition and priority codes) with a box to tick or fill in beside each.
    /// </summary>
    public class FormSettingsPrintSurveyForm : FormSettingsFields
    {
        private CheckBox attributes, elements, conditions, priorities;
        /// <summary>
        /// Built fresh by each SaveFields call. PrintPage reads it and advances nextLine, the index
        /// of the first line not yet drawn.
        /// </summary>
        private List<string> lines;
        private int nextLine;

        public FormSettingsPrintSurveyForm()
        {
            Text = "Property Survey Form";
            attributes = Section("Property attributes:");
            elements = Section("Elements:");
            conditions = Section("Condition codes:");
            priorities = Section("Priority codes:");
            buttonOk.Text = "&Print...";
        }

        private CheckBox Section(string caption)
        {
            CheckBox box = new CheckBox();
            // Every section starts ticked, so an untouched dialog prints all four.
            box.Checked = true;
            box.AutoSize = true;
            AddField(caption, box);
            return box;
        }

        /// <summary>The form's text, one line a row; a line starting with "#" is a heading.</summary>
        private List<string> BuildLines()
        {
            List<string> result = new List<string>();
            result.Add("#Property Survey Form");
            result.Add("UPRN: ____________________   Address: ______________________________________");
            result.Add("Surveyor: ________________   Date: ___________");
            if (attributes.Checked)
            {
                result.Add("#Property attributes");
                LookupPropertyValueDao values = new LookupPropertyValueDao();
                foreach (LookupPropertyAttribute attribute in new LookupPropertyAttributeDao().SelectMultipleLookupPropertyAttribute())
                {
                    List<string> choices = new List<string>();
                    foreach (LookupPropertyValue value in values.SelectMultipleLookupPropertyValue(attribute.AttributeCode))
                        choices.Add("[ ] " + value.Value);
                    // An attribute with a value list prints one tick box per value, otherwise a
                    // blank rule: an attribute Type with values A and B prints "Type:  [ ] A   [ ]
                    // B".
                    result.Add(attribute.Attribute + ":  " + (choices.Count > 0 ? string.Join("   ", choices.ToArray()) : "____________________"));
                }
            }
            if (elements.Checked)
            {
                result.Add("#Elements (condition / priority / remaining life)");
                LookupSubElementDao subElements = new LookupSubElementDao();
                foreach (LookupElement element in new LookupElementDao().SelectMultipleLookupElement())
                {
                    result.Add(element.ElementName);
                    // Each sub-element line is indented and gets three blanks, for the condition,
                    // priority and remaining life named in the heading.
                    foreach (LookupSubElement sub in subElements.SelectMultipleLookupSubElement(element.ElementCode))
                        result.Add("      " + sub.SubelementName + "   ____ / ____ / ____");
                }
            }
            if (conditions.Checked)
            {
                result.Add("#Condition codes");
                foreach (LookupCondition condition in new LookupConditionDao().SelectMultipleLookupCondition())
                    result.Add(condition.Condition + "   " + condition.ShortDescription);
            }
            if (priorities.Checked)
            {
                result.Add("#Priority codes");
                foreach (LookupPriority priority in new LookupPriorityDao().SelectMultipleLookupPriority())
                    result.Add(priority.Priority + "   " + priority.ShortDescription);
            }
            return result;
        }

        private void PrintPage(object sender, PrintPageEventArgs e)
        {
            using (Font body = new Font(FontFamily.GenericSansSerif, 9F))
            using (Font heading = new Font(FontFamily.GenericSansSerif, 11F, FontStyle.Bold))
            {
                // Each page starts at the top margin and draws from the first undrawn line until
                // the next line would cross the bottom margin.
                float y = e.MarginBounds.Top;
                while (nextLine < lines.Count)
                {
                    string line = lines[nextLine];
                    Font font = line.StartsWith("#") ? heading : body;
                    float height = font.GetHeight(e.Graphics) * 1.4F;
                    if (y + height > e.MarginBounds.Bottom)
                    {
                        // The line is left undrawn and nextLine is unchanged, so the next
                        // PrintPage call starts the new page with it.
                        e.HasMorePages = true;
                        return;
                    }
                    // TrimStart drops the heading marker so it never prints.
                    e.Graphics.DrawString(line.TrimStart('#'), font, Brushes.Black, e.MarginBounds.Left, y);
                    y += height;
                    nextLine++;
                }
                e.HasMorePages = false;
            }
        }

        protected override bool SaveFields()
        {
            lines = BuildLines();
            nextLine = 0;
            PrintDocument document = new PrintDocument();
            document.DocumentName = Text;
            // PrintPreviewDialog renders the document for the preview and again if the user prints
            // from it. Resetting here starts each run at the first line rather than past the end.
            document.BeginPrint += delegate { nextLine = 0; };
            document.PrintPage += PrintPage;
            PrintPreviewDialog preview = new PrintPreviewDialog();
            preview.Document = document;
            preview.ShowDialog(this);
            // False keeps this dialog open after the preview closes, so the user can change the
            // sections and print again.
            return false;
        }
    }
}
