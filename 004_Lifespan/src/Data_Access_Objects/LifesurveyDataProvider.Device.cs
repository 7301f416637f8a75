using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    public partial class LifesurveyDataProvider
    {
        /// <summary>Tells the window the import was stopped.</summary>
        void la()
        {
            if (CancelledEvent != null)
                CancelledEvent();
        }

        /// <summary>The handler to start on completion, raised by the import once it has succeeded.</summary>
        StartOnCompletionEventDelegate lb
        {
            get { return StartOnCompletionEvent; }
        }

        /// <summary>Tells the window the work is done; like the export, it expects a listener.</summary>
        void kz(bool FinishSilently)
        {
            FinishedEvent(FinishSilently);
        }

        /// <summary>True when both surveys.sdf and lsEPC.sdf are in the local folder.</summary>
        bool SdfFilesPresent()
        {
            return File.Exists(Path.Combine(this.LocalPath, "surveys.sdf")) && File.Exists(Path.Combine(this.LocalPath, "lsEPC.sdf"));
        }

        /// <summary>The file of the named database in the device folder (a device path uses backslashes).</summary>
        string DeviceFile(string DatabaseName)
        {
            return this.DevicePath.TrimEnd('\\') + "\\" + DatabaseName + ".sdf";
        }

        /// <summary>Copies the named local database (surveys or lsEPC) to the device folder.</summary>
        void SendDatabaseToDevice(string DatabaseName)
        {
            new ActiveSync().CopyPCFileToCE(Path.Combine(this.LocalPath, DatabaseName + ".sdf"), DeviceFile(DatabaseName));
        }

        /// <summary>Copies the named database (surveys or lsEPC) from the device folder to the local folder.</summary>
        void ReadDatabaseFromDevice(string DatabaseName)
        {
            new ActiveSync().CopyCEFileToPC(DeviceFile(DatabaseName), Path.Combine(this.LocalPath, DatabaseName + ".sdf"));
        }

        /// <summary>
        /// Replaces the fire summary, training and assessments (with their hazards and protectors) of
        /// each property found in the device's fire summaries by the device's rows.
        /// </summary>
        private void ImportFire(SQLServer server)
        {
            var address = new AddressDao();
            var dao = new FireDAO();
            this.UpdateOverallProgress("Importing Fire Risk Assessments", true);
            try
            {
                this.ResetProgress(this.FireSummaryTable2.Rows.Count, 1);
                for (int x = 0; x < this.FireSummaryTable2.Rows.Count; x++)
                {
                    this.UpdateProgress("Importing " + (x + 1) + " / " + this.FireSummaryTable2.Rows.Count, true);
                    DataRow dr = this.FireSummaryTable2.Rows[x];
                    string uprn = dr["UPRN"].ToString();
                    int devicePropertyCode = Convert.ToInt32(dr["PropertyCode"]);
                    int propertyCode = address.GetPropertyCode(uprn, server);
                    SqlParameter code = new SqlParameter("@PropertyCode", propertyCode);

                    // What the main database holds for the property is removed first.
                    server.Execute("delete from [Surveys - Fire - Hazards] where [FireAssessmentCode] in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = @PropertyCode)", code);
                    server.Execute("delete from [Surveys - Fire - Risk Protectors] where [FireAssessmentCode] in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = @PropertyCode)", new SqlParameter("@PropertyCode", propertyCode));
                    server.Execute("delete from [Surveys - Fire - Assessments] where [PropertyCode] = @PropertyCode", new SqlParameter("@PropertyCode", propertyCode));
                    server.Execute("delete from [Surveys - Fire - Training] where [PropertyCode] = @PropertyCode", new SqlParameter("@PropertyCode", propertyCode));
                    server.Execute("delete from [Surveys - Fire - Summary2] where [PropertyCode] = @PropertyCode", new SqlParameter("@PropertyCode", propertyCode));

                    FireSummary summary = dao.DataRowToFireSummary(dr);
                    summary.PropertyCode = propertyCode;
                    dao.CreateFireSummary(summary, server);

                    foreach (DataRow row in this.FireTrainingTable.Select("PropertyCode = " + devicePropertyCode))
                    {
                        FireTraining training = dao.DataRowToFireTraining(row);
                        training.PropertyCode = propertyCode;
                        dao.CreateFireTraining(training, server);
                    }
                    foreach (DataRow row in this.FireAssessmentTable.Select("PropertyCode = " + devicePropertyCode))
                    {
                        FireAssessment assessment = dao.DataRowToFireAssessment(row);
                        int deviceAssessmentCode = assessment.FireAssessmentCode;
                        assessment.PropertyCode = propertyCode;
                        dao.CreateFireAssessment(assessment, server);
                        foreach (DataRow h in this.FireHazardTable.Select("FireAssessmentCode = " + deviceAssessmentCode))
                        {
                            FireHazard hazard = dao.DataRowToFireHazard(h);
                            hazard.FireAssessmentCode = dao.assessmentCode;
                            dao.CreateFireHazard(hazard, server);
                        }
                        foreach (DataRow p in this.FireRiskProtectorTable.Select("FireAssessmentCode = " + deviceAssessmentCode))
                        {
                            FireProtector protector = dao.DataRowToFireProtector(p);
                            protector.FireAssessmentCode = dao.assessmentCode;
                            protector.PropertyCode = propertyCode;
                            dao.CreateFireProtector(protector, server);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                throw new Exception("Unable to import Fire Risk Assessment data.", exc);
            }
        }
    }
}
