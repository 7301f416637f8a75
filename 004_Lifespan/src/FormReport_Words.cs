/*
 * Connects the report options form to five document save formats, matched by index. The last base
 * argument is true, where the spreadsheet form passes false.
 */
using Aspose.Words;

namespace Lifespan
{
    /// <summary>Options of a document report (FormReportOptions with the document formats).</summary>
    public class FormReport_Words : FormReportOptions<SaveFormat>
    {
        /// <summary>
        /// Index 2 pairs "PDF (.pdf)" with SaveFormat.Pdf and ".pdf". All three arrays must keep
        /// the same length and order.
        /// </summary>
        public FormReport_Words()
            : base(new[] { "Word 97-2003 (.doc)", "Rich text (.rtf)", "PDF (.pdf)", "Web page (.html)", "Plain text (.txt)" },
                   new[] { SaveFormat.Doc, SaveFormat.Rtf, SaveFormat.Pdf, SaveFormat.Html, SaveFormat.Text },
                   new[] { ".doc", ".rtf", ".pdf", ".html", ".txt" }, true)
        {
        }
    }
}
