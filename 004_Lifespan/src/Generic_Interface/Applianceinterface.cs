/*
 * Moves appliance survey records between a delimited file and the database in both directions,
 * building on the InterfaceFile base class. Import reads and validates the file rows, stops if the
 * whole file is invalid, and lets the user back out through the log when some rows carry warnings.
 * It then writes every valid row inside one SQL transaction, either creating or updating an
 * appliance and recording a History entry for each. Export selects the same appliance columns for
 * the properties matched by the criterion given to the constructor, and hands the rows to the base
 * class to write out.
 */
using System;
using Lifespan.Core;
using Lifespan.Common;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan.Generic_Interface
{
	public class ApplianceInterface : InterfaceFile
	{
		/// <summary>
		/// PropertyCodeInCriteria is later pasted straight after "IN" in the export query, so it
		/// has to be a complete SQL list or subquery such as "(12, 15)". The other arguments go
		/// unchanged to the base class.
		/// </summary>
		public ApplianceInterface(string FilePath, string FieldSeparator, bool FirstRowContainsHeaders, InterfaceFile.FileType ImportFileType,
			string PropertyCodeInCriteria)
			: base(FilePath, FieldSeparator, FirstRowContainsHeaders, ImportFileType, PropertyCodeInCriteria)
		{
			// The schema and flag are set here so they are in place before Import or Export calls
			// into the base class's read and validate steps.
			this.ImportRowSchema = new RowSchema(Utilities.SurveyComponent.ApplianceServicing);
			this.IgnoreActionDuringValidation = true;
		}

		/// <summary>
		/// Reading must come before validation, and validation before the IsValid and HasWarnings
		/// checks, because those checks report on the rows just read.
		/// </summary>
		public void Import()
		{
			this.ReadFileImportRows();
			this.ValidateImportRows();
			// A file that fails as a whole never reaches the database. Cancelled runs before the
			// log is shown, so the run ends the same way whatever the user does in the log.
			if (!this.IsValid)
			{
				System.Windows.Forms.MessageBox.Show("File is completely invalid and cannot be imported, view log for details.", "Invalid File",
					System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error);
				this.Cancelled();
				this.ViewLog();
				return;
			}
			// Warnings alone do not stop the import. Rows that are not valid are skipped later,
			// row by row, in ImportIntoDatabase.
			if (this.HasWarnings)
			{
				System.Windows.Forms.MessageBox.Show("Some of the data may be abridged or not imported, view log for details.", "Invalid Rows",
					System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Error);
				// Only an OK result from the log view lets the import go on. Any other result
				// cancels before any database work starts.
				if (this.ViewLog() != System.Windows.Forms.DialogResult.OK)
				{
					this.Cancelled();
					return;
				}
			}
			// The Done message appears only if ImportIntoDatabase returns normally. Its exceptions
			// are rethrown and pass out of Import.
			this.ImportIntoDatabase();
			System.Windows.Forms.MessageBox.Show("Done", "Import Completed!", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
		}

        /// <summary>
        /// All lookups and writes share one connection and one transaction, so the rows are
        /// committed together or not at all. Progress is reset to a total equal to the number of
        /// rows, with a step of 1.
        /// </summary>
        public void ImportIntoDatabase()
		{
			this.ResetProgress(this.ImportRows.Count, 1);
			Common.SQLServer sqlServer = Utilities.CreateSqlServer();

			ApplianceDao applianceDao = new ApplianceDao();
			AddressDao addressDao = new AddressDao();
			HistoryDao historyDao = new HistoryDao();

			try
			{
				sqlServer.BeginTransaction();
				// The counter starts at 1 and goes up before the IsValid check, so skipped rows
				// are still counted. With ten rows, the first message reads "Importing 1 / 10".
				int counter = 1;

				Appliance appliance;
				Appliance existingAppliance;
				History history;
				foreach (DataFileRow row in this.ImportRows)
				{
					this.UpdateProgress("Importing " + counter + " / " + this.ImportRows.Count, true);
					counter++;

					// Rows that failed validation are skipped here, with nothing written for them.
					if (row.IsValid)
					{
						appliance = new Appliance();
						// The property code is looked up from the row's UPRN through the same open
						// transaction. Later lookups, the ID fallback and the History entry all
						// depend on it.
						appliance.PropertyCode = addressDao.GetPropertyCode(row.GetDataField("UPRN").Data, sqlServer);
						appliance.Updated = false;
						appliance.ApplianceID = ConvertAdapter.ToString(row.GetDataField("ApplianceID").Data);
						appliance.FuelType = ConvertAdapter.ToString(row.GetDataField("FuelType").Data);
						appliance.ApplianceName = ConvertAdapter.ToString(row.GetDataField("Appliance").Data);
						appliance.ApplianceType = ConvertAdapter.ToString(row.GetDataField("ApplianceType").Data);
						appliance.Location1 = ConvertAdapter.ToString(row.GetDataField("Location1").Data);
						appliance.Location2 = ConvertAdapter.ToString(row.GetDataField("Location2").Data);
						appliance.BrandName = ConvertAdapter.ToString(row.GetDataField("BrandName").Data);
						appliance.ModelName = ConvertAdapter.ToString(row.GetDataField("ModelName").Data);
						appliance.Version = ConvertAdapter.ToString(row.GetDataField("Version").Data);
						appliance.SystemType = ConvertAdapter.ToString(row.GetDataField("SystemType").Data);
						appliance.FlueType = ConvertAdapter.ToString(row.GetDataField("FlueType").Data);
						appliance.ValveType = ConvertAdapter.ToString(row.GetDataField("ValveType").Data);
						appliance.TenantAppliance = ConvertAdapter.ToBoolean(row.GetDataField("TenantAppliance").Data);
						appliance.InstalledBy = ConvertAdapter.ToString(row.GetDataField("InstalledBy").Data);
						appliance.InstalledDate = ConvertAdapter.ToNullableDateTime(row.GetDataField("InstalledDate").Data);
						appliance.WarrantyPeriod = ConvertAdapter.ToString(row.GetDataField("WarrantyPeriod").Data);
						appliance.WarrantyExpiryDate = ConvertAdapter.ToNullableDateTime(row.GetDataField("WarrantyExpiryDate").Data);
						appliance.ServicedByCompanyName = ConvertAdapter.ToString(row.GetDataField("ServicedByCompanyName").Data);
						appliance.ServicedByEngineerName = ConvertAdapter.ToString(row.GetDataField("ServicedByEngineerName").Data);
						appliance.ServicedByCertificateNumber = ConvertAdapter.ToString(row.GetDataField("ServicedByCertificateNumber").Data);
						appliance.ServiceDate = ConvertAdapter.ToNullableDateTime(row.GetDataField("ServiceDate").Data);
						appliance.ActionRequired = ConvertAdapter.ToString(row.GetDataField("ActionRequired").Data);
						appliance.ActionTaken = ConvertAdapter.ToString(row.GetDataField("ActionTaken").Data);
						appliance.NextServiceDate = ConvertAdapter.ToNullableDateTime(row.GetDataField("NextServiceDate").Data);
						appliance.PhotoFilename = ConvertAdapter.ToString(row.GetDataField("PhotoFilename").Data);
						appliance.CertificateFilename = ConvertAdapter.ToString(row.GetDataField("CertificateFilename").Data);
						appliance.WarrantyFilename = ConvertAdapter.ToString(row.GetDataField("WarrantyFilename").Data);
						appliance.ServiceComments = ConvertAdapter.ToString(row.GetDataField("ServiceComments").Data);
						appliance.LetterDate1 = ConvertAdapter.ToNullableDateTime(row.GetDataField("LetterDate1").Data);
						appliance.LetterDate2 = ConvertAdapter.ToNullableDateTime(row.GetDataField("LetterDate2").Data);
						appliance.LetterDate3 = ConvertAdapter.ToNullableDateTime(row.GetDataField("LetterDate3").Data);
						appliance.Access1 = ConvertAdapter.ToBoolean(row.GetDataField("Access1").Data);
						appliance.Access2 = ConvertAdapter.ToBoolean(row.GetDataField("Access2").Data);
						appliance.Access3 = ConvertAdapter.ToBoolean(row.GetDataField("Access3").Data);
						appliance.Card1 = ConvertAdapter.ToBoolean(row.GetDataField("Card1").Data);
						appliance.Card2 = ConvertAdapter.ToBoolean(row.GetDataField("Card2").Data);
						appliance.Card3 = ConvertAdapter.ToBoolean(row.GetDataField("Card3").Data);
						appliance.AccessComments = ConvertAdapter.ToString(row.GetDataField("AccessComments").Data);
						appliance.ServicedByCompanyName2 = ConvertAdapter.ToString(row.GetDataField("ServicedByCompanyName2").Data);
						appliance.ServicedByEngineerName2 = ConvertAdapter.ToString(row.GetDataField("ServicedByEngineerName2").Data);
						appliance.ServicedByCertificateNumber2 = ConvertAdapter.ToString(row.GetDataField("ServicedByCertificateNumber2").Data);
						appliance.ActionRequired2 = ConvertAdapter.ToString(row.GetDataField("ActionRequired2").Data);
						appliance.ServiceDate2 = ConvertAdapter.ToNullableDateTime(row.GetDataField("ServiceDate2").Data);
						appliance.ServicedByCompanyName3 = ConvertAdapter.ToString(row.GetDataField("ServicedByCompanyName3").Data);
						appliance.ServicedByEngineerName3 = ConvertAdapter.ToString(row.GetDataField("ServicedByEngineerName3").Data);
						appliance.ServicedByCertificateNumber3 = ConvertAdapter.ToString(row.GetDataField("ServicedByCertificateNumber3").Data);
						appliance.ActionRequired3 = ConvertAdapter.ToString(row.GetDataField("ActionRequired3").Data);
						appliance.ServiceDate3 = ConvertAdapter.ToNullableDateTime(row.GetDataField("ServiceDate3").Data);
						appliance.ServicedByCompanyName4 = ConvertAdapter.ToString(row.GetDataField("ServicedByCompanyName4").Data);
						appliance.ServicedByEngineerName4 = ConvertAdapter.ToString(row.GetDataField("ServicedByEngineerName4").Data);
						appliance.ServicedByCertificateNumber4 = ConvertAdapter.ToString(row.GetDataField("ServicedByCertificateNumber4").Data);
						appliance.ActionRequired4 = ConvertAdapter.ToString(row.GetDataField("ActionRequired4").Data);
						appliance.ServiceDate4 = ConvertAdapter.ToNullableDateTime(row.GetDataField("ServiceDate4").Data);
						appliance.ServicedByCompanyName5 = ConvertAdapter.ToString(row.GetDataField("ServicedByCompanyName5").Data);
						appliance.ServicedByEngineerName5 = ConvertAdapter.ToString(row.GetDataField("ServicedByEngineerName5").Data);
						appliance.ServicedByCertificateNumber5 = ConvertAdapter.ToString(row.GetDataField("ServicedByCertificateNumber5").Data);
						appliance.ActionRequired5 = ConvertAdapter.ToString(row.GetDataField("ActionRequired5").Data);
						appliance.ServiceDate5 = ConvertAdapter.ToNullableDateTime(row.GetDataField("ServiceDate5").Data);
						// Imported appliances always get false for the three portrait flags,
						// because the file carries no columns for them.
						appliance.PhotoPortrait = false;
						appliance.CertificatePortrait = false;
						appliance.WarrantyPortrait = false;

						// The next appliance number is fetched for the property before the
						// existence check, because it builds the fallback ID below.
						appliance.ApplianceNumber = applianceDao.GetApplianceNumber(appliance.PropertyCode, sqlServer);
						// An existing record is matched on the property code together with the ID
						// taken from the file.
						existingAppliance = applianceDao.SelectAppliance(appliance.PropertyCode, appliance.ApplianceID, sqlServer);

						// A generated ID replaces the file's ID when the file gives none or no
						// match exists. For UPRN "1001" and appliance number 3 it becomes
						// "1001-3". A newly created appliance therefore never keeps the ID from
						// the file.
						if (string.IsNullOrEmpty(appliance.ApplianceID) || existingAppliance == null)
						{
							appliance.ApplianceID = row.GetDataField("UPRN").Data + "-" + appliance.ApplianceNumber;
						}

						if (existingAppliance == null)
						{
							applianceDao.CreateAppliance(appliance, sqlServer);
						}
						else
						{
							// The file supplies no ApplianceCode, so the stored record's code is
							// copied across before the update.
							appliance.ApplianceCode = existingAppliance.ApplianceCode;
							applianceDao.UpdateAppliance(appliance, sqlServer);
						}

						// The Action and the second line of ProcedureName mark whether this row
						// added an appliance or edited one. The lines are joined with
						// Environment.NewLine.
						history = new History();
						if (existingAppliance == null)
						{
							history.Action = "Append";
                            history.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "New Appliance";
						}
						else
						{
							history.Action = "Update";
                            history.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "Edit Appliance";
						}
						history.TableName = "Surveys - Appliances";
						history.UPRN = row.GetDataField("UPRN").Data;
						// The address comes from the property code found earlier, not from the
						// file.
						history.Address = addressDao.GetAddress(appliance.PropertyCode, sqlServer);
						history.RecordDescription = string.Empty;
						// existingAppliance is null when the appliance was just created, and it is
						// passed that way as the "before" state.
						history.GetChangesAppliance(existingAppliance, appliance);
						historyDao.CreateHistory(history, sqlServer);
					}
				}

				// The commit happens only after every row has been processed. Cancelled is then
				// called here too, as on the other exit paths of Import.
				sqlServer.CommitTransaction();
				this.Cancelled();
			}
			catch (Exception)
			{
				// The rollback undoes every row written so far. The bare throw rethrows the
				// original exception with its stack trace.
				sqlServer.RollbackTransaction();
				throw;
			}
		}

		/// <summary>
		/// Database rows must be read before WriteFileExportRows runs, because the write uses the
		/// rows collected by the read.
		/// </summary>
		public void Export()
		{
			this.ReadDatabaseExportRows();
			this.WriteFileExportRows();
		}

        /// <summary>
        /// The selected columns are UPRN followed by the same fields the import reads. The inner
        /// join keeps only appliances that have a matching property row. The filter is built by
        /// appending PropertyCodeInCriteria as text after "IN".
        /// </summary>
        protected void ReadDatabaseExportRows()
        {
            string databaseQuery =
                "select " +
                    "[UPRN]," +
                    "[ApplianceID]," +
                    "[FuelType]," +
                    "[Appliance]," +
                    "[ApplianceType]," +
                    "[Location1]," +
                    "[Location2]," +
                    "[BrandName]," +
                    "[ModelName]," +
                    "[Version]," +
                    "[SystemType]," +
                    "[FlueType]," +
                    "[ValveType]," +
                    "[TenantAppliance]," +
                    "[InstalledBy]," +
                    "[InstalledDate]," +
                    "[WarrantyPeriod]," +
                    "[WarrantyExpiryDate]," +
                    "[ServicedByCompanyName]," +
                    "[ServicedByEngineerName]," +
                    "[ServicedByCertificateNumber]," +
                    "[ServiceDate]," +
                    "[ActionRequired]," +
                    "[ActionTaken]," +
                    "[NextServiceDate]," +
                    "[PhotoFilename]," +
                    "[CertificateFilename]," +
                    "[WarrantyFilename]," +
                    "[ServiceComments]," +
                    "[LetterDate1]," +
                    "[LetterDate2]," +
                    "[LetterDate3]," +
                    "[Access1]," +
                    "[Access2]," +
                    "[Access3]," +
                    "[Card1]," +
                    "[Card2]," +
                    "[Card3]," +
                    "[AccessComments]," +
                    "[ServicedByCompanyName2]," +
                    "[ServicedByEngineerName2]," +
                    "[ServicedByCertificateNumber2]," +
                    "[ActionRequired2]," +
                    "[ServiceDate2]," +
                    "[ServicedByCompanyName3]," +
                    "[ServicedByEngineerName3]," +
                    "[ServicedByCertificateNumber3]," +
                    "[ActionRequired3]," +
                    "[ServiceDate3]," +
                    "[ServicedByCompanyName4]," +
                    "[ServicedByEngineerName4]," +
                    "[ServicedByCertificateNumber4]," +
                    "[ActionRequired4]," +
                    "[ServiceDate4]," +
                    "[ServicedByCompanyName5]," +
                    "[ServicedByEngineerName5]," +
                    "[ServicedByCertificateNumber5]," +
                    "[ActionRequired5]," +
                    "[ServiceDate5] " +
                "from " +
                    "[Surveys - Appliances] " +
                        "inner join " +
                            "[Surveys - Properties] " +
                                "on [Surveys - Properties].[PropertyCode] = [Surveys - Appliances].[PropertyCode] " +
                "where " +
                    "[Surveys - Properties].[PropertyCode] IN " + this.PropertyCodeInCriteria;

            // The finished query text goes to the base-class overload, which runs it and collects
            // the export rows.
            this.ReadDatabaseExportRows(databaseQuery);
        }
    }
}
