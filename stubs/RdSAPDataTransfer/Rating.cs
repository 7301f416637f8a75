// Part of the stand-in for the RdSAP 9.91 editing-session service: the service's work when a
// session's data arrives. It rates the survey with 001's RdSAP 9.91 code and saves the survey,
// its ratings and its improvement measures in the program's database (the 9.91 tables the
// program reads back when the editing window closes). A New session's data is empty (the program
// sends the project alone): its survey is the property's RdSAP 2009 survey, converted as 001 converts it to 9.91.
using System.Data.SqlClient;
using System.IO;
using System.Xml.Linq;
using System.Xml.Serialization;
using Lifespan.Transfer_Objects;
using RdSAP2009;
using static RdSAP2009.SAP2009;
using static RdSAP2009.SAP2009Calculations;

namespace RdSAPDataTransferService
{
    public static class Rating
    {
        /// <summary>Rates and saves the session's survey; returns what the session shows of it.</summary>
        public static XElement RateAndSave(XDocument body, XElement session, string connectionString)
        {
            RdSAPDataTransfer transfer;
            using (StringReader text = new StringReader(body.ToString()))
                transfer = (RdSAPDataTransfer)new XmlSerializer(typeof(RdSAPDataTransfer)).Deserialize(text);
            SAP2009sqlInterface.sqlSetConnectionString(connectionString);
            RdSAP2009Calculations calc = new RdSAP2009Calculations();
            int propertyCode = int.Parse(session.Element("PropertyCode").Value);
            RdSAP2009Data re = transfer.Data;
            SAP2009Improvements im = new SAP2009Improvements();
            using (SqlConnection connection = new SqlConnection(connectionString))
            {
                connection.Open();
                if (session.Element("Mode").Value == "New")
                {
                    SqlCommand select = new SqlCommand("select * from [P_Data_RDSAP] where [PropertyCode] = @PropertyCode", connection);
                    select.Parameters.AddWithValue("@PropertyCode", propertyCode);
                    SqlDataReader reader = select.ExecuteReader();
                    using (reader)
                    {
                        if (!reader.Read())
                            return new XElement("Rating", "The property has no survey to rate.");
                        calc.ConvertRDSAP2009ToVersion991(ref reader, ref re, reader["BoilerDatabaseVersion"] as string, reader["BoilerDatabaseDate"], reader["EDVersion"] as string, reader["EDDate"]);
                    }
                    re.SAPSystem = "Existing Dwelling";
                    re.SAPversion = "RdSAP 2009 (Worksheet 9.91)";
                }
                re.PropertyCode = propertyCode;

                SAP2009Data fe = new SAP2009Data(), feImproved = new SAP2009Data();
                SAP2009Calc results = new SAP2009Calc(), resultsImproved = new SAP2009Calc();
                RdSAP2009Data reImproved = new RdSAP2009Data();
                SAP2009EnergyUse energyUse = new SAP2009EnergyUse();
                calc.LoadStaticValues();
                calc.CalculateRDSAP2009_Initialise2();
                if (!calc.CalculateRDSAP2009(ref re, ref fe, ref results, sapCalculationType.Normal, false)
                    || !calc.RDCalculateImprovementMeasures(re, results, ref reImproved, ref feImproved, ref resultsImproved, ref im, ref energyUse, sapCalculationType.Normal, false))
                    return new XElement("Rating", new XElement("Error", calc.ErrorMessage), new XElement("Field", calc.ErrorFieldNameRDSAP));
                im.PropertyCode = propertyCode;

                SqlCommand delete = new SqlCommand("delete from [991 RdSAP2009-P_Data_RDSAP_991_1] where [PropertyCode] = @PropertyCode; " +
                                                   "delete from [991 RdSAP2009-P_Data_RDSAP_991_2] where [PropertyCode] = @PropertyCode; " +
                                                   "delete from [991 RdSAP2009-P_Data_RDSAP_991_3] where [PropertyCode] = @PropertyCode; " +
                                                   "delete from [991 RdSAP2009-P_Improvements_RDSAP] where [PropertyCode] = @PropertyCode", connection);
                delete.Parameters.AddWithValue("@PropertyCode", propertyCode);
                delete.ExecuteNonQuery();
                for (int segment = 1; segment <= 3; segment++)
                    new SqlCommand("insert into [991 RdSAP2009-P_Data_RDSAP_991_" + segment + "] (" + calc.FormatReducedEnergyFieldNames(segment) + ") values (" +
                                   calc.FormatReducedEnergyFieldValues(re, segment) + ")", connection).ExecuteNonQuery();
                new SqlCommand("insert into [991 RdSAP2009-P_Improvements_RDSAP] (" + calc.FormatReducedImprovementFieldNames() + ") values (" +
                               calc.FormatReducedImprovementFieldValues(im) + ")", connection).ExecuteNonQuery();
            }
            return new XElement("Rating",
                new XElement("SAP", re.SAPBand + re.SAPrating), new XElement("EI", re.EIBand + re.EIRating),
                new XElement("PotentialSAP", im.Potential_SAPband + im.Potential_SAPrating), new XElement("PotentialEI", im.Potential_EIband + im.Potential_EIrating));
        }
    }
}
