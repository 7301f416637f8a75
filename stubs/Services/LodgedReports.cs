// Part of the stand-in for the remote services (see Program.cs): the register of lodged energy
// performance certificates that Tools > RdSAP 2005 > Download lodged EPCs fetches from.
// GET .../RetrieveReport.aspx?rrn=RRN answers with the certificate (PDF) of that lodged RRN, made
// from its [Sap - Lodged] row in the database this stand-in serves, with the property's address
// and its RdSAP 2005 ratings; an RRN that was not lodged gets 404.
using System;
using System.Data.SqlClient;
using System.IO;
using System.Net;
using PdfSharpCore.Drawing;

namespace LifespanServices
{
    class LodgedReports
    {
        const string Select = "SELECT [Sap - Lodged].[RRN], [Sap - Lodged].[LodgedDate], [Sap - Lodged].[FirstName], [Sap - Lodged].[LastName], "
            + "[Sap - Lodged].[CertificateNumber], [Sap - Lodged].[SAPVersion], [Surveys - Properties].[UPRN], [Surveys - Properties].[Address1], "
            + "[Surveys - Properties].[Address2], [Surveys - Properties].[Town], [Surveys - Properties].[Postcode], "
            + "[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_SAPrating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_SAPband], "
            + "[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_SAPrating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_SAPband], "
            + "[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_EIrating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_EIband], "
            + "[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_EIrating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_EIband] "
            + "FROM [Sap - Lodged] LEFT OUTER JOIN [Surveys - Properties] ON [Surveys - Properties].[PropertyCode] = [Sap - Lodged].[PropertyCode] "
            + "LEFT OUTER JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] ON [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[PropertyCode] = [Sap - Lodged].[PropertyCode] "
            + "WHERE [Sap - Lodged].[RRN] = @rrn ORDER BY [Sap - Lodged].[LodgedID] DESC";
        readonly string connectionString;

        public LodgedReports(string connectionString)
        {
            this.connectionString = connectionString;
        }

        public void Handle(HttpListenerContext context)
        {
            string rrn = context.Request.QueryString["rrn"] ?? "";
            var pdf = new PdfSharpCore.Pdf.PdfDocument();
            using (var connection = new SqlConnection(connectionString))
            using (var command = new SqlCommand(Select, connection))
            {
                command.Parameters.AddWithValue("@rrn", rrn);
                connection.Open();
                using (SqlDataReader row = command.ExecuteReader())
                {
                    if (!row.Read())
                    {
                        context.Response.StatusCode = 404;
                        return;
                    }
                    string Text(string name) => Convert.ToString(row[name]);
                    var page = pdf.AddPage();
                    page.Size = PdfSharpCore.PageSize.A4;
                    XFont title = new XFont("Arial", 16, XFontStyle.Bold), bold = new XFont("Arial", 10, XFontStyle.Bold), plain = new XFont("Arial", 10);
                    double y = 50;
                    using (XGraphics g = XGraphics.FromPdfPage(page))
                    {
                        void Line(string text, XFont font, double gap = 16) { g.DrawString(text ?? "", font, XBrushes.Black, 50, y); y += gap; }
                        Line("Energy Performance Certificate", title, 30);
                        Line(Text("Address1"), plain); Line(Text("Address2"), plain); Line(Text("Town"), plain); Line(Text("Postcode"), plain, 28);
                        Line("Report reference number: " + Text("RRN"), bold);
                        Line("UPRN: " + Text("UPRN") + "    Lodged: " + (row["LodgedDate"] is DateTime d ? d.ToString("dd/MM/yyyy") : "") + "    " + Text("SAPVersion"), plain);
                        Line("Assessor: " + Text("FirstName") + " " + Text("LastName") + "    Certificate number: " + Text("CertificateNumber"), plain, 28);
                        Line("Rating                         Current      Potential", bold);
                        Line("Energy efficiency (SAP)     " + Text("Current_SAPrating") + " " + Text("Current_SAPband") + "           " + Text("Potential_SAPrating") + " " + Text("Potential_SAPband"), plain);
                        Line("Environmental impact (EI)   " + Text("Current_EIrating") + " " + Text("Current_EIband") + "           " + Text("Potential_EIrating") + " " + Text("Potential_EIband"), plain);
                    }
                }
            }
            var file = new MemoryStream();
            pdf.Save(file, false);
            context.Response.ContentType = "application/pdf";
            context.Response.ContentLength64 = file.Length;
            file.WriteTo(context.Response.OutputStream);
        }
    }
}
