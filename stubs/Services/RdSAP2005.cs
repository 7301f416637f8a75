// Part of the stand-in for the remote SOAP services (see Program.cs): the RdSAP 2005 transfer
// service. The ratings and improvement measures come from the program's own RdSAP 9.83
// calculation (002, CalculateRdSAP983) against the database; the energy certificate is a PDF made
// here from those figures and served under /Reports; posted surveys are stored in the data folder.
using System;
using System.IO;
using System.Reflection;
using System.Xml.Serialization;
using Lifespan.RdSAP2005WS;
using PdfSharpCore.Drawing;
using Calc = RdSAP983Calculation.SAP2005Calculations;

namespace LifespanServices
{
    class RdSAP2005
    {
        readonly string connectionString;
        readonly string folder;

        public RdSAP2005(string connectionString, string folder)
        {
            this.connectionString = connectionString;
            this.folder = folder;
        }

        public SAP2005Improvements RdSAP2005_Improvement(SAP2005DataReduced re)
        {
            var calculation = new RdSAP983Calculation.CalculateRdSAP983(connectionString);
            return Copy<SAP2005Improvements>(calculation.RdSAP2005_Improvement(Copy<Calc.SAP2005DataReduced>(re)));
        }

        public SAP2005Improvements RdSAP2005_Improvement_Recalculate(SAP2005DataReduced re, SAP2005Improvements im)
        {
            var calculation = new RdSAP983Calculation.CalculateRdSAP983(connectionString);
            return Copy<SAP2005Improvements>(calculation.RdSAP2005_Improvement_Recalculate(Copy<Calc.SAP2005DataReduced>(re), Copy<Calc.SAP2005Improvements>(im)));
        }

        /// <summary>Makes the certificate and returns the address it can be fetched from.</summary>
        public string RdSAP2005_Improvement_EPCReport(SAP2005DataReduced re, SAP2005SurveyDetails sd, SAP2005Improvements im)
        {
            if (im == null)
                im = RdSAP2005_Improvement(re);
            sd = sd ?? new SAP2005SurveyDetails();
            string name = Guid.NewGuid().ToString("N") + ".pdf";
            Directory.CreateDirectory(Path.Combine(folder, "Reports"));

            var pdf = new PdfSharpCore.Pdf.PdfDocument();
            var page = pdf.AddPage();
            page.Size = PdfSharpCore.PageSize.A4;
            XFont title = new XFont("Arial", 16, XFontStyle.Bold), bold = new XFont("Arial", 10, XFontStyle.Bold), plain = new XFont("Arial", 10);
            double y = 50;
            using (XGraphics g = XGraphics.FromPdfPage(page))
            {
                void Line(string text, XFont font, double gap = 16) { g.DrawString(text ?? "", font, XBrushes.Black, 50, y); y += gap; }
                Line("Energy Performance Certificate (estimate)", title, 30);
                Line(sd.address1, plain); Line(sd.address2, plain); Line(sd.town, plain); Line(sd.postcode, plain);
                Line("UPRN: " + sd.uprn + "    Survey date: " + (re?.SurveyDate is DateTime d ? d.ToString("dd/MM/yyyy") : ""), plain, 28);
                Line("Rating                         Current      Potential", bold);
                Line("Energy efficiency (SAP)     " + im.Current_SAPrating + " " + im.Current_SAPband + "           " + im.Potential_SAPrating + " " + im.Potential_SAPband, plain);
                Line("Environmental impact (EI)   " + im.Current_EIrating + " " + im.Current_EIband + "           " + im.Potential_EIrating + " " + im.Potential_EIband, plain, 28);
                Line("Recommended measures          SAP change    Saving per year", bold);
                foreach (char c in "ABCDEFGHIJKLMNOPQRSTUV")
                {
                    double change = Field<double>(im, c + "_SAPchange");
                    if (change == 0 && Field<int>(im, c + "_CostSaving") == 0)
                        continue;
                    Line(c + "  " + Field<string>(im, c + "_Status") + "    " + change.ToString("+0.0;-0.0") + "    £" + Field<int>(im, c + "_CostSaving")
                        + "    rating after: " + Field<int>(im, c + "_SAPrating") + " " + Field<string>(im, c + "_SAPband"), plain);
                }
            }
            pdf.Save(Path.Combine(folder, "Reports", name));
            return "http://" + SoapService.RequestHost.Value + "/Reports/" + name;
        }

        public bool RdSAP2005_PostToCompanyAccount(SAP2005DataReduced re, SurveysProperties sp, string username, string password)
        {
            Store(folder, username, sp?.PropertyCode ?? re?.PropertyCode ?? 0, re, sp);
            return true;
        }

        /// <summary>Saves a posted survey and its property record under Posted/&lt;user&gt;/.</summary>
        public static void Store(string folder, string username, long propertyCode, object data, object properties)
        {
            string dir = Path.Combine(folder, "Posted", string.Concat((username ?? "").Split(Path.GetInvalidFileNameChars())));
            Directory.CreateDirectory(dir);
            string stem = Path.Combine(dir, propertyCode + "_" + DateTime.Now.ToString("yyyyMMddHHmmssfff"));
            foreach (var (suffix, value) in new[] { (".survey.xml", data), (".property.xml", properties) })
                if (value != null)
                    using (var file = File.Create(stem + suffix))
                        new XmlSerializer(value.GetType()).Serialize(file, value);
        }

        static T Field<T>(object o, string name) => (T)(o.GetType().GetProperty(name)?.GetValue(o) ?? default(T));

        /// <summary>
        /// Copies every value between the service's data class and 002's structure of the same
        /// name, member by member by name (properties on the one side, fields on the other).
        /// </summary>
        static T Copy<T>(object source)
        {
            object target = Activator.CreateInstance(typeof(T));
            if (source == null)
                return (T)target;
            const BindingFlags all = BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase;
            foreach (MemberInfo from in source.GetType().GetMembers(BindingFlags.Public | BindingFlags.Instance))
            {
                object value = from is PropertyInfo p && p.GetIndexParameters().Length == 0 ? p.GetValue(source)
                    : from is FieldInfo f ? f.GetValue(source) : null;
                if (value == null)
                    continue;
                if (typeof(T).GetField(from.Name, all) is FieldInfo tf)
                    tf.SetValue(target, Convert(value, tf.FieldType));
                else if (typeof(T).GetProperty(from.Name, all) is PropertyInfo tp && tp.CanWrite)
                    tp.SetValue(target, Convert(value, tp.PropertyType));
            }
            return (T)target;
        }

        static object Convert(object value, Type type)
        {
            if (type.IsInstanceOfType(value) || type == typeof(object))
                return value;
            return System.Convert.ChangeType(value, Nullable.GetUnderlyingType(type) ?? type, System.Globalization.CultureInfo.InvariantCulture);
        }
    }
}
