/*
 * Imports asbestos assessments, HHSRS assessments, property photographs and signature documents
 * from surveys collected on the device into the site database, with one method per component. The
 * first three methods walk in-memory tables held by the class. They skip a row unless
 * ImportAllSurveys is set or SurveyComponentWasUpdated reports a change for its PropertyCode, and
 * they resolve the site property code from the row's UPRN through AddressDao. Signatures are read
 * straight from the local surveys.sdf file instead. Image bytes carried in the rows are written as
 * files under SystemSettings.PhotoPath or SystemSettings.DocumentPath, and only the file names are
 * stored with the records. Each method reports progress and wraps any failure in an Exception
 * naming the component, which stops the remaining rows of that method.
 */
using System;
using System.IO;
using System.Data;

using Lifespan.AsbestosModule;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Provides data helper functions for Surveys.
    /// </summary>
    public partial class LifesurveyDataProvider
    {
        /// <summary>
		/// Database Import.
		/// </summary>
		/// <param name="server">The site database details.</param>
        private void ImportAsbestos(SQLServer server)
        {
            var local = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys.sdf"));
            var address = new AddressDao();
            var asbestos = new AsbestosBiz();
            var photo = new PhotographDao();
            var methodAsbestos = string.Empty;
            var uprnAsbestos = string.Empty;
            // Site property code of the last imported row. Starting at -1 makes the first imported
            // row run the consistency step, unless GetPropertyCode returns -1 for its UPRN.
            int propertyCode = -1;
            this.UpdateOverallProgress("Importing Asbestos Risk Assessments", true);
            try
            {
                // The progress total counts every row in the table, including rows the filter
                // below skips. Each pass posts a message counting from one, e.g. "Importing 3 /
                // 10" on the third of ten rows.
                this.ResetProgress(this.AsbestosTable.Rows.Count, 1);
                for (int x = 0; x < this.AsbestosTable.Rows.Count; x++)
                {
                    this.UpdateProgress("Importing " + (x + 1) + " / " + this.AsbestosTable.Rows.Count, true);
                    DataRow dr = this.AsbestosTable.Rows[x];
                    uprnAsbestos = dr["UPRN"].ToString();
                    // SurveyComponentWasUpdated is given the PropertyCode carried in the row
                    // itself, which is distinct from the site property code resolved from the UPRN
                    // below.
                    var updated = this.SurveyComponentWasUpdated(this.AsbestosTable, Convert.ToInt32(dr["PropertyCode"]));
                    // When ImportAllSurveys is false, rows whose component is not reported as
                    // updated are skipped entirely: no lookup, no save, no file write and no log
                    // entry.
                    if (this.ImportAllSurveys || updated)
                    {
                        // First we need to remove all the other surveys loaded for this property, then we save them back in one by one
                        int tempPropertyCode = address.GetPropertyCode(uprnAsbestos, server);
                        // The consistency step runs only when this row's site property differs
                        // from the previous imported row's. Adjacent rows for one property
                        // therefore trigger it once. It receives both the site code and the row's
                        // own PropertyCode.
                        if (propertyCode != tempPropertyCode)
                        {
                            MakeAsbestosSurveysConsistent(this.AsbestosTable, tempPropertyCode, Convert.ToInt32(dr["PropertyCode"]), server);
                        }
                        // Recorded after the check so that the next imported row compares against
                        // this row's property.
                        propertyCode = tempPropertyCode;

                        // The _Changed calls are interleaved with the field assignments. Each one
                        // sees only the fields set above it, and any field it sets that is
                        // assigned further down is replaced by the row's value, so moving a call
                        // changes the result.
                        Asbestos a = new Asbestos();
                        a.PropertyCode = tempPropertyCode;
                        a.SurveyType = Common.ConvertAdapter.ToString(dr["SurveyType"]);
                        a.SampleType = Common.ConvertAdapter.ToString(dr["SampleType"]);
                        asbestos.SampleType_Changed(a, server, EditMode.Update);
                        a.SampleResults = Common.ConvertAdapter.ToString(dr["SampleResults"]);
                        asbestos.SampleResults_Changed(a, server);
                        a.Updated = Common.ConvertAdapter.ToBoolean(dr["Updated"]);

                        a.AssessmentDate = Common.ConvertAdapter.ToNullableDateTime(dr["AssessmentDate"]);
                        a.SurveyorName = Common.ConvertAdapter.ToString(dr["SurveyorName"]);
                        a.ActionRequired = Common.ConvertAdapter.ToString(dr["ActionRequired"]);
                        a.Comments = Common.ConvertAdapter.ToString(dr["Comments"]);
                        a.ConsultantName = Common.ConvertAdapter.ToString(dr["ConsultantName"]);
                        a.ElementType = Common.ConvertAdapter.ToString(dr["ElementType"]);
                        a.LicencedWork = Common.ConvertAdapter.ToBoolean(dr["LicencedWork"]);
                        a.Location1 = Common.ConvertAdapter.ToString(dr["Location1"]);
                        a.Location2 = Common.ConvertAdapter.ToString(dr["Location2"]);
                        a.MADescription1 = Common.ConvertAdapter.ToString(dr["MADescription1"]);
                        a.MADescription2 = Common.ConvertAdapter.ToString(dr["MADescription2"]);
                        a.MADescription3 = Common.ConvertAdapter.ToString(dr["MADescription3"]);
                        a.MADescription4 = Common.ConvertAdapter.ToString(dr["MADescription4"]);
                        a.NextReviewDate = Common.ConvertAdapter.ToNullableDateTime(dr["NextReviewDate"]);
                        a.LastReviewDate = Common.ConvertAdapter.ToNullableDateTime(dr["LastReviewDate"]);
                        a.ActionTaken = Common.ConvertAdapter.ToString(dr["ActionTaken"]);
                        a.PADescription1 = Common.ConvertAdapter.ToString(dr["PADescription1"]);
                        a.PADescription2 = Common.ConvertAdapter.ToString(dr["PADescription2"]);
                        a.PADescription3 = Common.ConvertAdapter.ToString(dr["PADescription3"]);
                        a.PADescription4 = Common.ConvertAdapter.ToString(dr["PADescription4"]);
                        a.PADescription5 = Common.ConvertAdapter.ToString(dr["PADescription5"]);
                        a.PADescription6 = Common.ConvertAdapter.ToString(dr["PADescription6"]);
                        a.PADescription7 = Common.ConvertAdapter.ToString(dr["PADescription7"]);
                        a.PADescription8 = Common.ConvertAdapter.ToString(dr["PADescription8"]);
                        a.PADescription9 = Common.ConvertAdapter.ToString(dr["PADescription9"]);
                        a.Quantity = Common.ConvertAdapter.ToInt32(dr["Quantity"]);
                        a.SampleID = Common.ConvertAdapter.ToString(dr["SampleID"]);
                        a.UOM = Common.ConvertAdapter.ToString(dr["UOM"]);
                        // State_Changed runs after every field from Updated through UOM has been
                        // set, but before the drawing and photograph file names are assigned from
                        // the row.
                        asbestos.State_Changed(a, server);
                        a.DrawingFilename = Common.ConvertAdapter.ToString(dr["DrawingFilename"]);
                        a.PhotographFilename = Common.ConvertAdapter.ToString(dr["PhotographFilename"]);
                        // A DBNull column converts to an empty string, so this renaming runs
                        // whenever PhotoFile holds any value. The name becomes the SampleID plus
                        // the extension of the device file name, with illegal characters stripped;
                        // e.g. SampleID S12 and photo.jpg give S12.jpg.
                        if (!string.IsNullOrEmpty(dr["PhotoFile"].ToString()))
                        {
                            a.PhotographFilename = Utilities.RemoveIllegalFilenameCharacters(a.SampleID + Path.GetExtension(Common.ConvertAdapter.ToString(dr["PhotographFilename"])));
                        }

                        // Check if exists in db and save accordingly
                        Asbestos existing = asbestos.Load(a.PropertyCode, a.SampleID, server);
                        // photoExists is true when the row holds fewer than two bytes, so every
                        // !photoExists branch below is the one that has image data to write.
                        bool photoExists = Common.ConvertAdapter.ToByteArray(dr["PhotoFile"]).Length < 2;
                        if (existing == null)
                        {
                            // Insert
                            if (!photoExists)
                            {
                                // The name returned by GetUniquePhotographFilename is used both
                                // for the written file and for the saved record, so the two stay
                                // matched.
                                a.PhotographFilename = photo.GetUniquePhotographFilename(a.PhotographFilename, server);
                                Utilities.WriteFileBytes(Path.Combine(SystemSettings.PhotoPath, a.PhotographFilename), (byte[])dr["PhotoFile"]);
                            }
                            asbestos.Save(a, EditMode.Create, server);
                        }
                        else
                        {
                            // Update
                            // Check if photo needs to be modified (i.e. stored photo has changed on LifeSurvey) and delete and replace file
                            if (!photoExists)
                            {
                                // When new image data arrives for a stored assessment, the file
                                // named by the stored record is removed first. The bytes are then
                                // written under a fresh unique name, which replaces the stored
                                // name on save.
                                if (File.Exists(Path.Combine(SystemSettings.PhotoPath, existing.PhotographFilename)))
                                {
                                    File.Delete(Path.Combine(SystemSettings.PhotoPath, existing.PhotographFilename));
                                }
                                a.PhotographFilename = photo.GetUniquePhotographFilename(a.PhotographFilename, server);
                                Utilities.WriteFileBytes(Path.Combine(SystemSettings.PhotoPath, a.PhotographFilename), (byte[])dr["PhotoFile"]);
                            }
                            else if (string.IsNullOrEmpty(a.PhotographFilename))
                            {
                                // With no new image data and no file name in the row, the stored
                                // file name is kept so that the update does not blank it.
                                a.PhotographFilename = existing.PhotographFilename;
                            }
                            // The row does not supply a header code, so the stored record's code
                            // is copied onto the update before saving.
                            a.AsbestosHeaderCode = existing.AsbestosHeaderCode;
                            asbestos.Save(a, EditMode.Update, server);
                        }

                        // Rows whose Updated flag is false have already been saved above. Each one
                        // also gets a "Not Updated" transmission log entry naming its SampleID,
                        // with Order 6. The flag is converted here from its string form.
                        if (!Common.ConvertAdapter.ToBoolean(dr["Updated"].ToString()))
                        {
                            TransmissionLogAttribute log = new TransmissionLogAttribute();
                            log.Attribute = a.SampleID;
                            log.ErrorDescription = "Not Updated";
                            log.Order = 6;
                            log.PropertyCode = a.PropertyCode;
                            log.Type = "Asbestos Risk Assessment"; 
                            TransmissionLogDao tl = new TransmissionLogDao();
                            tl.CreateTransmissionLogAttribute(log, server);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                // Any failure in lookup, file write or save ends the loop at that row. Rows saved
                // earlier are not undone by this method, and the original exception is kept as the
                // inner exception.
                throw new Exception("Unable to import Asbestos data.", exc);
            }
            finally
            {
                // The local connection is disposed whether the loop finishes or throws.
                local.Dispose();
            }
        }

        /// <summary>
        /// Database Import.
        /// </summary>
        /// <param name="server">The site database details.</param>
        private void ImportHhsrs(SQLServer server)
        {
            var local = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys.sdf"));
            var address = new AddressDao();
            var methodHhsrs = string.Empty;
            var uprnHhsrs = string.Empty;
            var dao = new HhsrsDao();
            this.UpdateOverallProgress("Importing HHSRS Assessments", true);
            try
            {
                // The progress total covers every row of the HHSRS table, including rows the
                // filter below skips.
                this.ResetProgress(this.HHSRSTable.Rows.Count, 1);
                for (int x = 0; x < this.HHSRSTable.Rows.Count; x++)
                {
                    this.UpdateProgress("Importing " + (x + 1) + " / " + this.HHSRSTable.Rows.Count, true);
                    DataRow dr = this.HHSRSTable.Rows[x];
                    uprnHhsrs = dr["UPRN"].ToString();
                    // As with asbestos, the row's own PropertyCode drives the updated check, and
                    // only rows passing it or ImportAllSurveys go on.
                    var updated = this.SurveyComponentWasUpdated(this.HHSRSTable, Convert.ToInt32(dr["PropertyCode"]));
                    if (this.ImportAllSurveys || updated)
                    {
                        Hhsrs h = new Hhsrs();
                        // There is no consistency step here. The stored assessment is looked up by
                        // site property code alone, and the row either creates it or updates it.
                        h.PropertyCode = address.GetPropertyCode(uprnHhsrs, server);
                        h.Updated = Common.ConvertAdapter.ToBoolean(dr["Updated"]);
                        h.SurveyDate = Common.ConvertAdapter.ToNullableDateTime(dr["SurveyDate"]);
                        h.SurveyorName = Common.ConvertAdapter.ToString(dr["SurveyorName"]);
                        h.DwellingType = Common.ConvertAdapter.ToString(dr["DwellingType"]);
                        h.Occupancy = Common.ConvertAdapter.ToString(dr["Occupancy"]);
                        h.Comments = Common.ConvertAdapter.ToString(dr["Comments"]);
                        h.CompliantOverride = Common.ConvertAdapter.ToBoolean(dr["CompliantOverride"]);
                        h.CompliantOverrideReason = Common.ConvertAdapter.ToString(dr["CompliantOverrideReason"]);
                        h.R1_1Risk = Common.ConvertAdapter.ToString(dr["R1_1Risk"]);
                        h.R1_2Risk = Common.ConvertAdapter.ToString(dr["R1_2Risk"]);
                        h.R1_3Risk = Common.ConvertAdapter.ToString(dr["R1_3Risk"]);
                        h.R1_4Risk = Common.ConvertAdapter.ToString(dr["R1_4Risk"]);
                        h.R1_5Risk = Common.ConvertAdapter.ToString(dr["R1_5Risk"]);
                        h.R1_6Risk = Common.ConvertAdapter.ToString(dr["R1_6Risk"]);
                        h.R1_7Risk = Common.ConvertAdapter.ToString(dr["R1_7Risk"]);
                        h.R1_8Risk = Common.ConvertAdapter.ToString(dr["R1_8Risk"]);
                        h.R1_9Risk = Common.ConvertAdapter.ToString(dr["R1_9Risk"]);
                        h.R1_10Risk = Common.ConvertAdapter.ToString(dr["R1_10Risk"]);
                        h.R2_1Risk = Common.ConvertAdapter.ToString(dr["R2_1Risk"]);
                        h.R2_2Risk = Common.ConvertAdapter.ToString(dr["R2_2Risk"]);
                        h.R2_3Risk = Common.ConvertAdapter.ToString(dr["R2_3Risk"]);
                        h.R2_4Risk = Common.ConvertAdapter.ToString(dr["R2_4Risk"]);
                        h.R3_1Risk = Common.ConvertAdapter.ToString(dr["R3_1Risk"]);
                        h.R3_2Risk = Common.ConvertAdapter.ToString(dr["R3_2Risk"]);
                        h.R3_3Risk = Common.ConvertAdapter.ToString(dr["R3_3Risk"]);
                        h.R3_4Risk = Common.ConvertAdapter.ToString(dr["R3_4Risk"]);
                        h.R4_1Risk = Common.ConvertAdapter.ToString(dr["R4_1Risk"]);
                        h.R4_2Risk = Common.ConvertAdapter.ToString(dr["R4_2Risk"]);
                        h.R4_3Risk = Common.ConvertAdapter.ToString(dr["R4_3Risk"]);
                        h.R4_4Risk = Common.ConvertAdapter.ToString(dr["R4_4Risk"]);
                        h.R4_5Risk = Common.ConvertAdapter.ToString(dr["R4_5Risk"]);
                        h.R4_6Risk = Common.ConvertAdapter.ToString(dr["R4_6Risk"]);
                        h.R4_7Risk = Common.ConvertAdapter.ToString(dr["R4_7Risk"]);
                        h.R4_8Risk = Common.ConvertAdapter.ToString(dr["R4_8Risk"]);
                        h.R4_9Risk = Common.ConvertAdapter.ToString(dr["R4_9Risk"]);
                        h.R4_10Risk = Common.ConvertAdapter.ToString(dr["R4_10Risk"]);
                        h.R4_11Risk = Common.ConvertAdapter.ToString(dr["R4_11Risk"]);
                        h.R1_1Cost = Common.ConvertAdapter.ToDouble(dr["R1_1Cost"]);
                        h.R1_2Cost = Common.ConvertAdapter.ToDouble(dr["R1_2Cost"]);
                        h.R1_3Cost = Common.ConvertAdapter.ToDouble(dr["R1_3Cost"]);
                        h.R1_4Cost = Common.ConvertAdapter.ToDouble(dr["R1_4Cost"]);
                        h.R1_5Cost = Common.ConvertAdapter.ToDouble(dr["R1_5Cost"]);
                        h.R1_6Cost = Common.ConvertAdapter.ToDouble(dr["R1_6Cost"]);
                        h.R1_7Cost = Common.ConvertAdapter.ToDouble(dr["R1_7Cost"]);
                        h.R1_8Cost = Common.ConvertAdapter.ToDouble(dr["R1_8Cost"]);
                        h.R1_9Cost = Common.ConvertAdapter.ToDouble(dr["R1_9Cost"]);
                        h.R1_10Cost = Common.ConvertAdapter.ToDouble(dr["R1_10Cost"]);
                        h.R2_1Cost = Common.ConvertAdapter.ToDouble(dr["R2_1Cost"]);
                        h.R2_2Cost = Common.ConvertAdapter.ToDouble(dr["R2_2Cost"]);
                        h.R2_3Cost = Common.ConvertAdapter.ToDouble(dr["R2_3Cost"]);
                        h.R2_4Cost = Common.ConvertAdapter.ToDouble(dr["R2_4Cost"]);
                        h.R3_1Cost = Common.ConvertAdapter.ToDouble(dr["R3_1Cost"]);
                        h.R3_2Cost = Common.ConvertAdapter.ToDouble(dr["R3_2Cost"]);
                        h.R3_3Cost = Common.ConvertAdapter.ToDouble(dr["R3_3Cost"]);
                        h.R3_4Cost = Common.ConvertAdapter.ToDouble(dr["R3_4Cost"]);
                        h.R4_1Cost = Common.ConvertAdapter.ToDouble(dr["R4_1Cost"]);
                        h.R4_2Cost = Common.ConvertAdapter.ToDouble(dr["R4_2Cost"]);
                        h.R4_3Cost = Common.ConvertAdapter.ToDouble(dr["R4_3Cost"]);
                        h.R4_4Cost = Common.ConvertAdapter.ToDouble(dr["R4_4Cost"]);
                        h.R4_5Cost = Common.ConvertAdapter.ToDouble(dr["R4_5Cost"]);
                        h.R4_6Cost = Common.ConvertAdapter.ToDouble(dr["R4_6Cost"]);
                        h.R4_7Cost = Common.ConvertAdapter.ToDouble(dr["R4_7Cost"]);
                        h.R4_8Cost = Common.ConvertAdapter.ToDouble(dr["R4_8Cost"]);
                        h.R4_9Cost = Common.ConvertAdapter.ToDouble(dr["R4_9Cost"]);
                        h.R4_10Cost = Common.ConvertAdapter.ToDouble(dr["R4_10Cost"]);
                        h.R4_11Cost = Common.ConvertAdapter.ToDouble(dr["R4_11Cost"]);
                        // The business object fills in the scores and compliance from the server's
                        // risk lookup table. h is replaced by the object it returns, so every
                        // later use, including the Updated test below, reads that returned object.
                        HhsrsBusObj objHhsrsBusObj = new HhsrsBusObj(h);
                        h = objHhsrsBusObj.CompleteScoresAndComplianceFromLookup(dao.GetRisksLookupTable(server));

                        // check is the stored record from before this import, or null. It decides
                        // between create and update, and it is also handed to the history as the
                        // prior values.
                        Hhsrs check = dao.SelectHhsrs(h.PropertyCode, server);
                        History hist = new History();
                        if (check == null)
                        {
                            dao.CreateHhsrs(h, server);
                            hist.Action = "Append";
                            hist.ProcedureName = "Receive Property Surveys" + Environment.NewLine + "New Housing Health and Safety Rating System";
                        }
                        else
                        {
                            // check was selected by h.PropertyCode, so this keeps the same code
                            // the record was found under.
                            h.PropertyCode = check.PropertyCode;
                            dao.UpdateHhsrs(h, server);
                            hist.Action = "Update";
                            hist.ProcedureName = "Receive Property Surveys" + Environment.NewLine + "Edit Housing Health and Safety Rating System";
                        }
                        hist.TableName = "Surveys - HHSRS";
                        hist.UPRN = uprnHhsrs;
                        hist.Address = address.GetAddress(h.PropertyCode, server);
                        hist.RecordDescription = string.Empty;
                        // GetChangesHhsrs compares the prior record (null on create) with the new
                        // values. A history entry is written for every imported row, whether
                        // appended or updated.
                        hist.GetChangesHhsrs(check, h);

                        HistoryDao histDao = new HistoryDao();
                        histDao.CreateHistory(hist, server);

                        // A false Updated flag logs "Not Updated" under type HHSRS with Order 7.
                        // This happens after the assessment and its history are already saved.
                        if (!h.Updated)
                        {
                            TransmissionLogAttribute log = new TransmissionLogAttribute();
                            log.Attribute = "Housing Health and Safety Rating System Assessment";
                            log.ErrorDescription = "Not Updated";
                            log.Order = 7;
                            log.PropertyCode = h.PropertyCode;
                            log.Type = "HHSRS";
                            TransmissionLogDao tl = new TransmissionLogDao();
                            tl.CreateTransmissionLogAttribute(log, server);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                // A failure ends the loop at that row. Earlier rows stay saved, and the cause is
                // kept as the inner exception.
                throw new Exception("Unable to import Housing Health and Safety Rating System data.", exc);
            }
            finally
            {
                // Disposed whether the loop finishes or throws.
                local.Dispose();
            }
        }
        /// <summary>
		/// Database Import.
		/// </summary>
		/// <param name="server">The site database details.</param>
        private void ImportPhotographs(SQLServer server)
        {
            var local = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys.sdf"));
            var address = new AddressDao();
            var photo = new PhotographDao();
            var methodPhotographs = string.Empty;
            var uprnPhotographs = string.Empty;
            int propertyCode = -1;
            this.UpdateOverallProgress("Importing Photographs", true);
            try
            {
                // The progress total covers every row of the photographs table, including rows the
                // filter below skips.
                this.ResetProgress(this.PhotographsTable.Rows.Count, 1);
                for (int x = 0; x < this.PhotographsTable.Rows.Count; x++)
                {
                    this.UpdateProgress("Importing " + (x + 1) + " / " + this.PhotographsTable.Rows.Count, true);
                    DataRow dr = this.PhotographsTable.Rows[x];
                    uprnPhotographs = dr["UPRN"].ToString();
                    var updated = this.SurveyComponentWasUpdated(this.PhotographsTable, Convert.ToInt32(dr["PropertyCode"]));
                    if (this.ImportAllSurveys || updated)
                    {
                        // First we need to remove all the other surveys loaded for this property, then we save them back in one by one
                        int tempPropertyCode = address.GetPropertyCode(uprnPhotographs, server);
                        // As in the asbestos import, the consistency step runs once for each run
                        // of adjacent imported rows sharing a site property. It is given both the
                        // site code and the row's own PropertyCode.
                        if (propertyCode != tempPropertyCode)
                        {
                            MakePhotographsConsistent(this.PhotographsTable, tempPropertyCode, Convert.ToInt32(dr["PropertyCode"]), server);
                        }
                        propertyCode = tempPropertyCode;

                        Photograph p = new Photograph();
                        p.PropertyCode = tempPropertyCode;
                        p.Description = Common.ConvertAdapter.ToString(dr["Description"]);
                        p.Portrait = Common.ConvertAdapter.ToBoolean(dr["Portrait"]);
                        p.SpecialistCode = Common.ConvertAdapter.ToInt32(dr["SpecialistCode"]);
                        // MainPhotograph is set only when the description is exactly "Front
                        // Elevation". string.Equals here is a case-sensitive ordinal comparison.
                        p.MainPhotograph = p.Description.Equals("Front Elevation");
                        p.Updated = Common.ConvertAdapter.ToBoolean(dr["Updated"]);
                        p.SurveyorName = Common.ConvertAdapter.ToString(dr["SurveyorName"]);
                        p.SurveyDate = Common.ConvertAdapter.ToNullableDateTime(dr["SurveyDate"]);

                        // Check if exists in db and save accordingly
                        Photograph existing = photo.SelectPhotograph(p.PropertyCode, p.Description, server);
                        // Same rule as for asbestos: true when fewer than two bytes are present,
                        // so the !photoExists branches carry image data.
                        bool photoExists = Common.ConvertAdapter.ToByteArray(dr["PhotoFile"]).Length < 2;
                        if (existing == null)
                        {
                            if (!photoExists)
                            {
                                // The stored name is built from the UPRN, a hyphen, the
                                // description and the extension of the device file name, then
                                // cleaned and made unique. For example, UPRN 1001, description
                                // Kitchen and IMG1.jpg give 1001-Kitchen.jpg before the uniqueness
                                // check.
                                p.Filename = Utilities.RemoveIllegalFilenameCharacters(uprnPhotographs + "-" + Common.ConvertAdapter.ToString(dr["Description"]) + Path.GetExtension(Common.ConvertAdapter.ToString(dr["Filename"])));
                                p.Filename = photo.GetUniquePhotographFilename(p.Filename, server);
                                Utilities.WriteFileBytes(Path.Combine(SystemSettings.PhotoPath, p.Filename), (byte[])dr["PhotoFile"]);
                            }
                            else
                            {
                                // Without image data, the row's own file name is stored unchanged
                                // and no file is written.
                                p.Filename = Common.ConvertAdapter.ToString(dr["Filename"]);
                            }
                            photo.CreatePhotograph(p, server);
                        }
                        else
                        {
                            // A stored photograph is replaced rather than updated. Its record is
                            // deleted here, and a new one is created below carrying the same
                            // PhotographCode.
                            photo.DeletePhotograph(existing.PhotographCode, server);
                            if (!photoExists)
                            {
                                p.Filename = Utilities.RemoveIllegalFilenameCharacters(uprnPhotographs + "-" + Common.ConvertAdapter.ToString(dr["Description"]) + Path.GetExtension(Common.ConvertAdapter.ToString(dr["Filename"])));
                                // The old file is deleted only when new image data arrived.
                                // Otherwise the row's file name is stored and the old file is left
                                // in place.
                                if (File.Exists(Path.Combine(SystemSettings.PhotoPath, existing.Filename)))
                                {
                                    File.Delete(Path.Combine(SystemSettings.PhotoPath, existing.Filename));
                                }
                                p.Filename = photo.GetUniquePhotographFilename(p.Filename, server);
                                Utilities.WriteFileBytes(Path.Combine(SystemSettings.PhotoPath, p.Filename), (byte[])dr["PhotoFile"]);
                            }
                            else
                            {
                                p.Filename = Common.ConvertAdapter.ToString(dr["Filename"]);
                            }
                            p.PhotographCode = existing.PhotographCode;
                            photo.CreatePhotograph(p, server);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                // A failure ends the loop at that row. Earlier rows stay saved, and the cause is
                // kept as the inner exception.
                throw new Exception("Unable to import Photograph data.", exc);
            }
            finally
            {
                // Disposed whether the loop finishes or throws.
                local.Dispose();
            }
        }
        /// <summary>
		/// Database Import.
		/// </summary>
		/// <param name="server">The site database details.</param>
        private void ImportSignatures(SQLServer server)
        {
            var local = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys.sdf"));
            var address = new AddressDao();
            var document = new DocumentDao();
            var uprnSignature = string.Empty;
            var methodSignature = string.Empty;
            this.UpdateOverallProgress("Importing Signatures", true);
            try
            {
                // Signatures come from the local surveys.sdf rather than an in-memory table. They
                // are joined to their addresses for the UPRN and limited to addresses whose
                // SurveyTemplate is null or 0. There is no ImportAllSurveys or updated check, so
                // every matching signature is imported on each run.
                DataTable tblSignatures = local.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysSignature] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysSignature].[PropertyCode] where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0");
                this.ResetProgress(tblSignatures.Rows.Count, 1);

                for (int x = 0; x < tblSignatures.Rows.Count; x++)
                {
                    this.UpdateProgress("Importing " + (x + 1) + " / " + tblSignatures.Rows.Count, true);
                    DataRow dr = tblSignatures.Rows[x];
                    var test = dr["UPRN"].ToString();
                    // The document is attached to the site property code resolved from the UPRN,
                    // not to the local PropertyCode.
                    var tempPropertyCode = address.GetPropertyCode(dr["UPRN"].ToString(), server);

                    Document d = new Document();
                    d.Description = dr["Declaration"].ToString();
                    d.FileType = "Signature";
                    d.PropertyCode = tempPropertyCode;
                    d.SpecialistCode = 0;
                    // Rows with fewer than two signature bytes are skipped entirely, with no file
                    // and no document.
                    bool photoExists = Common.ConvertAdapter.ToByteArray(dr["Signature"]).Length < 2;
                    if (!photoExists)
                    {
                        byte[] sigBytes = Common.ConvertAdapter.ToByteArray(dr["Signature"]);
                        if (sigBytes.Length > 0)
                        {
                            string tmpDesc = d.Description;
                            // Only the first 35 characters of the declaration go into the file
                            // name; e.g. a 50-character declaration contributes characters 0 to
                            // 34. The full text stays in Description.
                            if (tmpDesc.Length > 35)
                            {
                                tmpDesc = tmpDesc.Substring(0, 35);
                            }
                            // The file name is the UPRN, " - ", the shortened declaration and
                            // .bmp, cleaned of illegal characters. Unlike photographs, it is not
                            // passed through a uniqueness check.
                            string docFileName = Utilities.RemoveIllegalFilenameCharacters(dr["UPRN"].ToString() + " - " + tmpDesc + ".bmp");

                            // check for the existence of the file and delete it if it exists
                            if (File.Exists(Path.Combine(SystemSettings.DocumentPath, docFileName)))
                            {
                                // A file already at that name is deleted, and the new bytes are
                                // then written in its place.
                                File.Delete(Path.Combine(SystemSettings.DocumentPath, docFileName));
                            }

                            Utilities.WriteFileBytes(Path.Combine(SystemSettings.DocumentPath, docFileName), sigBytes);
                            d.Filename = docFileName;

                            // The stored document is found by property code and the full,
                            // untruncated description. It is deleted and replaced by a new one, so
                            // a reimport does not add a second document for the same declaration.
                            Document existing = document.SelectDocument(d.PropertyCode, d.Description, server);
                            if (existing != null)
                            {
                                document.DeleteDocument(existing.DocumentCode, server);
                            }
                            document.CreateDocument(d, server);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                // A failure ends the loop at that signature. Earlier signatures stay imported, and
                // the cause is kept as the inner exception.
                throw new Exception("Unable to import Tenant Signature data.", exc);
            }
            finally
            {
                // The local connection used for the query above is disposed whether the loop
                // finishes or throws.
                local.Dispose();
            }
        }
    }
}
