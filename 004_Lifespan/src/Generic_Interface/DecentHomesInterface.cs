/*
 * Imports decent-homes survey rows from a delimited file into the database, and exports existing
 * survey records back to a file, on top of the InterfaceFile base. Import runs in a fixed order:
 * read the file rows, validate them, ask the user about any problems, then write every row still
 * marked valid inside one transaction. Validation loads two lookup tables into fields, the DH2 age
 * limits and the allowed DH4 values, and the private check helpers read them, so
 * ValidateImportRows must run before those helpers. Every check writes to the same shared log
 * writer and to the row's own messages. Export builds a SELECT limited to the chosen property
 * codes and passes it to the base class to read and write.
 */
using System;
using System.Data;
using System.IO;

namespace Lifespan.Generic_Interface
{
	public class DecentHomesInterface : InterfaceFile
	{
		/// <summary>
		/// Maximum DH2 ages per field, with one column per dwelling category (Life1, Life2, Life3).
		/// It is loaded by ValidateImportRows and read by ValidateDH2Age, and stays null until
		/// validation has run.
		/// </summary>
		private DataTable MaximumDH2Ages;
		/// <summary>
		/// Allowed attribute/value pairs for the DH4 columns, taken from the "Thermal Comfort" cost
		/// group. It is loaded by ValidateImportRows and read by ValidateDH4Value.
		/// </summary>
		private DataTable DH4Values;

		/// <summary>
		/// Passes every file setting through to the base unchanged, then fixes the row schema to
		/// the decent-homes survey component, so the columns of every file are checked against that
		/// layout.
		/// </summary>
		public DecentHomesInterface(string FilePath, string FieldSeparator,
			 bool FirstRowContainsHeaders,
			 FileType ImportFileType, string PropertyCodeInCriteria)
            : base(FilePath, FieldSeparator, FirstRowContainsHeaders,
				ImportFileType, PropertyCodeInCriteria)
		{
			// This schema is attached to each row during validation, and its columnSchemas are
			// matched to a row's data fields by position.
			this.ImportRowSchema = new RowSchema(Lifespan.Core.Utilities.SurveyComponent.DecentHomes);

			// Sets the inherited flag IgnoreActionDuringValidation for this interface before any
			// rows are read.
			this.IgnoreActionDuringValidation = true;
		}
		/// <summary>
		/// Imports file rows into database
		/// </summary>
		public void Import()
		{
			// The rows must be read before validation, because ValidateImportRows walks ImportRows
			// and assigns each row's schema and IsValid flag, which ImportIntoDatabase later
			// relies on.
			ReadFileImportRows();

			ValidateImportRows();

            // IsValid is only set to true inside ValidateImportRows, when a row passes row-level
            // validation. If it is still false here, no row got that far and nothing is written.
            if (!this.IsValid)
            {
                System.Windows.Forms.MessageBox.Show("File is completely invalid and cannot be imported, view log for details.", "Invalid File",
                   System.Windows.Forms.MessageBoxButtons.YesNo,
                   System.Windows.Forms.MessageBoxIcon.Error);

                // Cancelled is called before the log is shown, so the aborted run is closed off
                // whatever the user does in the log view.
                this.Cancelled();

                ViewLog();
                return;
            }

            // HasWarnings is set by field warnings and also by any rejected field, UPRN, age or
            // value. The import then goes ahead only if the log view returns OK, and only with the
            // rows that are still valid.
            if (this.HasWarnings)
            {
                System.Windows.Forms.MessageBox.Show("Some of the data may be abridged or not imported, view log for details.", "Invalid Rows",
                    System.Windows.Forms.MessageBoxButtons.YesNo,
                    System.Windows.Forms.MessageBoxIcon.Error);

                if (this.ViewLog() != System.Windows.Forms.DialogResult.OK)
                {
                    this.Cancelled();
                    return;
                }
            }

            // Only reached when validation left the file valid and the user either had no warnings
            // or accepted the log.
            this.ImportIntoDatabase();
            System.Windows.Forms.MessageBox.Show("Done", "Import Completed!",
                System.Windows.Forms.MessageBoxButtons.OK,
                System.Windows.Forms.MessageBoxIcon.Information);
		}
		/// <summary>
		/// Imports valid file rows into database
		/// </summary>
		public void ImportIntoDatabase()
		{
			// Progress is sized to every row, valid or not, because the loop below reports each
			// row before it checks IsValid.
			this.ResetProgress(this.ImportRows.Count, 1);

			// One SQLServer instance is shared by every DAO call below, so all reads and writes
			// for all rows take part in the same transaction.
			Lifespan.Common.SQLServer mySql = Lifespan.Core.Utilities.CreateSqlServer();
			Data_Access_Objects.DecentHomesDao myDecentHomesDao = new Data_Access_Objects.DecentHomesDao();
            // A second DAO, pointed at the history table, keeps a copy of the latest record for
            // each property alongside the live table.
            Data_Access_Objects.DecentHomesDao myHDecentHomesDao = new Data_Access_Objects.DecentHomesDao(Data_Access_Objects.DecentHomesDao.DecentHomesTable.DecentHomesHistory);
			Data_Access_Objects.AddressDao addressDao = new Data_Access_Objects.AddressDao();
			Data_Access_Objects.HistoryDao historyDao = new Data_Access_Objects.HistoryDao();

			try
			{
				// Everything from here to the commit is one transaction: an exception on any row
				// rolls back the rows already written.
				mySql.BeginTransaction();
				int count = 1;

                Lifespan.Transfer_Objects.DecentHomes decentHomes;
                Lifespan.Business_Objects.DecentHomesBusObj myDecentHomesBusObj;
                Lifespan.Transfer_Objects.DecentHomes decentHomesOld;
				Lifespan.Transfer_Objects.History historyObject;

                // Rows marked invalid during validation are passed over silently. Their reasons
                // are already in the log and in ValidationMessages.
                foreach (Lifespan.Generic_Interface.DataFileRow row in this.ImportRows)
				{
					this.UpdateProgress(
						"Importing " + count.ToString() + " / " + this.ImportRows.Count,
						true);
					count++;
					//set the Data Field Values
					if (row.IsValid)
					{
						//load object with data
                        decentHomes = new Lifespan.Transfer_Objects.DecentHomes();
                        // The property code is looked up from the UPRN. Validation has already
                        // rejected rows whose UPRN has no address record, so each row that reaches
                        // this point has passed that check.
                        decentHomes.PropertyCode = addressDao.GetPropertyCode(Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("UPRN").Data), mySql);

						//Defaults
                        decentHomes.Updated = false;

						//Core
                        decentHomes.Comments = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("Comments").Data);
                        decentHomes.CompliantOverride = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("CompliantOverride").Data);
                        decentHomes.CompliantOverrideReason = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("CompliantOverrideReason").Data);
                        decentHomes.DwellingType = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DwellingType").Data);
                        decentHomes.SurveyDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(row.GetDataField("SurveyDate").Data);
                        // The archive date is always stamped with the current time, whatever the
                        // file holds. The reschedule date is filled from null through
                        // ConvertAdapter rather than from any column in the file.
                        decentHomes.ArchiveDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(DateTime.Now);
                        decentHomes.RescheduleDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(null);

                        // Each DH1 item is read as a flag together with its cost. Each column is
                        // looked up by name, so the order of columns in the file does not matter
                        // here.
                        decentHomes.DH1_1 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_1").Data);
                        decentHomes.DH1_1Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_1Cost").Data);
                        decentHomes.DH1_2 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_2").Data);
                        decentHomes.DH1_2Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_2Cost").Data);
                        decentHomes.DH1_3 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_3").Data);
                        decentHomes.DH1_3Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_3Cost").Data);
                        decentHomes.DH1_4 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_4").Data);
                        decentHomes.DH1_4Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_4Cost").Data);
                        decentHomes.DH1_5 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_5").Data);
                        decentHomes.DH1_5Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_5Cost").Data);
                        decentHomes.DH1_6 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_6").Data);
                        decentHomes.DH1_6Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_6Cost").Data);
                        decentHomes.DH1_7 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_7").Data);
                        decentHomes.DH1_7Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_7Cost").Data);
                        decentHomes.DH1_8 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_8").Data);
                        decentHomes.DH1_8Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_8Cost").Data);
                        decentHomes.DH1_9 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_9").Data);
                        decentHomes.DH1_9Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH1_9Cost").Data);

                        decentHomes.DH2Key10Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key10Cost").Data);
                        decentHomes.DH2Key11Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key11Cost").Data);
                        decentHomes.DH2Key1Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key1Cost").Data);
                        decentHomes.DH2Key2Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key2Cost").Data);
                        decentHomes.DH2Key3Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key3Cost").Data);
                        decentHomes.DH2Key4Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key4Cost").Data);
                        decentHomes.DH2Key5Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key5Cost").Data);
                        decentHomes.DH2Key6Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key6Cost").Data);
                        decentHomes.DH2Key7Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key7Cost").Data);
                        decentHomes.DH2Key8Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key8Cost").Data);
                        decentHomes.DH2Key9Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Key9Cost").Data);
                        // DH2 ages are kept as strings because validation accepts "Old" and "Not
                        // Applicable" besides whole numbers.
                        decentHomes.DH2KeyAge1 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge1").Data);
                        decentHomes.DH2KeyAge10 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge10").Data);
                        decentHomes.DH2KeyAge11 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge11").Data);
                        decentHomes.DH2KeyAge2 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge2").Data);
                        decentHomes.DH2KeyAge3 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge3").Data);
                        decentHomes.DH2KeyAge4 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge4").Data);
                        decentHomes.DH2KeyAge5 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge5").Data);
                        decentHomes.DH2KeyAge6 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge6").Data);
                        decentHomes.DH2KeyAge7 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge7").Data);
                        decentHomes.DH2KeyAge8 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge8").Data);
                        decentHomes.DH2KeyAge9 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2KeyAge9").Data);
                        // The Poor flags are read for all eleven key items and all three other
                        // items, with no dependence on dwelling type.
                        decentHomes.DH2KeyPoor1 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor1").Data);
                        decentHomes.DH2KeyPoor10 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor10").Data);
                        decentHomes.DH2KeyPoor11 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor11").Data);
                        decentHomes.DH2KeyPoor2 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor2").Data);
                        decentHomes.DH2KeyPoor3 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor3").Data);
                        decentHomes.DH2KeyPoor4 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor4").Data);
                        decentHomes.DH2KeyPoor5 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor5").Data);
                        decentHomes.DH2KeyPoor6 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor6").Data);
                        decentHomes.DH2KeyPoor7 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor7").Data);
                        decentHomes.DH2KeyPoor8 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor8").Data);
                        decentHomes.DH2KeyPoor9 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2KeyPoor9").Data);
                        // The three "Other" DH2 items use the same cost, age and poor pattern as
                        // the key items.
                        decentHomes.DH2Other1Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Other1Cost").Data);
                        decentHomes.DH2Other2Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Other2Cost").Data);
                        decentHomes.DH2Other3Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH2Other3Cost").Data);
                        decentHomes.DH2OtherAge1 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2OtherAge1").Data);
                        decentHomes.DH2OtherAge2 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2OtherAge2").Data);
                        decentHomes.DH2OtherAge3 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH2OtherAge3").Data);
                        decentHomes.DH2OtherPoor1 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2OtherPoor1").Data);
                        decentHomes.DH2OtherPoor2 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2OtherPoor2").Data);
                        decentHomes.DH2OtherPoor3 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2OtherPoor3").Data);
                        // DH3 items follow the DH1 pattern of a flag plus a cost.
                        decentHomes.DH3_1 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_1").Data);
                        decentHomes.DH3_1Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH3_1Cost").Data);
                        decentHomes.DH3_2 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_2").Data);
                        decentHomes.DH3_2Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH3_2Cost").Data);
                        decentHomes.DH3_3 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_3").Data);
                        decentHomes.DH3_3Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH3_3Cost").Data);
                        decentHomes.DH3_4 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_4").Data);
                        decentHomes.DH3_4Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH3_4Cost").Data);
                        decentHomes.DH3_5 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_5").Data);
                        decentHomes.DH3_5Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH3_5Cost").Data);
                        decentHomes.DH3_6 = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_6").Data);
                        decentHomes.DH3_6Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH3_6Cost").Data);
                        // DH4 values are strings. ValidateDH4Value has already matched them
                        // against the Thermal Comfort entries in the costs table, so only listed
                        // values get here.
                        decentHomes.DH4_1 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH4_1").Data);
                        decentHomes.DH4_1Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH4_1Cost").Data);
                        decentHomes.DH4_2 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH4_2").Data);
                        decentHomes.DH4_2Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH4_2Cost").Data);
                        decentHomes.DH4_3 = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("DH4_3").Data);
                        decentHomes.DH4_3Cost = Lifespan.Common.ConvertAdapter.ToDouble(row.GetDataField("DH4_3Cost").Data);

                        // Each item's Completed flag is read separately from its flag and its
                        // cost.
                        decentHomes.DH1_1Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_1Completed").Data);
                        decentHomes.DH1_2Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_2Completed").Data);
                        decentHomes.DH1_3Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_3Completed").Data);
                        decentHomes.DH1_4Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_4Completed").Data);
                        decentHomes.DH1_5Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_5Completed").Data);
                        decentHomes.DH1_6Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_6Completed").Data);
                        decentHomes.DH1_7Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_7Completed").Data);
                        decentHomes.DH1_8Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_8Completed").Data);
                        decentHomes.DH1_9Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH1_9Completed").Data);

                        decentHomes.DH2Key1Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key1Completed").Data);
                        decentHomes.DH2Key2Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key2Completed").Data);
                        decentHomes.DH2Key3Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key3Completed").Data);
                        decentHomes.DH2Key4Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key4Completed").Data);
                        decentHomes.DH2Key5Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key5Completed").Data);
                        decentHomes.DH2Key6Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key6Completed").Data);
                        decentHomes.DH2Key7Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key7Completed").Data);
                        decentHomes.DH2Key8Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key8Completed").Data);
                        decentHomes.DH2Key9Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key9Completed").Data);
                        decentHomes.DH2Key10Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key10Completed").Data);
                        decentHomes.DH2Key11Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Key11Completed").Data);

                        decentHomes.DH2Other1Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Other1Completed").Data);
                        decentHomes.DH2Other2Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Other2Completed").Data);
                        decentHomes.DH2Other3Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH2Other3Completed").Data);

                        decentHomes.DH3_1Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_1Completed").Data);
                        decentHomes.DH3_2Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_2Completed").Data);
                        decentHomes.DH3_3Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_3Completed").Data);
                        decentHomes.DH3_4Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_4Completed").Data);
                        decentHomes.DH3_5Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_5Completed").Data);
                        decentHomes.DH3_6Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH3_6Completed").Data);

                        decentHomes.DH4_1Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH4_1Completed").Data);
                        decentHomes.DH4_2Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH4_2Completed").Data);
                        decentHomes.DH4_3Completed = Lifespan.Common.ConvertAdapter.ToBoolean(row.GetDataField("DH4_3Completed").Data);

						//calculate
                        myDecentHomesBusObj = new Lifespan.Business_Objects.DecentHomesBusObj();
                        // The calculation returns the object that is then stored, so the derived
                        // values it produces are what ends up in the database and in the history
                        // comparison.
                        decentHomes = myDecentHomesBusObj.CalculateDecentHomes(decentHomes, mySql, false);

                        // The existing record has to be read before the delete below. Otherwise
                        // the history entry could not tell a new record from an edit, and could
                        // not work out what changed.
                        decentHomesOld = myDecentHomesDao.SelectDecentHomes(decentHomes.PropertyCode, mySql);
						
						// The record is replaced by a delete followed by a create, not updated in
						// place, so a property never has two live records after an import.
						myDecentHomesDao.DeleteDecentHomes(decentHomes.PropertyCode, mySql);
                        myDecentHomesDao.CreateDecentHomes(decentHomes, mySql);

						//history
						historyObject = new Lifespan.Transfer_Objects.History();
                        // A missing earlier record means this import adds the property's first
                        // decent-homes record, which is logged as "Append". Anything else is
                        // logged as "Update".
                        if (decentHomesOld == null)
						{
                            historyObject.Action = "Append";
							historyObject.ProcedureName = "Generic Import Property Surveys" +
								System.Environment.NewLine + "New Decent Homes";
						}
						else
						{
                            historyObject.Action = "Update";
							historyObject.ProcedureName = "Generic Import Property Surveys" +
								System.Environment.NewLine + "Edit Decent Homes";
						}
						// The UPRN comes from the file row and the address from the database, so
						// the history entry shows the same identifier the user imported.
						historyObject.TableName = "Surveys - Decent Homes 2";
                        historyObject.UPRN = Lifespan.Common.ConvertAdapter.ToString(row.GetDataField("UPRN").Data);
						historyObject.Address =
                            addressDao.GetAddress(decentHomes.PropertyCode, mySql);

						historyObject.RecordDescription = string.Empty;
                        // Receives the earlier record, which is null for a new property, together
                        // with the calculated new record, so it can record the changed fields.
                        historyObject.GetChangesDecentHomes(decentHomesOld, decentHomes);

						historyDao.CreateHistory(historyObject, mySql);
						// decentHomesOld is reused here for the history-table copy. The step
						// creates that copy when none exists and updates it otherwise, so each
						// property keeps one history row.
						decentHomesOld = myHDecentHomesDao.SelectDecentHomes(decentHomes.PropertyCode, mySql);
						if (decentHomesOld == null)
							myHDecentHomesDao.CreateDecentHomes(decentHomes, mySql);
						else
							myHDecentHomesDao.UpdateDecentHomes(decentHomes, mySql);
					}
				}
				// The commit happens only after every row has been processed. A partly processed
				// file is never committed.
				mySql.CommitTransaction();

				this.Cancelled();
			}
			catch (Exception ex)
			{
				// The rollback discards every row written in this run before the exception is
				// passed on to the caller.
				mySql.RollbackTransaction();
				throw ex;
			}
		}
        /// <summary>
        /// For each row in ImportRows
        /// call validate
        /// </summary>
        public void ValidateImportRows()
        {
			// Validation uses its own SQLServer instance, apart from the import transaction, for
			// the UPRN lookups and for loading the lookup tables.
			Lifespan.Data_Access_Objects.AddressDao addressDao = new Lifespan.Data_Access_Objects.AddressDao();
        	Lifespan.Common.SQLServer mySql = Lifespan.Core.Utilities.CreateSqlServer();

            try
            {
                // The log is opened with append set to false, so each validation run overwrites
                // ValidationLog.txt in the application directory. myWriter is shared with the two
                // check helpers below.
                myWriter = new StreamWriter(
					Path.Combine(
						Lifespan.Core.Utilities.GetApplicationDirectory(),
						"ValidationLog.txt"),
					false);

                // count starts at 1 and is increased before a row is checked, so the line numbers
                // in the log come from this counter and not from the row's position in the file.
                int count = 1;

                this.ResetProgress(this.ImportRows.Count, 1);

				// All age limits are loaded once per run. ValidateDH2Age looks up each row's
				// limits in this table in memory instead of querying the database per column.
				this.MaximumDH2Ages = mySql.GetDataTable("select [FieldName], " +
					"[Life1]," +
					"[Life2]," +
					"[Life3] from [Decent Homes 2 - Ages]");

				// Only the "Thermal Comfort" group is loaded, so a DH4 value counts as valid only
				// when it is listed under that group for that column.
				this.DH4Values = mySql.GetDataTable("select [AttributeFieldName], " +
					"[Value] from [Decent Homes 2 - Costs] " +
					"where [Group] = 'Thermal Comfort'");

				int i;
                foreach (DataFileRow row in this.ImportRows)
                {
                    this.UpdateProgress("Validating " + count.ToString() + " / " + this.ImportRows.Count, true);
                    count++;
                    // The schema must be attached before validateRow, and the field loop below
                    // indexes it by position.
                    row.fileSchema = this.ImportRowSchema;
                    row.validateRow();

                    //row validation fails
                    if (!row.IsValid)
                    {
                        // A row that fails row-level validation skips every field, UPRN, age and
                        // value check below, so only this one error is logged for it.
                        myWriter.WriteLine("ERROR - Cannot Import Line " + count + ": " + row.ErrorMessage.ToString());
						row.ValidationMessages.AppendLine("ERROR - Cannot Import Line: " + row.ErrorMessage.ToString());
                    }
                    else
                    {
                        // The file counts as importable once any row passes row-level validation.
                        // Later failures in that row or in other rows do not reset this flag.
                        this.IsValid = true;
                        //validate data fields
                        i = 0;
                        foreach (DataField myField in row.DataFields)
                        {
                            // Fields are paired with column schemas by index: the first field gets
                            // the first schema, and so on. The field order must match the schema's
                            // column order.
                            myField.Schema = (ColumnSchema)row.fileSchema.columnSchemas[i];

                            // validate
                            myField.validate();

                            // A field error rejects only this row. It sets HasWarnings rather than
                            // clearing the file's IsValid, so Import can still offer to load the
                            // other rows.
                            if (!myField.IsValid)
                            {
                                myWriter.WriteLine("ERROR - Cannot Import Line " + count + ". Column " + myField.Schema.Name + ": " + myField.ErrorMessage.ToString());
								row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + myField.Schema.Name + ": " + myField.ErrorMessage.ToString());
								row.IsValid = false;
								this.HasWarnings = true;
                            }
                            // A warning is logged but does not change row.IsValid, so the row is
                            // still imported, possibly with abridged data.
                            if (myField.HasWarnings)
                            {
                                myWriter.WriteLine("WARNING - Line " + count + ". Column " + myField.Schema.Name + ": " + myField.ErrorMessage.ToString());
								row.ValidationMessages.AppendLine("WARNING - Column " + myField.Schema.Name + ": " + myField.ErrorMessage.ToString());
								this.HasWarnings = true;
                            }

                            i++;
                        }
						// A UPRN with no address record rejects the row, because
						// ImportIntoDatabase looks up the property code from that UPRN.
						if (addressDao.SelectAddress(row.GetDataField("UPRN").Data, mySql) == null)
						{
							this.HasWarnings = true;
							row.IsValid = false;
							myWriter.WriteLine("ERROR - Cannot Import Line " + count + ". " +
								"Update impossible as UPRN does not exist in database.");
							row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. " +
								"Update impossible as UPRN does not exist in database.");
						}

						//begin validation of DH2 ages - makes sure it does not exceed maximums

						if (!ValidateDH2Age(row, "DH2KeyAge1", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2KeyAge2", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2KeyAge3", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2KeyAge4", count))
						{
							row.IsValid = false;
						}
						// DH2KeyAge5 is checked only when the dwelling type is not exactly "Flat
						// (6 or More Storeys)". For that type its age is not limited here.
						if (row.GetDataField("DwellingType").Data != "Flat (6 or More Storeys)")
							if (!ValidateDH2Age(row, "DH2KeyAge5", count))
							{
								row.IsValid = false;
							}
						if (!ValidateDH2Age(row, "DH2KeyAge6", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2KeyAge7", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2KeyAge8", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2KeyAge9", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2KeyAge10", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2KeyAge11", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2OtherAge1", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2OtherAge2", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH2Age(row, "DH2OtherAge3", count))
						{
							row.IsValid = false;
						}
						// end validation of DH2 ages

						// begin validation of DH4 Values
						if (!ValidateDH4Value(row, "DH4_1", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH4Value(row, "DH4_2", count))
						{
							row.IsValid = false;
						}
						if (!ValidateDH4Value(row, "DH4_3", count))
						{
							row.IsValid = false;
						}
						//end validation of DH4 values
					}
				}
				myWriter.Close();
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}
		/// <summary>
		/// Returns whether one DH2 age column is "Old", "Not Applicable", or a whole number from 0
		/// up to that item's limit for the row's dwelling type. On failure it logs the error and
		/// sets HasWarnings. For example, a house with DH2KeyAge3 = "25" and a Life1 limit of 30
		/// for DH2Key3 passes. "35", "-1" or "abc" fail, and so does an empty string, because
		/// Convert.ToInt32 throws and the exception is caught.
		/// </summary>
		private bool ValidateDH2Age(DataFileRow row, string ColumnName, int rowcount)
		{
			bool isValid;
			DataField field = row.GetDataField(ColumnName);
			string age = field.Data;
			// The age column name is mapped to its row key in the ages table by removing "Age":
			// "DH2KeyAge5" becomes "DH2Key5" and "DH2OtherAge1" becomes "DH2Other1".
			string fieldName = ColumnName.Replace("Age", string.Empty);
			string life;

			// The limit column depends on the dwelling type: "House or Bungalow" uses Life1, "Flat
			// (Less than 6 Storeys)" uses Life2, and any other value, including an empty one, uses
			// Life3.
			if (row.GetDataField("DwellingType").Data == "House or Bungalow")
				life = "Life1";
			else if (row.GetDataField("DwellingType").Data == "Flat (Less than 6 Storeys)")
				life = "Life2";
			else
				life = "Life3";

			// Takes the first matching row in the ages table. If the table has no row for this
			// field name, indexing [0] throws, and the exception leaves the validation loop.
			int maxAge = Lifespan.Common.ConvertAdapter.ToInt32(this.MaximumDH2Ages.Select("[FieldName] = '" + fieldName + "'")[0][life]);

			// String.Equals here is ordinal and case-sensitive, so "old" is not matched. It goes
			// on to the numeric parse and fails.
			if (String.Equals(age, "Old"))
				isValid = true;
			else if (String.Equals(age, "Not Applicable"))
				isValid = true;
			else
			{
				try
				{
					// Convert.ToInt32 on a null string returns 0, so a null age passes whenever
					// the limit is at least 0.
					int tempAge = Convert.ToInt32(age);
					if (tempAge <= maxAge && tempAge >= 0) // value correctly between >= 0 && <= Max Age
						isValid = true;					// ok
					else
						isValid = false;
				}
				catch 
				{
					isValid = false;
				}
			}
			// A failed age sets HasWarnings but does not change row.IsValid itself. The caller
			// clears it from the return value.
			if (!isValid)
			{
				myWriter.WriteLine("ERROR - Cannot Import Line " + rowcount + ". " +
					"Column " + field.Schema.Name + ": Invalid Age: " + field.Data);
				row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. " +
					"Column " + field.Schema.Name + ": Invalid Age: " + field.Data);
				this.HasWarnings = true;
			}
			return isValid;
		}
		/// <summary>
		/// Returns whether the field's value is listed in DH4Values for this column name. On
		/// failure it logs "Invalid Value" and sets HasWarnings, the same way the age check does.
		/// </summary>
		private bool ValidateDH4Value(DataFileRow row, string ColumnName, int rowcount)
		{
			DataField field = row.GetDataField(ColumnName);

			Lifespan.Common.SQLServer mySql = Lifespan.Core.Utilities.CreateSqlServer();
			bool isValid;
			// The field value is passed through SafeSqlLiteral before it is placed in the
			// DataTable filter string. The match is on both the attribute name and the exact
			// value.
			DataRow[] dr = this.DH4Values.Select("[AttributeFieldName] = '" + ColumnName + 
				"' AND Value = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(field.Data) + "'");
			// An empty result means the value is not allowed. One or more matching rows both count
			// as valid.
			isValid = (dr.Length > 0);
			if (!isValid)
			{
				myWriter.WriteLine("ERROR - Cannot Import Line " + rowcount + ". " +
					"Column " + field.Schema.Name + ": Invalid Value: " + field.Data);
				row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. " +
					"Column " + field.Schema.Name + ": Invalid Value: " + field.Data);
				this.HasWarnings = true;
			}
			return isValid;
		}
        /// <summary>
        /// The SELECT below must run before the rows can be written out to the file.
        /// </summary>
        public void Export()
        {
			ReadDatabaseExportRows();
			WriteFileExportRows();
        }
		/// <summary>
		/// Declared with new, so it hides the base method of the same name. Export reaches this
		/// version because it calls it from inside this class, while a call made through an
		/// InterfaceFile reference would reach the base one.
		/// </summary>
		protected new void ReadDatabaseExportRows()
		{
			// The selected column order decides the field order of the exported rows. The join to
			// the properties table limits the export to decent-homes records whose property code
			// is in PropertyCodeInCriteria. That text is appended as it is, so it must already be
			// a valid IN operand such as "(101, 102)".
			string exportSQL =
				"select [UPRN],DwellingType, " +
				"[Surveys - Decent Homes 2].SurveyDate, " +
				"[Surveys - Decent Homes 2].Comments, " +
				"CompliantOverride, " +
				"CompliantOverrideReason, " +
				"DH1_1, " +
				"DH1_2, " +
				"DH1_3, " +
				"DH1_4, " +
				"DH1_5, " +
				"DH1_6, " +
				"DH1_7, " +
				"DH1_8, " +
				"DH1_9, " +
				"DH2KeyAge1, " +
				"DH2KeyAge2, " +
				"DH2KeyAge3, " +
				"DH2KeyAge4, " +
				"DH2KeyAge5, " +
				"DH2KeyAge6, " +
				"DH2KeyAge7, " +
				"DH2KeyAge8, " +
				"DH2KeyAge9, " +
				"DH2KeyAge10, " +
				"DH2KeyAge11, " +
				"DH2OtherAge1, " +
				"DH2OtherAge2, " +
				"DH2OtherAge3, " +
				"DH2KeyPoor1, " +
				"DH2KeyPoor2, " +
				"DH2KeyPoor3, " +
				"DH2KeyPoor4, " +
				"DH2KeyPoor5, " +
				"DH2KeyPoor6, " +
				"DH2KeyPoor7, " +
				"DH2KeyPoor8, " +
				"DH2KeyPoor9, " +
				"DH2KeyPoor10, " +
				"DH2KeyPoor11, " +
				"DH2OtherPoor1, " +
				"DH2OtherPoor2, " +
				"DH2OtherPoor3, " +
				"DH3_1, " +
				"DH3_2, " +
				"DH3_3, " +
				"DH3_4, " +
				"DH3_5, " +
				"DH3_6, " +
				"DH4_1, " +
				"DH4_2, " +
				"DH4_3, " +
				"DH1_1Cost, " +
				"DH1_2Cost, " +
				"DH1_3Cost, " +
				"DH1_4Cost, " +
				"DH1_5Cost, " +
				"DH1_6Cost, " +
				"DH1_7Cost, " +
				"DH1_8Cost, " +
				"DH1_9Cost, " +
				"DH2Key1Cost, " +
				"DH2Key2Cost, " +
				"DH2Key3Cost, " +
				"DH2Key4Cost, " +
				"DH2Key5Cost, " +
				"DH2Key6Cost, " +
				"DH2Key7Cost, " +
				"DH2Key8Cost, " +
				"DH2Key9Cost, " +
				"DH2Key10Cost, " +
				"DH2Key11Cost, " +
				"DH2Other1Cost, " +
				"DH2Other2Cost, " +
				"DH2Other3Cost, " +
				"DH3_1Cost, " +
				"DH3_2Cost, " +
				"DH3_3Cost, " +
				"DH3_4Cost, " +
				"DH3_5Cost, " +
				"DH3_6Cost, " +
				"DH4_1Cost, " +
				"DH4_2Cost, " +
				"DH4_3Cost, " +
				"DH1_1Completed, " +
				"DH1_2Completed, " +
				"DH1_3Completed, " +
				"DH1_4Completed, " +
				"DH1_5Completed, " +
				"DH1_6Completed, " +
				"DH1_7Completed, " +
				"DH1_8Completed, " +
				"DH1_9Completed, " +
				"DH2Key1Completed, " +
				"DH2Key2Completed, " +
				"DH2Key3Completed, " +
				"DH2Key4Completed, " +
				"DH2Key5Completed, " +
				"DH2Key6Completed, " +
				"DH2Key7Completed, " +
				"DH2Key8Completed, " +
				"DH2Key9Completed, " +
				"DH2Key10Completed, " +
				"DH2Key11Completed, " +
				"DH2Other1Completed, " +
				"DH2Other2Completed, " +
				"DH2Other3Completed, " +
				"DH3_1Completed, " +
				"DH3_2Completed, " +
				"DH3_3Completed, " +
				"DH3_4Completed, " +
				"DH3_5Completed, " +
				"DH3_6Completed, " +
				"DH4_1Completed, " +
				"DH4_2Completed, " +
				"DH4_3Completed " +
				"from [Surveys - Decent Homes 2] " +
				"inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Decent Homes 2].[PropertyCode] " +
				"where [Surveys - Properties].[PropertyCode] IN " + 
				this.PropertyCodeInCriteria;
			// Hands the finished query to the base overload, which fills the export rows that
			// WriteFileExportRows then writes.
			ReadDatabaseExportRows(exportSQL);
		}
    }
}
