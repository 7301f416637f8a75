/*
 * Batch recalculation of RdSAP 9.91 surveys reuses the base form's dialog, progress window,
 * aPropertyCodes list and CalculationErrors list. BatchCalculateRdSAP opens one SQL connection and
 * walks the property codes in order. When SaveUncalculatedOnly is ticked, it skips codes whose
 * stored SAP value is non-zero. Each remaining code goes to CalculateProperty. That method reads
 * the property, the joined rating data and any improvements row, and runs the rating and then the
 * improvement measures. On failure it records an error and deletes the improvements. On success it
 * saves the ratings, inserts or updates the improvements and writes an input-data PDF. Any
 * exception ends the whole batch.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;

using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;

using RdSAP2009;
using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;

namespace Lifespan
{
    /// <summary>
    /// The RdSAP 9.91 form of FormRdSAP2009Calculate: same dialog and the same per-property steps,
    /// but the surveys are read from and saved to the [991 RdSAP2009-...] tables.
    /// </summary>
    public class FormRdSAP2009_991Calculate : FormRdSAP2009Calculate
    {
        /// <summary>
        /// The folder name sits under SystemSettings.TempPath, with one pID_ subfolder per
        /// property.
        /// </summary>
        private const string strOutputDir991 = "RdSAP2009_991Outputs";
        /// <summary>
        /// This table is both read for the skip check and written with the ratings.
        /// </summary>
        private const string strData1 = "991 RdSAP2009-P_Data_RDSAP_991_1";
        private const string strImprovements = "991 RdSAP2009-P_Improvements_RDSAP";

        /// <summary>
        /// This instance is used only to create the output folders.
        /// </summary>
        private SAP2009General objGeneral991 = new SAP2009General();

        public FormRdSAP2009_991Calculate()
        {
            this.Name = "FormRdSAP2009_991Calculate";
        }

        /// <summary>
        /// Runs on the worker thread, in the order of the 2009 form: read the UPRN, the rating data
        /// (the three 9.91 data tables joined) and any improvements, calculate, calculate the
        /// improvement measures, save the ratings, write or delete the improvements, then write
        /// the input-data PDF.
        /// </summary>
        protected override void BatchCalculateRdSAP()
        {
            // One calculator serves every property. Static values are loaded once, and
            // CalculateRDSAP2009_Initialise2 resets the calculator per property.
            RdSAP2009Calculations objRdSAP2009Calculation = new RdSAP2009Calculations();
            // The code is declared outside the try so the catch can name the property that failed.
            // It stays 0 if the failure comes before the first code is read.
            int PropertyCode = 0;
            try
            {
                SAP2005General.ShowHourglass(true);
                frmProgress.ResetProgress(aPropertyCodes.Count, 1);
                frmProgress.UpdateProgress("Calculating 0 of " + aPropertyCodes.Count + "...", false);

                objRdSAP2009Calculation.LoadStaticValues();

                // The using block disposes the single connection even when an exception leaves the
                // loop.
                using (SQLServer server = Utilities.CreateSqlServer())
                {
                    for (int i = 0; i < aPropertyCodes.Count; i += 1)
                    {
                        frmProgress.UpdateProgress("Calculating " + (i + 1) + " of " + aPropertyCodes.Count + "...", true);
                        PropertyCode = Convert.ToInt32(aPropertyCodes[i]);

                        // Only properties with no stored SAP value (or no row) are calculated.
                        if (SaveUncalculatedOnly.Checked)
                        {
                            object oValue = server.ExecuteScalar("select [SAPvalue] from [" + strData1 + "] where [PropertyCode] = @PropertyCode",
                                                                 new SqlParameter("@PropertyCode", PropertyCode));
                            if (oValue != null && oValue != DBNull.Value && Convert.ToDouble(oValue) != 0.0)
                                continue;
                        }

                        CalculateProperty(server, objRdSAP2009Calculation, PropertyCode);
                    }
                }

                frmProgress.UpdateProgress("Completed with " + CalculationErrors.Count + " error(s)...", true);
                // Completed is reached only when every code has been handled without an exception.
                Completed();
            }
            catch (Exception Ex)
            {
                // Properties saved before the exception keep their results. The rest of the list
                // is not processed.
                Utilities.HandleException("Unable to recalculate RdSAP 9.91 survey for PropertyCode " +
                                           PropertyCode.ToString(), Ex);
            }
            finally
            {
                SAP2005General.ShowHourglass(false);
            }
        }

        /// <summary>
        /// Returns silently, with no error recorded, when the property row or the joined data row
        /// is missing.
        /// </summary>
        private void CalculateProperty(SQLServer server, RdSAP2009Calculations objCalc, int PropertyCode)
        {
            RdSAP2009Data reNormal = new RdSAP2009Data();
            SAP2009Data feNormal = new SAP2009Data();
            SAP2009Calc calcNormal = new SAP2009Calc();
            RdSAP2009Data reImproved = new RdSAP2009Data();
            SAP2009Data feImproved = new SAP2009Data();
            SAP2009Calc calcImproved = new SAP2009Calc();
            SAP2009Improvements im = new SAP2009Improvements();
            SAP2009EnergyUse EnergyUse = new SAP2009EnergyUse();
            bool bCalculateOK = false;

            DataRow property = GetRow(server, "select * from [Surveys - Properties] where [PropertyCode] = @PropertyCode", PropertyCode);
            if (property == null)
                return;

            // The inner joins mean a property missing from any one of the three tables yields no
            // row and is skipped.
            DataRow data = GetRow(server, @"
select 
    [991 RdSAP2009-P_Data_RDSAP_991_1].*,
    [991 RdSAP2009-P_Data_RDSAP_991_2].*,
    [991 RdSAP2009-P_Data_RDSAP_991_3].*
from [991 RdSAP2009-P_Data_RDSAP_991_1]
    inner join [991 RdSAP2009-P_Data_RDSAP_991_2]
    on [991 RdSAP2009-P_Data_RDSAP_991_2].[PropertyCode] = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]
    inner join [991 RdSAP2009-P_Data_RDSAP_991_3]
    on [991 RdSAP2009-P_Data_RDSAP_991_3].[PropertyCode] = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]
where [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode] = @PropertyCode", PropertyCode);
            if (data == null)
                return;
            reNormal = RdSapDataRowReaders.ToRdSAP2009Data(data);

            // This row decides two things: the improvements start from stored values rather than
            // defaults, and the later save is an update rather than an insert.
            DataRow improvements = GetRow(server, "select * from [" + strImprovements + "] where [PropertyCode] = @PropertyCode", PropertyCode);
            if (improvements != null)
                im = RdSapDataRowReaders.ToSAP2009Improvements(improvements);

            // The reset must come before CalculateRDSAP2009, because the calculator still holds
            // the previous property's state.
            objCalc.CalculateRDSAP2009_Initialise2();
            bCalculateOK = objCalc.CalculateRDSAP2009(ref reNormal, ref feNormal, ref calcNormal, sapCalculationType.Improved, false);
            if (bCalculateOK)
            {
                // The measures run only after a successful rating. They start from reNormal and
                // calcNormal and fill the improved copies, im and EnergyUse.
                bCalculateOK = objCalc.RDCalculateImprovementMeasures(reNormal, calcNormal, ref reImproved, ref feImproved,
                                                                      ref calcImproved, ref im, ref EnergyUse,
                                                                      sapCalculationType.Improved, false);
            }

            // A failure in either stage is handled the same way, with the message read from
            // objCalc.ErrorMessage.
            if (!bCalculateOK)
            {
                CalcErrors c = new CalcErrors();
                c.UPRN = Convert.ToString(property["UPRN"]);
                c.Error = objCalc.ErrorMessage;
                CalculationErrors.Add(c);
                // Old measures are not kept next to a failed rating.
                server.Execute("delete from [" + strImprovements + "] where [PropertyCode] = @PropertyCode",
                               new SqlParameter("@PropertyCode", PropertyCode));
                return;
            }

            // The ratings go into the first 9.91 data table, the one holding these columns.
            server.Execute("update [" + strData1 + "] set [SAPvalue] = @SAPvalue, [SAPrating] = @SAPrating, [SAPband] = @SAPband, " +
                           "[EIvalue] = @EIvalue, [EIrating] = @EIrating, [EIband] = @EIband, [DERvalue] = @DERvalue, [DERrating] = @DERrating, " +
                           "[TERvalue] = @TERvalue, [TERrating] = @TERrating, [EnergyCost] = @EnergyCost, [PrimaryEnergy] = @PrimaryEnergy, " +
                           "[PrimaryEnergyM2] = @PrimaryEnergyM2, [CO2emissions] = @CO2emissions, [CO2emissionsM2] = @CO2emissionsM2 " +
                           "where [PropertyCode] = @PropertyCode",
                           new SqlParameter("@SAPvalue", reNormal.SAPValue),
                           new SqlParameter("@SAPrating", reNormal.SAPrating),
                           new SqlParameter("@SAPband", (object)reNormal.SAPBand ?? DBNull.Value),
                           new SqlParameter("@EIvalue", reNormal.EIValue),
                           new SqlParameter("@EIrating", reNormal.EIRating),
                           new SqlParameter("@EIband", (object)reNormal.EIBand ?? DBNull.Value),
                           new SqlParameter("@DERvalue", reNormal.DERValue),
                           new SqlParameter("@DERrating", reNormal.DERrating),
                           new SqlParameter("@TERvalue", reNormal.TERValue),
                           new SqlParameter("@TERrating", reNormal.TERRating),
                           new SqlParameter("@EnergyCost", reNormal.EnergyCost),
                           new SqlParameter("@PrimaryEnergy", reNormal.PrimaryEnergy),
                           new SqlParameter("@PrimaryEnergyM2", reNormal.PrimaryEnergyM2),
                           new SqlParameter("@CO2emissions", reNormal.CO2Emissions),
                           new SqlParameter("@CO2emissionsM2", reNormal.CO2EmissionsM2),
                           new SqlParameter("@PropertyCode", PropertyCode));

            // The code is set on im before formatting, because a fresh default object has none and
            // the insert takes its values from im.
            im.PropertyCode = PropertyCode;
            if (improvements == null)
            {
                // The column list and the value text come from two separate objCalc calls, so both
                // must list the fields in the same order.
                server.Execute("insert into [" + strImprovements + "] (" + objCalc.FormatReducedImprovementFieldNames() + ") values (" +
                               objCalc.FormatReducedImprovementFieldValues(im) + ")");
            }
            else
            {
                server.Execute("update [" + strImprovements + "] set " + objCalc.FormatReducedImprovementFields(im) +
                               " where [PropertyCode] = @PropertyCode", new SqlParameter("@PropertyCode", PropertyCode));
            }

            SAP2009Calculations.SAP2009Project Project = new SAP2009Calculations.SAP2009Project();
            Project.UserID = 0;
            Project.PropertyCode = PropertyCode;
            Project.UPRN = Convert.ToString(property["UPRN"]);
            Project.Address1 = Convert.ToString(property["Address1"]);
            Project.Address2 = Convert.ToString(property["Address2"]);
            Project.Address3 = "";
            Project.Town = Convert.ToString(property["Town"]);
            Project.County = Convert.ToString(property["County"]);
            Project.PostCode = Convert.ToString(property["Postcode"]);
            // Both dates are the time of this run, not a stored survey date.
            Project.SurveyDate = DateTime.Now.ToString();
            Project.CertificateDate = DateTime.Today;
            // UserID 0, a blank Address3 and the false flags are fixed values for the batch
            // report.
            Project.ReplaceReport = false;
            Project.ReportSent = false;
            Project.SaveAsUPRN = "";
            Project.Comments = "";

            string strQueryPath = Path.Combine(SystemSettings.TempPath, strOutputDir991);
            objGeneral991.CreateFolder(strQueryPath);
            // For example, property 1234 writes to TempPath\RdSAP2009_991Outputs\pID_1234. Each
            // folder level is created in turn.
            strQueryPath = Path.Combine(strQueryPath, "pID_" + PropertyCode);
            objGeneral991.CreateFolder(strQueryPath);

            SAP2009Outputs objSAPOutputs = new SAP2009Outputs();
            // The PDF is built from the normal (unimproved) data and calculation, always with the
            // same file name.
            objSAPOutputs.Save(Path.Combine(strQueryPath, "RdInputData.pdf"),
                               SAP2009Outputs.sapOutputType.sapOutputType_InputDataRDSAP,
                               Project, feNormal, ref calcNormal, reNormal);
        }

        private static DataRow GetRow(SQLServer server, string sql, int PropertyCode)
        {
            DataTable table = server.GetDataTable(sql, new SqlParameter("@PropertyCode", PropertyCode));
            return table.Rows.Count > 0 ? table.Rows[0] : null;
        }
    }
}
