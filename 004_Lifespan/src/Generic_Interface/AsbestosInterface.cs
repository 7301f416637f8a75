/*
 * Imports asbestos survey rows from a file into the database and exports stored ones back out,
 * building on InterfaceFile. Import reads the file rows and runs ValidateImportRows. If rows fail
 * or warn, it asks the user to review the log, then passes the remaining rows to
 * ImportIntoDatabase. Validation writes each problem to ValidationLog.txt and to the row's own
 * messages, and marks failing rows invalid so the database pass skips them. The database pass
 * saves each row, with history and event entries, inside one transaction that is rolled back on
 * any exception.
 */
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Threading;
using Lifespan.Common;
using Lifespan.AsbestosModule;

namespace Lifespan.Generic_Interface
{
	/// <summary>
	/// Shares IsValid, HasWarnings, ImportRows, ImportRowSchema, myWriter and the progress calls
	/// with InterfaceFile. ValidateImportRows must run before ImportIntoDatabase, because the row
	/// IsValid flags it sets decide which rows are written.
	/// </summary>
	public class AsbestosInterface : InterfaceFile
	{
		/// <summary>
		/// All arguments go unchanged to the base constructor. PropertyCodeInCriteria is used only
		/// by the export query, where it is appended straight after IN.
		/// </summary>
		public AsbestosInterface(string FilePath, string FieldSeparator,
			bool FirstRowContainsHeaders, FileType ImportFileType, string PropertyCodeInCriteria)
			: base(FilePath, FieldSeparator, FirstRowContainsHeaders, ImportFileType, PropertyCodeInCriteria)
		{
			// The columns of this schema are matched to each row's fields by position in
			// ValidateImportRows, so the file's column order must follow the schema's order.
			ImportRowSchema = new RowSchema(Core.Utilities.SurveyComponent.Asbestos);

			// This class never reads this flag; it is set here for the inherited code to use.
			IgnoreActionDuringValidation = true;
		}

		/// <summary>
		/// Runs in this order: read, validate, confirm with the user, write. Any rejection path
		/// calls Cancelled first so the progress bar is released before returning.
		/// </summary>
		public void Import()
		{
			ReadFileImportRows();
			ValidateImportRows();
			// In this class, IsValid is set to true once any row passes validateRow and is never
			// set back to false. Reaching this branch therefore means no row got past row-level
			// validation.
			if (!IsValid)
			{
				// The dialog offers Yes and No, but the choice is not read. Whichever button is
				// pressed, the log is shown and the import stops.
				System.Windows.Forms.MessageBox.Show("File is completely invalid and cannot be imported, view log for details.",
					"Invalid File", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Stop);
				Cancelled(); // unlock progress bar
				ViewLog();
				return;
			}
			else if (HasWarnings)
			{
				// HasWarnings is also set by field errors, a missing UPRN and bad lookups, so this
				// message covers rejected rows as well as plain warnings.
				System.Windows.Forms.MessageBox.Show("Some of the data may be abridged or not imported, view log for details.",
					"Invalid Rows", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Stop);
				// Only an OK result from the log viewer lets the import go ahead. Any other result
				// cancels, and nothing is written.
				if (ViewLog() != System.Windows.Forms.DialogResult.OK)
				{
					Cancelled(); // unlock progress bar
					return;
				}
			}
			// Rows marked invalid during validation are skipped here. The success message follows
			// only if no exception escapes.
			ImportIntoDatabase();
			System.Windows.Forms.MessageBox.Show("Done", "Import Completed!", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
		}

		/// <summary>
		/// Writes every row still marked valid inside a single transaction on one connection.
		/// Either all saves, history rows and events are committed together, or the catch block
		/// rolls them all back.
		/// </summary>
		public void ImportIntoDatabase()
		{
			// The progress range is set to the number of file rows, because the loop below steps
			// once per row, including the rows it skips.
			ResetProgress(ImportRows.Count, 1);
			SQLServer dbConnection = Core.Utilities.CreateSqlServer();
			AsbestosBiz asbestosBiz = new AsbestosBiz();
			Data_Access_Objects.AddressDao addressDao = new Data_Access_Objects.AddressDao();
			try
			{
				// This History object is created once and reused for every row's event check. The
				// per-row header history further down uses a fresh object each time.
				Transfer_Objects.History historyTransferObject = new Transfer_Objects.History();

				// Every lookup, load and save below receives this same connection, so they all
				// take part in the transaction.
				dbConnection.BeginTransaction();

				// The counter is shown before it is incremented, so a 3-row file shows "Importing
				// 1 / 3" through "Importing 3 / 3".
				int counter = 1;
				ArrayList uprnsUpdated = new ArrayList();

				foreach (DataFileRow row in ImportRows)
				{
					UpdateProgress("Importing " + counter + " / " + ImportRows.Count, true);
					counter++;

					// Rows rejected by validateRow, by field checks or by the lookup checks in
					// ValidateImportRows all have IsValid false and are passed over.
					if (row.IsValid) //skip invalid rows
					{
						Asbestos asbestos = new Asbestos();
						// The file identifies a property by UPRN. The record is keyed by the
						// property code resolved from it, and this lookup also decides which
						// existing record is loaded.
						asbestos.PropertyCode = addressDao.GetPropertyCode(row.GetDataField("UPRN").Data, dbConnection);
						asbestos.SampleID = ConvertAdapter.ToString(row.GetDataField("SampleID").Data);

						// The existing record is loaded before any field is overwritten, so it can
						// decide between create and update and serve as the old values for
						// history. A null result means the record is new.
						Asbestos originalAsbestos = asbestosBiz.Load(asbestos.PropertyCode, asbestos.SampleID, dbConnection);

						asbestos.SurveyType = ConvertAdapter.ToString(row.GetDataField("SurveyType").Data);
						asbestos.SampleType = ConvertAdapter.ToString(row.GetDataField("SampleType").Data);
						// The edit mode follows whether the file supplied a SampleID, not whether
						// a record was found. So a new record with a SampleID is passed as Update
						// here, yet is still saved with Create below.
						if (String.IsNullOrEmpty(asbestos.SampleID))
						{
							asbestosBiz.SampleType_Changed(asbestos, dbConnection, EditMode.Create);
						}
						else
						{
							asbestosBiz.SampleType_Changed(asbestos, dbConnection, EditMode.Update);
						}
						// SampleResults_Changed runs right after the result is set and before the
						// description, date and location fields are filled. At that point it sees
						// only the property code, sample ID, survey type, sample type and result.
						asbestos.SampleResults = ConvertAdapter.ToString(row.GetDataField("SampleResults").Data);
						asbestosBiz.SampleResults_Changed(asbestos, dbConnection);
						asbestos.MADescription1 = ConvertAdapter.ToString(row.GetDataField("MADescription1").Data);
						asbestos.MADescription2 = ConvertAdapter.ToString(row.GetDataField("MADescription2").Data);
						asbestos.MADescription3 = ConvertAdapter.ToString(row.GetDataField("MADescription3").Data);
						asbestos.MADescription4 = ConvertAdapter.ToString(row.GetDataField("MADescription4").Data);
						asbestos.PADescription1 = ConvertAdapter.ToString(row.GetDataField("PADescription1").Data);
						asbestos.PADescription2 = ConvertAdapter.ToString(row.GetDataField("PADescription2").Data);
						asbestos.PADescription3 = ConvertAdapter.ToString(row.GetDataField("PADescription3").Data);
						asbestos.PADescription4 = ConvertAdapter.ToString(row.GetDataField("PADescription4").Data);
						asbestos.PADescription5 = ConvertAdapter.ToString(row.GetDataField("PADescription5").Data);
						asbestos.PADescription6 = ConvertAdapter.ToString(row.GetDataField("PADescription6").Data);
						asbestos.PADescription7 = ConvertAdapter.ToString(row.GetDataField("PADescription7").Data);
						asbestos.PADescription8 = ConvertAdapter.ToString(row.GetDataField("PADescription8").Data);
						asbestos.PADescription9 = ConvertAdapter.ToString(row.GetDataField("PADescription9").Data);
						// The three date columns go through ToNullableDateTime, so a blank cell
						// can be kept as no date rather than a default date.
						asbestos.NextReviewDate = ConvertAdapter.ToNullableDateTime(row.GetDataField("NextReviewDate").Data);
						asbestos.LastReviewDate = ConvertAdapter.ToNullableDateTime(row.GetDataField("LastReviewDate").Data);
						asbestos.ActionTaken = ConvertAdapter.ToString(row.GetDataField("ActionTaken").Data);
						asbestos.AssessmentDate = ConvertAdapter.ToNullableDateTime(row.GetDataField("AssessmentDate").Data);
						asbestos.Comments = ConvertAdapter.ToString(row.GetDataField("Comments").Data);
						asbestos.ConsultantName = ConvertAdapter.ToString(row.GetDataField("ConsultantName").Data);
						asbestos.SurveyorName = ConvertAdapter.ToString(row.GetDataField("SurveyorName").Data);
						asbestos.ElementType = ConvertAdapter.ToString(row.GetDataField("ElementType").Data);
						asbestos.Location1 = ConvertAdapter.ToString(row.GetDataField("Location1").Data);
						asbestos.Location2 = ConvertAdapter.ToString(row.GetDataField("Location2").Data);
						asbestos.DrawingFilename = ConvertAdapter.ToString(row.GetDataField("DrawingFilename").Data);
						asbestos.PhotographFilename = ConvertAdapter.ToString(row.GetDataField("PhotographFilename").Data);
						asbestos.LicencedWork = ConvertAdapter.ToBoolean(row.GetDataField("LicencedWork").Data);
						asbestos.Quantity = ConvertAdapter.ToInt32(row.GetDataField("Quantity").Data);
						// An empty ActionRequired falls back to "Monitor condition" before saving.
						// A row with this column blank is still imported.
						asbestos.ActionRequired = ConvertAdapter.ToString(row.GetDataField("ActionRequired").Data);
						if (String.IsNullOrEmpty(asbestos.ActionRequired))
						{
							asbestos.ActionRequired = "Monitor condition";
						}
						// An empty UOM is filled from the material lookup in the block below,
						// using MADescription1 as the key.
						asbestos.UOM = ConvertAdapter.ToString(row.GetDataField("UOM").Data);
						if (String.IsNullOrEmpty(asbestos.UOM))
						{
							// When the file gives no unit, it is taken from the level-1 material
							// row that matches MADescription1. Validation has already checked that
							// this row exists; a sample type that skipped the material checks has
							// none, and the unit is left empty here.
							asbestos.UOM = ConvertAdapter.ToString(dbConnection.GetDataRow(
								"SELECT UOM FROM [Lookup - Asbestos - Material] WHERE (NameOrder = 1) and ShortDescription = '" +
								SqlHelpers.SafeSqlLiteral(asbestos.MADescription1) + "'")?["UOM"]);
						}

						// State_Changed is called after every file field, including the defaults
						// for ActionRequired and UOM, has been set, and before the save.
						asbestosBiz.State_Changed(asbestos, dbConnection);

						// Each property code is recorded once, however many samples the file has
						// for it. This list is only used to reset the progress range after the
						// loop.
						if (!uprnsUpdated.Contains(asbestos.PropertyCode))
						{
							uprnsUpdated.Add(asbestos.PropertyCode);
						}
						// An existing record is saved as an update under its own
						// AsbestosHeaderCode. Without copying that code, the update would not be
						// tied to the stored header row.
						if (originalAsbestos == null)
						{
							asbestosBiz.Save(asbestos, EditMode.Create, dbConnection);
						}
						else
						{
							asbestos.AsbestosHeaderCode = originalAsbestos.AsbestosHeaderCode;
							asbestosBiz.Save(asbestos, EditMode.Update, dbConnection);
						}

						// Save Header History
						Transfer_Objects.History history = new Transfer_Objects.History();
						// Append or Update is chosen by whether a stored record was found,
						// matching the save mode above.
						if (originalAsbestos == null)
						{
							history.Action = "Append";
							history.ProcedureName = "Generic Import Property Surveys" + Environment.NewLine + "New Asbestos";
						}
						else
						{
							history.Action = "Update";
							history.ProcedureName = "Generic Import Property Surveys" + Environment.NewLine + "Edit Asbestos";
						}
						history.TableName = "Surveys - Asbestos - Header";
						// The history keeps the UPRN exactly as written in the file, while the
						// address is looked up from the resolved property code.
						history.UPRN = row.GetDataField("UPRN").Data;
						history.Address = addressDao.GetAddress(asbestos.PropertyCode, dbConnection);
						history.RecordDescription = string.Empty;
						// For a new record, originalAsbestos is null and is passed to
						// GetChangesAsbestos as the old side.
						history.GetChangesAsbestos(originalAsbestos, asbestos);
						Data_Access_Objects.HistoryDao historyDao = new Data_Access_Objects.HistoryDao();
						historyDao.CreateHistory(history, dbConnection);

						// Save Event
						historyTransferObject.GetChangesAsbestos(originalAsbestos, asbestos);
						// An event is only saved when both the old and the new change text are
						// non-empty. A row where either side is empty gets no event.
						if (!String.IsNullOrEmpty(historyTransferObject.NewData) && !String.IsNullOrEmpty(historyTransferObject.OldData))
						{
							string asbestosReport = String.Format(
								"The Asbestos Assessment has been changed.  The following is a summary of the changes that were made:" +
								"\r\n\r\nOriginal values:\r\n{0}\r\n\r\nNew values:\r\n{1}\r\n", historyTransferObject.OldData, historyTransferObject.NewData);

							AsbestosEvent asbestosEvent = new AsbestosEvent();
							// Imported events are credited to "System" as consultant and to the
							// signed-in user as surveyor. They are dated at the moment of import.
							asbestosEvent.ConsultantName = "System";
							asbestosEvent.SurveyorName = SystemSettings.CurrentUser.UserName;
							asbestosEvent.ActionRequired = "Updated Asbestos Assessment via Generic Interface";
							// AsbestosDataCode is set to 0, while the header and summary codes
							// come from the asbestos object after its Save call.
							asbestosEvent.AsbestosDataCode = 0;
							asbestosEvent.AsbestosHeaderCode = asbestos.AsbestosHeaderCode;
							asbestosEvent.AsbestosSummaryCode = asbestos.AsbestosSummaryCode;
							asbestosEvent.Comments = asbestosReport;
							asbestosEvent.PropertyCode = asbestos.PropertyCode;
							asbestosEvent.ReviewDate = DateTime.Now;

							AsbestosEventBiz asbestosEventBiz = new AsbestosEventBiz();
							asbestosEventBiz.Save(asbestosEvent, EditMode.Create, dbConnection);
						}
					}
				}

				// After the loop, the progress range is reset to the number of distinct
				// properties, and the counter is set back to 1. Nothing later in this method reads
				// the counter.
				ResetProgress(uprnsUpdated.Count, 1);
				counter = 1;

				// The commit happens only after every row has been processed. An exception on any
				// row sends control to the rollback instead.
				dbConnection.CommitTransaction();
				Cancelled(); // unlock progress bar
			}
			catch (Exception ex)
			{
				// The rollback undoes every row written so far in this call, and the exception is
				// then thrown again to the caller.
				dbConnection.RollbackTransaction();
				throw ex;
			}
		}


		/// <summary>
		/// Checks each row in four stages: the row, each field, the UPRN, then the sample type,
		/// result and lookup values. It writes one log line and one row message per problem, and
		/// marks the row invalid on any error. A row rejected by validateRow gets no further
		/// checks.
		/// </summary>
		public void ValidateImportRows()
		{
			Data_Access_Objects.AddressDao addressDao = new Data_Access_Objects.AddressDao();
			SQLServer dbConnection = Core.Utilities.CreateSqlServer();
			try
			{
				// The log sits in the application directory. It is overwritten, not appended, so
				// it only holds the latest run.
				string fullPath = Path.Combine(Core.Utilities.GetApplicationDirectory(), "ValidationLog.txt");
				myWriter = new StreamWriter(fullPath, false);

				int line = 1;
				ResetProgress(ImportRows.Count, 1);

				foreach (DataFileRow row in ImportRows)
				{
					UpdateProgress("Validating " + line + " / " + ImportRows.Count, true);
					line++;

					// The row needs the schema attached before validateRow runs, and the field
					// loop below reads column schemas from that same object.
					row.fileSchema = ImportRowSchema;
					row.validateRow();
					if (!row.IsValid)
					{
						myWriter.WriteLine("ERROR - Cannot Import Line " + line + ": " + row.ErrorMessage.ToString());
						row.ValidationMessages.AppendLine("ERROR - Cannot Import Line: " + row.ErrorMessage.ToString());
						continue;
					}
					// One row passing validateRow is enough to allow the import to go ahead. Field
					// and lookup failures later on do not undo this flag.
					IsValid = true; //if at least one row is valid

					// Validate each field in the row
					int index = 0;
					foreach (DataField dataField in row.DataFields)
					{
						// The field at position n gets column schema n. A file with extra fields,
						// or fields out of order, would be matched to the wrong column
						// definitions.
						dataField.Schema = (ColumnSchema)row.fileSchema.columnSchemas[index];
						dataField.validate();
						if (!dataField.IsValid)
						{
							myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column " + dataField.Schema.Name + ": " + dataField.ErrorMessage.ToString());
							row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + dataField.Schema.Name + ": " + dataField.ErrorMessage.ToString());
							row.IsValid = false;
							// Field errors set HasWarnings as well as clearing row.IsValid, so
							// Import reports them through the "Invalid Rows" warning path.
							HasWarnings = true;
						}
						if (dataField.HasWarnings)
						{
							// A warning keeps the row valid. The text comes from the same
							// ErrorMessage property that is used for errors.
							myWriter.WriteLine("WARNING - Line " + line + ". Column " + dataField.Schema.Name + ": " + dataField.ErrorMessage.ToString());
							row.ValidationMessages.AppendLine("WARNING - Column " + dataField.Schema.Name + ": " + dataField.ErrorMessage.ToString());
							HasWarnings = true;
						}
						index++;
					} // end inner loop

					// Check UPRN is valid for context of this import type
					if (addressDao.SelectAddress(row.GetDataField("UPRN").Data, dbConnection) == null)
					{
						// An unknown UPRN rejects the row, but the checks below still run, so one
						// row can log several errors.
						HasWarnings = true;
						row.IsValid = false;
						myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Update impossible as UPRN '" + row.GetDataField("UPRN").Data + "' does not exist in database.");
						row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Update impossible as UPRN does not exist in database.");
					}

					// Survey type 1 cannot use the "Sampled" sample type. The continue moves
					// straight to the next row and skips every lookup check.
					if (ConvertAdapter.ToInt16(row.GetDataField("SurveyType").Data) == 1)
					{
						// This is an exact, case-sensitive string comparison, so "sampled" in
						// lower case does not trigger this error.
						if (row.GetDataField("SampleType").Data == "Sampled")
						{
							myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column " + row.GetDataField("SampleType").Schema.Name + ": Invalid SampleType: " + row.GetDataField("SampleType").Data);
							row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + row.GetDataField("SampleType").Schema.Name + ": Invalid SampleType: " + row.GetDataField("SampleType").Data);
							row.IsValid = false;
							HasWarnings = true;
							continue;
						}
					}

					// Does the 'Sample Type' = Sampled, if so we need to ensure 'Sample Results' are valid
					switch (row.GetDataField("SampleType").Data)
					{
						// For "Sampled", the result must be Pending, Positive or Negative. A
						// continue inside this switch moves the enclosing foreach to the next row,
						// not just out of the switch, so the lookup checks are skipped.
						case "Sampled":
							if (row.GetDataField("SampleResults").Data != "Pending" &&
								row.GetDataField("SampleResults").Data != "Positive" &&
								row.GetDataField("SampleResults").Data != "Negative")
							{
								myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column " + row.GetDataField("SampleResults").Schema.Name + ": Invalid SampleResults: " + row.GetDataField("SampleResults").Data);
								row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + row.GetDataField("SampleResults").Schema.Name + ": Invalid SampleResults: " + row.GetDataField("SampleResults").Data);
								row.IsValid = false;
								HasWarnings = true;
								continue;
							}
							break;
						// For "Presumed", the result must be Presumed, Positive or Negative. Other
						// sample types get no result check here.
						case "Presumed":
							if (row.GetDataField("SampleResults").Data != "Presumed" &&
								row.GetDataField("SampleResults").Data != "Positive" &&
								row.GetDataField("SampleResults").Data != "Negative")
							{
								myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column " + row.GetDataField("SampleResults").Schema.Name + ": Invalid SampleResults: " + row.GetDataField("SampleResults").Data);
								row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + row.GetDataField("SampleResults").Schema.Name + ": Invalid SampleResults: " + row.GetDataField("SampleResults").Data);
								row.IsValid = false;
								HasWarnings = true;
								continue;
							}
							break;
					}

					// Discounted, Presumed No Access and No Suspect Material skip all material and
					// priority lookups. That is why the UOM fallback in ImportIntoDatabase can
					// find no material row for them.
					if (row.GetDataField("SampleType").Data != "Discounted" && 
						row.GetDataField("SampleType").Data != "Presumed No Access" &&
						row.GetDataField("SampleType").Data != "No Suspect Material")
					{
						// 1
						DataTable dataTable = dbConnection.GetDataTable(
							"SELECT ShortDescription FROM [Lookup - Asbestos - Material] WHERE (NameOrder = 1) AND ShortDescription = '" + 
							SqlHelpers.SafeSqlLiteral(row.GetDataField("MADescription1").Data) + "'");
						// The lookups are nested, so checking stops at the first value not found,
						// and only that value is reported. A bad MADescription2, for example,
						// hides any problem in MADescription3 or the priority columns.
						if (dataTable.Rows.Count == 0)
						{
							myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column MADescription1: Value '" + row.GetDataField("MADescription1").Data + "' is invalid.");
							row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column MADescription1: Value '" + row.GetDataField("MADescription1").Data + "' is invalid.");
							row.IsValid = false;
							HasWarnings = true;
						}
						else
						{
							// 2
							dataTable = dbConnection.GetDataTable(
								"SELECT ShortDescription FROM [Lookup - Asbestos - Material] WHERE (NameOrder = 2) AND ShortDescription = '" + 
								SqlHelpers.SafeSqlLiteral(row.GetDataField("MADescription2").Data) + "'");
							if (dataTable.Rows.Count == 0)
							{
								myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column MADescription2: Value '" + row.GetDataField("MADescription2").Data + "' is invalid.");
								row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column MADescription2: Value '" + row.GetDataField("MADescription2").Data + "' is invalid.");
								row.IsValid = false;
								HasWarnings = true;
							}
							else
							{
								// 3
								dataTable = dbConnection.GetDataTable(
									"SELECT ShortDescription FROM [Lookup - Asbestos - Material] WHERE (NameOrder = 3) AND ShortDescription = '" + 
									SqlHelpers.SafeSqlLiteral(row.GetDataField("MADescription3").Data) + "'");
								if (dataTable.Rows.Count == 0)
								{
									myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column MADescription3: Value '" + row.GetDataField("MADescription3").Data + "' is invalid.");
									row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column MADescription3: Value '" + row.GetDataField("MADescription3").Data + "' is invalid.");
									row.IsValid = false;
									HasWarnings = true;
								}
								else
								{
									// 4 - only if 'Sample Results' is not Negative
									if (row.GetDataField("SampleResults").Data != "Negative")
									{
										// Material level 4 is skipped when the result is Negative.
										// Unlike the other lookups, a failure here ends this row's
										// checks with continue, so the priority columns are not
										// examined.
										dataTable = dbConnection.GetDataTable(
											"SELECT ShortDescription FROM [Lookup - Asbestos - Material] WHERE (NameOrder = 4) AND ShortDescription = '" + 
											SqlHelpers.SafeSqlLiteral(row.GetDataField("MADescription4").Data) + "'");
										if (dataTable.Rows.Count == 0)
										{
											myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column MADescription4: Value '" + row.GetDataField("MADescription4").Data + "' is invalid.");
											row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column MADescription4: Value '" + row.GetDataField("MADescription4").Data + "' is invalid.");
											row.IsValid = false;
											HasWarnings = true;
											continue;
										}
									}

									// 5
									dataTable = dbConnection.GetDataTable(
										"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 1) AND (SubNameOrder = 1) AND ShortDescription = '" +
										SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription1").Data) + "'");
									// PADescription1 to 9 map to these priority lookups in order:
									// 1 is (NameOrder 1, SubNameOrder 1); 2, 3 and 4 are (2,1),
									// (2,2) and (2,3); 5, 6 and 7 are (3,1), (3,2) and (3,3); 8
									// and 9 are (4,1) and (4,2).
									if (dataTable.Rows.Count == 0)
									{
										myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription1: Value '" + row.GetDataField("PADescription1").Data + "' is invalid.");
										row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription1: Value '" + row.GetDataField("PADescription1").Data + "' is invalid.");
										row.IsValid = false;
										HasWarnings = true;
									}
									else
									{
										// 6
										dataTable = dbConnection.GetDataTable(
											"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 2) AND (SubNameOrder = 1) AND ShortDescription = '" +
											SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription2").Data) + "'");
										// Each lookup matches ShortDescription exactly against the
										// file value after it passes through SafeSqlLiteral. A
										// missing row in the lookup table counts as an invalid
										// value.
										if (dataTable.Rows.Count == 0)
										{
											myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription2: Value '" + row.GetDataField("PADescription2").Data + "' is invalid.");
											row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription2: Value '" + row.GetDataField("PADescription2").Data + "' is invalid.");
											row.IsValid = false;
											HasWarnings = true;
										}
										else
										{
											// 7
											dataTable = dbConnection.GetDataTable(
												"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 2) AND (SubNameOrder = 2) AND ShortDescription = '" +
												SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription3").Data) + "'");
											if (dataTable.Rows.Count == 0)
											{
												myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription3: Value '" + row.GetDataField("PADescription3").Data + "' is invalid.");
												row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription3: Value '" + row.GetDataField("PADescription3").Data + "' is invalid.");
												row.IsValid = false;
												HasWarnings = true;
											}
											else
											{
												// 8
												dataTable = dbConnection.GetDataTable(
													"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 2) AND (SubNameOrder = 3) AND ShortDescription = '" +
													SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription4").Data) + "'");
												if (dataTable.Rows.Count == 0)
												{
													myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription4: Value '" + row.GetDataField("PADescription4").Data + "' is invalid.");
													row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription4: Value '" + row.GetDataField("PADescription4").Data + "' is invalid.");
													row.IsValid = false;
													HasWarnings = true;
												}
												else
												{
													// 9
													dataTable = dbConnection.GetDataTable(
														"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 3) AND (SubNameOrder = 1) AND ShortDescription = '" +
														SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription5").Data) + "'");
													if (dataTable.Rows.Count == 0)
													{
														myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription5: Value '" + row.GetDataField("PADescription5").Data + "' is invalid.");
														row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription5: Value '" + row.GetDataField("PADescription5").Data + "' is invalid.");
														row.IsValid = false;
														HasWarnings = true;
													}
													else
													{
														// 10
														dataTable = dbConnection.GetDataTable(
															"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 3) AND (SubNameOrder = 2) AND ShortDescription = '" +
															SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription6").Data) + "'");
														if (dataTable.Rows.Count == 0)
														{
															myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription6: Value '" + row.GetDataField("PADescription6").Data + "' is invalid.");
															row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription6: Value '" + row.GetDataField("PADescription6").Data + "' is invalid.");
															row.IsValid = false;
															HasWarnings = true;
														}
														else
														{
															// 11
															dataTable = dbConnection.GetDataTable(
																"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 3) AND (SubNameOrder = 3) AND ShortDescription = '" +
																SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription7").Data) + "'");
															if (dataTable.Rows.Count == 0)
															{
																myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription7: Value '" + row.GetDataField("PADescription7").Data + "' is invalid.");
																row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription7: Value '" + row.GetDataField("PADescription7").Data + "' is invalid.");
																row.IsValid = false;
																HasWarnings = true;
															}
															else
															{
																// 12
																dataTable = dbConnection.GetDataTable(
																	"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 4) AND (SubNameOrder = 1) AND ShortDescription = '" +
																	SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription8").Data) + "'");
																if (dataTable.Rows.Count == 0)
																{
																	myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription8: Value '" + row.GetDataField("PADescription8").Data + "' is invalid.");
																	row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription8: Value '" + row.GetDataField("PADescription8").Data + "' is invalid.");
																	row.IsValid = false;
																	HasWarnings = true;
																}
																else
																{
																	// 13
																	dataTable = dbConnection.GetDataTable(
																		"SELECT ShortDescription FROM [Lookup - Asbestos - Priority] WHERE (NameOrder = 4) AND (SubNameOrder = 2) AND ShortDescription = '" +
																		SqlHelpers.SafeSqlLiteral(row.GetDataField("PADescription9").Data) + "'");
																	// PADescription9 is the last check in the chain. A
																	// row that reaches here without error keeps whatever
																	// IsValid value the earlier stages left.
																	if (dataTable.Rows.Count == 0)
																	{
																		myWriter.WriteLine("ERROR - Cannot Import Line " + line + ". Column PADescription9: Value '" + row.GetDataField("PADescription9").Data + "' is invalid.");
																		row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column PADescription9: Value '" + row.GetDataField("PADescription9").Data + "' is invalid.");
																		row.IsValid = false;
																		HasWarnings = true;
																	}
																}
															}
														}
													}
												}
											}
										}
									}
								}
							}
						}
					} // Sample Type <> Discounted, No Suspect Material or Presumed No Access
				}

				// The log is closed after every row has been checked, and before Import calls
				// ViewLog to display it.
				myWriter.Close();
			}
			catch (Exception ex)
			{
				// The exception is passed on to the caller unchanged in type.
				throw ex;
			}
		}



		/// <summary>
		/// Export runs in two steps: it first fills the export rows from the database, then writes
		/// them to the file with the base class settings.
		/// </summary>
		public void Export()
		{
			ReadDatabaseExportRows();
			WriteFileExportRows();
		}

		/// <summary>
		/// Builds the export query and hands it to the base overload that takes SQL text, which
		/// runs it and stores the rows.
		/// </summary>
		protected void ReadDatabaseExportRows()
		{
			// Survey types '1' and '2' both come out as 'Management', '3' as 'Demolition and
			// Refurbishment', and any other value as stored. PropertyCodeInCriteria is appended
			// after IN as it stands, so it must already be a valid parenthesised list or subquery.
			string selectSQL = @"select [UPRN]," +
				"CASE [Surveys - Asbestos - Header].[SurveyType] WHEN '1' THEN 'Management' WHEN '2' THEN 'Management' WHEN '3' THEN 'Demolition and Refurbishment' ELSE [Surveys - Asbestos - Header].[SurveyType] END," +
				@"[SampleType],[SampleID],[SampleResults],[Location1],[Location2],[ElementType],[ActionRequired],[AssessmentDate],[Surveys - Asbestos - Header].[ConsultantName],[Surveys - Asbestos - Header].[SurveyorName]," + 
				@"[ActionTaken],[LastReviewDate],[NextReviewDate],[MADescription1],[MADescription2],[MADescription3],[MADescription4],[PADescription1],[PADescription2],[PADescription3],[PADescription4],[PADescription5],[PADescription6],[PADescription7],[PADescription8],[PADescription9],[LicencedWork],[UOM], [Quantity],[PhotographFilename],[DrawingFilename],[Surveys - Asbestos - Header].[Comments] " +
				@"from [Surveys - Asbestos - Header] " +
				@"inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Asbestos - Header].[PropertyCode] " +
				@"where [Surveys - Properties].[PropertyCode] IN " + PropertyCodeInCriteria;

			// The column order of this SELECT sets the column order of the exported file.
			ReadDatabaseExportRows(selectSQL);
		}

	}
}
