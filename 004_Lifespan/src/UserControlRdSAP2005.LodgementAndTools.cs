/*
 * Handles the clicks on the RdSAP2005 control's menu items, buttons and labels that open dialogs
 * for lodgement, address matching, batch editing, clone types, RRN assignment, data conversion and
 * the assessment report. Several handlers share one pattern: a property-selection dialog returns
 * an apply setting, and that setting is passed to the next form. After some dialogs close, the
 * control reloads itself through LoadFormData(this.PropertyCode). The assessment report builds one
 * SQL query for the chosen properties and fills an embedded Word template through Aspose.Words on
 * a background thread, with progress shown in a separate window. When the control's handle is
 * destroyed, it detaches itself from the parent container's update, clear and reload events.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Data.SqlClient;
using System.IO;
using System.Windows.Forms;
using System.Threading;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan {
	public partial class UserControlRdSAP2005 : UserControl {
		#region Events

		/// <summary>
		/// Both stored credentials must be non-empty before posting. When either is missing, the
		/// user is offered the login settings dialog, and declining the offer or closing that
		/// dialog with anything but OK ends the click without posting.
		/// </summary>
		private void buttonPostForLodgement_Click(object sender, EventArgs e) {
			/*Check if SAP2005 username and passwords are completed*/
			if (String.IsNullOrEmpty(SystemSettings.RdSap2005Username) || String.IsNullOrEmpty(SystemSettings.RdSap2005Password)) {
				if (MessageBox.Show("Before you can use this feature you must specify a IxbeVex company username and password, would you like to set this up now?", "Missing logon details", MessageBoxButtons.YesNo, MessageBoxIcon.Information) == DialogResult.Yes) {
					FormSettingsRdSAP2005Login f = new FormSettingsRdSAP2005Login();
					// Places the login form at this control's location converted to screen
					// coordinates.
					f.Location = this.PointToScreen(this.Location);
					if (f.ShowDialog() == DialogResult.OK) {
						//Continue
					}
					else {
						return;
					}
				}
				else {
					return;
				}
			}

			// The selection result is passed on as an apply setting, so the post form decides
			// which properties it covers; cancelling here posts nothing.
			FormGenericPropertySelection property = new FormGenericPropertySelection();
			if (property.ShowDialog() == DialogResult.OK) {
				FormRdSAP2005PostToCompany formRdSAP2005PostToCompany = new FormRdSAP2005PostToCompany();
				formRdSAP2005PostToCompany.LoadFormData(property.ApplySetting);
				formRdSAP2005PostToCompany.ShowDialog();
			}
		}
		
		/// <summary>
		/// Address matching works on the properties chosen in the selection dialog; if that dialog
		/// is cancelled, nothing opens.
		/// </summary>
		private void AddressMatchingToolStripMenuItem_Click(object sender, EventArgs e) {
			FormGenericPropertySelection formGenericPropertySelection = new FormGenericPropertySelection();
			if (formGenericPropertySelection.ShowDialog() == DialogResult.OK) {
				FormAddress_Lookup f = new FormAddress_Lookup();
                f.LoadFormData(formGenericPropertySelection.ApplySetting);
				f.ShowDialog();
			}
		}

		/// <summary>
		/// The options dialog supplies the properties to include, the output file path, the save
		/// format and whether to open the result. A Cancel result stops before any database or
		/// template work.
		/// </summary>
		private void rdSAP2005AssessmentToolStripMenuItem_Click(object sender, EventArgs e) {
			FormReport_Words frm = new FormReport_Words();
			frm.LoadFormData("RdSAP2005 Assessment", false);
			if (frm.ShowDialog() == DialogResult.Cancel) {
				return;
			}

			try {
				this.Cursor = Cursors.WaitCursor;

				// Joins each property to its reduced energy survey row and takes one main
				// photograph file name per property through a TOP 1 subquery. The survey date is
				// formatted with SQL Server style 103 (dd/mm/yyyy) and rows are ordered by UPRN.
				// The template's merge fields are filled from columns of the same name, so
				// renaming a column here changes what the template receives.
				string sql = @"select [UPRN], Address1, Postcode, dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address, (SELECT TOP 1 [FileName] FROM [Surveys - Photographs] WHERE [Surveys - Photographs].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [MainPhotograph] = 1) As PhotographFilename, [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[Comments],[983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[CloneType],[AgeBandExtension],[AgeBandMain],[AgeBandRoof],[BasementFloorArea],[BasementFloorHeight],[BasementFloorPerimeter],[BasementPresent],[BlockCorridorType],[BlockFloorLevel],[BlockFloorType],[BlockNoOfStoreys],[BlockWallLength],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerSelect],[BoilerVersion],[Competency],[ConservatoryArea],[ConservatoryDoubleGlazed],[ConservatoryHeight],[ConservatoryPerimeter],[ConservatoryPresent],[983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[ConsultantName],[CylinderInsulationThickness],[CylinderInsulationType],[CylinderSize],[CylinderStatPresent],[DERrating],[DimensionType],[DoubleGlazingInstalledMain],[DoubleGlazingPercentageMain],[DwellingType1],[DwellingType2],[EnergyCode],[EnergyCost],[FirstFloorArea],[FirstFloorAreaExtension],[FirstFloorHeight],[FirstFloorHeightExtension],[GroundFloorArea],[GroundFloorAreaExtension],[GroundFloorHeight],[GroundFloorHeightExtension],[GroundFloorPerimeter],[GroundFloorPerimeterExtension],[MainsGasAvailable],[NoOfOpenChimneys],[NoOfRooms],[NoOfStoreys],[NoOfStoreysExtension],[PrimaryEnergy],[PrimaryEnergyM2],[PrimaryHeatingControlType],[PrimaryHeatingEmitterType],[PrimaryHeatingType1],[PrimaryHeatingType2],[PrimaryHeatingType3],[PrimaryHeatingType4],[983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[PropertyCode],[Region],[RoofConstructionExtension],[RoofConstructionMain],[RoofFloorArea],[RoofInsulationThicknessExtension],[RoofInsulationThicknessMain],[RoofInsulationTypeExtension],[RoofInsulationTypeMain],[SAPrating],[SAPversion],[SecondaryHeatingType1],[SecondaryHeatingType2],[SecondFloorArea],[SecondFloorAreaExtension],[SecondFloorHeight],[SecondFloorHeightExtension],[SolarHeatingPresent],Convert(varchar, [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[SurveyDate], 103) as SurveyDate,[983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[SurveyorName],[Telephone],[ThirdFloorArea],[ThirdFloorAreaExtension],[ThirdFloorHeight],[ThirdFloorHeightExtension],[VentilationType],[WallAreaAlt],[WallConstructionAlt],[WallConstructionExtension],[WallConstructionMain],[WallInsulationAlt],[WallInsulationExtension],[WallInsulationMain],[WallLocationAlt],[WaterHeatingType],[WindowAreaMain],[BoilerDatabaseVersion],[BoilerDatabaseDate],[BoilerCode],[AutoFanAssisted],[NoOfWarmAir],[CHPFuel],[CommunityHeatingKnown],[MainsDistributionType],[CHPElectricalEfficiency],[CHPHeatEfficiency],[FlueType],[FanAssistedPresent],[MeterType],[NoOfHeatedRooms],[FirstFloorPerimeter],[SecondFloorPerimeter],[ThirdFloorPerimeter],[FirstFloorPerimeterExtension],[SecondFloorPerimeterExtension],[ThirdFloorPerimeterExtension],[PrimaryHeatingGroup],[CondensingBoiler],[AgeBandExtension2],[NoOfStoreysExtension2],[WallConstructionExtension2],[WallInsulationExtension2],[RoofConstructionExtension2],[RoofInsulationTypeExtension2],[RoofInsulationThicknessExtension2],[WindowLocation1],[WindowLocation2],[WindowLocation3],[WindowLocation4],[WindowLocation5],[WindowLocation6],[WindowLocation7],[WindowLocation8],[WindowLocation9],[WindowLocation10],[WindowLocation11],[WindowLocation12],[WindowType1],[WindowType2],[WindowType3],[WindowType4],[WindowType5],[WindowType6],[WindowType7],[WindowType8],[WindowType9],[WindowType10],[WindowType11],[WindowType12],[WindowArea1],[WindowArea2],[WindowArea3],[WindowArea4],[WindowArea5],[WindowArea6],[WindowArea7],[WindowArea8],[WindowArea9],[WindowArea10],[WindowArea11],[WindowArea12],[FourthFloorArea],[FifthFloorArea],[SixthFloorArea],[SeventhFloorArea],[FourthFloorHeight],[FifthFloorHeight],[SixthFloorHeight],[SeventhFloorHeight],[FourthFloorPerimeter],[FifthFloorPerimeter],[SixthFloorPerimeter],[SeventhFloorPerimeter],[FourthFloorAreaExtension],[FifthFloorAreaExtension],[SixthFloorAreaExtension],[SeventhFloorAreaExtension],[FourthFloorHeightExtension],[FifthFloorHeightExtension],[SixthFloorHeightExtension],[SeventhFloorHeightExtension],[FourthFloorPerimeterExtension],[FifthFloorPerimeterExtension],[SixthFloorPerimeterExtension],[SeventhFloorPerimeterExtension],[GroundFloorAreaExtension2],[FirstFloorAreaExtension2],[SecondFloorAreaExtension2],[ThirdFloorAreaExtension2],[FourthFloorAreaExtension2],[FifthFloorAreaExtension2],[SixthFloorAreaExtension2],[SeventhFloorAreaExtension2],[GroundFloorHeightExtension2],[FirstFloorHeightExtension2],[SecondFloorHeightExtension2],[ThirdFloorHeightExtension2],[FourthFloorHeightExtension2],[FifthFloorHeightExtension2],[SixthFloorHeightExtension2],[SeventhFloorHeightExtension2],[GroundFloorPerimeterExtension2],[FirstFloorPerimeterExtension2],[SecondFloorPerimeterExtension2],[ThirdFloorPerimeterExtension2],[FourthFloorPerimeterExtension2],[FifthFloorPerimeterExtension2],[SixthFloorPerimeterExtension2],[SeventhFloorPerimeterExtension2],[_StoreType],[_MainType],[_AutoCombi],[_StorageCombi],[_Combi],[_FlueType],[_FanAssisted],[_StoreVolume],[_StoreInsulationType],[_StoreInsulationThickness],[_LastYearOfManufacture],[Rooflight1],[Rooflight2],[Rooflight3],[Rooflight4],[Rooflight5],[Rooflight6],[Rooflight7],[Rooflight8],[Rooflight9],[Rooflight10],[Rooflight11],[Rooflight12],[AgeBandRoofExtension],[AgeBandRoofExtension2],[RoofFloorAreaExtension],[RoofFloorAreaExtension2],[HeatingCodePrimary],[FuelCodePrimary],[HeatingCodeControls],[HeatingCodeSecondary],[FuelCodeSecondary],[HeatingCodeWater],[FuelCodeWater],[WaterHeatingFuel],[CHPFraction], [LELpercentage], [CO2emissions],[DERvalue],[DoubleGlazingInstalledExtension],[DoubleGlazingPercentageExtension],[EIband],[EIrating],[EIvalue],[ImmersionType],[PVPercentage],[PVpresent],[SAPband],[SAPsystem],[SAPvalue],[TERrating],[TERvalue],[WindowAreaExtension],[NoOfOpenFlues],[NoOfGasFires],[SolarHeatingCylinderSize],[983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[Updated],[WindowAreaExtension2],[DoubleGlazingPercentageExtension2],[DoubleGlazingInstalledExtension2],[DoubleGlazingAreaMain],[SingleGlazingAreaMain],[DoubleGlazingAreaExtension],[SingleGlazingAreaExtension] from [Surveys - Properties] inner join [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] on [Surveys - Properties].[PropertyCode] = [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[PropertyCode] where [Surveys - Properties].[PropertyCode] IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + @" order by [UPRN]";
				
				//Set the License
				Aspose.Words.License license = new Aspose.Words.License();
				// The license is applied before the template is opened.
				license.SetLicense(Utilities.AsposeLicense);

				//Load Resource
				Stream resource = Utilities.GetManifestResource("RdSAP2005 Assessment.docx");
				
				//Instantiate Template
                Aspose.Words.Document template = new Aspose.Words.Document(resource);

				// The wrapper receives the template, the query, the PhotographFilename column
				// name, the Yes/No callback and the launch, format and path options chosen in the
				// dialog.
				HandleMergeField dataSourceCallback = new HandleMergeField();
				AsposeWordsWrapper asposeWordsWrapper = new AsposeWordsWrapper(template, sql, null, "PhotographFilename", true, dataSourceCallback, frm.LaunchAfterExport, frm.SaveFormat);
				asposeWordsWrapper.CustomReportName = frm.FilePath;

				//Add property to show progress
				PropertyAssetsProgressBar f = new PropertyAssetsProgressBar();
				// The progress window is created in progress-bar-only mode, and its handlers are
				// attached before the worker starts, so the first reset and update events already
				// have a listener.
				f.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

				//Subscribe to progress events
				asposeWordsWrapper.ResetProgressEvent += new AsposeWordsWrapper.ResetProgressEventDelegate(f.ResetProgress);
				asposeWordsWrapper.UpdateProgressEvent += new AsposeWordsWrapper.UpdateProgressEventDelegate(f.UpdateProgress);
				asposeWordsWrapper.CancelledEvent += new AsposeWordsWrapper.CancelledEventDelegate(f.Cancelled);

				//Display the form
				f.Show();

				//Start the creation of the Word document
				Thread Thread = new Thread(asposeWordsWrapper.GenerateWordDocument);
				Thread.Name = "GenerateWordDocument";
				// Generation runs on a separate thread, so this method returns as soon as the
				// thread starts. The finally block therefore restores the cursor at that point
				// rather than when the document is finished, and an exception thrown inside
				// GenerateWordDocument is not caught by the catch here.
				Thread.Start();
			}
			catch (Exception ex) {
				// Only failures while preparing the query, license, template, wrapper or progress
				// window reach this handler.
				Utilities.HandleException("Unable to produce the requested report at this time.", ex);
			}
			finally {
				this.Cursor = Cursors.Default;
			}
		}
		/// <summary>
		/// Merge callback that turns boolean survey flags into Yes/No text. The basement,
		/// fan-assisted, gas, cylinder stat, solar, PV and conservatory fields are matched by exact
		/// name. Rooflight fields are matched without regard to case and converted only when their
		/// value is a bool, so non-boolean Rooflight values pass through unchanged. Image merging
		/// is left as it is.
		/// </summary>
		private class HandleMergeField : Aspose.Words.Reporting.IFieldMergingCallback {
			void Aspose.Words.Reporting.IFieldMergingCallback.FieldMerging(Aspose.Words.Reporting.FieldMergingArgs e) {
				if (e.FieldName == "BasementPresent" || (e.FieldName.StartsWith("Rooflight", StringComparison.OrdinalIgnoreCase) && e.FieldValue is bool) || e.FieldName == "FanAssistedPresent" || e.FieldName == "MainsGasAvailable" || e.FieldName == "CylinderStatPresent" || e.FieldName == "SolarHeatingPresent" || e.FieldName == "PVpresent" || e.FieldName == "ConservatoryPresent" || e.FieldName == "ConservatoryDoubleGlazed") {
						// The value goes through ToString before Convert.ToBoolean, so it must
						// read as True or False text for the conversion to succeed.
						e.Text = ConvertAdapter.BooleanToYesNo(Convert.ToBoolean(e.FieldValue.ToString()));
				}
			}
			void Aspose.Words.Reporting.IFieldMergingCallback.ImageFieldMerging(Aspose.Words.Reporting.ImageFieldMergingArgs args) {
				//Do nothing
			}
		}

		/// <summary>
		/// Called when the visibility of this form changes. Records the tab that has focus so 
		/// that it will be restored the next time this user control is displayed
		/// </summary>
		private void UserControlRdSAP2005_VisibleChanged(object sender, System.EventArgs e) {
			if (!this.Visible) {
				if (InputTabControl.TabPages.Count == 18) {
					LastSelectedTabIndex--;
				}

				// The selected tab index is stored only when the control is being hidden, and this
				// assignment decides the value kept for the next display.
				LastSelectedTabIndex = InputTabControl.SelectedIndex;
			}
		}

		/// <summary>
		/// Delegate to allow the Address list to be refreshed on the Input module
		/// </summary>

		private delegate void clearCall();

		/// <summary>
		/// Signature for a call that takes the code of the property to update.
		/// </summary>
		private delegate void updateCall(int PropertyCode);
		
		/// <summary>
		/// Occurs when the form is destroyed, unsubscribe the parent form from the control delegate event
		/// </summary>
		protected override void OnHandleDestroyed(EventArgs e) {
			// The control expects its parent form to be a PropertyAssets container; with any other
			// parent, this cast throws. Removal works with new delegate instances because
			// delegates compare equal by target and method, and detaching stops the container from
			// calling updateControl and clearControl after the handle is gone.
			PropertyAssets propertyFormsContainer = (PropertyAssets)this.ParentForm;
			propertyFormsContainer.UpdateModules -= new PropertyAssets.UpdateHandler(this.updateControl);
			propertyFormsContainer.ClearModules -= new PropertyAssets.ClearHandler(this.clearControl);
			this.ReloadAddressList -= new UserControlRdSAP2005.ReloadAddressListDelegate(propertyFormsContainer.LoadPropertyAddressList);
			
			// The base call runs after the unsubscriptions so the normal handle teardown still
			// follows.
			base.OnHandleDestroyed(e);
		}

		/// <summary>
		/// Nothing happens when the menu item is disabled or no lodged record is loaded. A record
		/// added by the user is opened as an online search by its RRN. Otherwise the PDF is cached
		/// in the temporary directory under the RRN: for example, RRN 1234 gives TempPath\1234.pdf,
		/// which is reused if present and downloaded if not.
		/// </summary>
		private void viewLastLodgedEPCToolStripMenuItem_Click(object sender, EventArgs e) {
			if (!viewLastLodgedEPCToolStripMenuItem.Enabled) {
				return;
			}
			
			if (this.SAP2005lodged == null) {
				return;
			}

			if (this.SAP2005lodged.AddedByUser) {
				Utilities.OpenInProgram("https://www.hcrregister.com/searchReport.html?RRN=" + textBoxRRN.Text);
			}
			else {
				//Setup application path folder
				if (System.IO.Directory.Exists(SystemSettings.TempPath)) {
					//Continue
				}
				else {
					// A missing temporary directory is offered for setup; declining, or cancelling
					// the settings dialog, stops here, since the PDF would have nowhere to be
					// stored.
					if (MessageBox.Show("This feature requires the temporary directory to point to a valid location, as the energy performance certificate will be stored here.\nWould you like to setup the application path now?", "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Error) == DialogResult.Yes) {
						FormSettingsApplicationFolder settingsForm = new FormSettingsApplicationFolder();
						if (settingsForm.ShowDialog() == DialogResult.OK) {
							// Continue
						}
						else {
							return;
						}
					}
					else {
						return;
					}
				}

				string tempReportName = Path.Combine(SystemSettings.TempPath, textBoxRRN.Text + ".pdf");
				// An existing file is opened as it is, without being checked against the lodgement
				// service.
				if (File.Exists(tempReportName)) {
					Utilities.OpenInProgram(tempReportName);
				}
				else {
					FormFileTransfer.FileTransfer client = new FormFileTransfer.FileTransfer();
					// The download is queued on a transfer client for this RRN, and the transfer
					// form shown next runs it.
					client.AppendDownload(Lifespan.Properties.Settings.Default.Lifespan_LodgedReports_Service + "RetrieveReport.aspx?rrn=" + textBoxRRN.Text, tempReportName, null);

					FormFileTransfer formFileTransfer = new FormFileTransfer();
					formFileTransfer.LoadFormData("Downloading lodged energy performance certificate for "+Address1.Text+" surveyed on "+SurveyDate.Text, client, true);
					//Show form to allow the file to be downloaded
					if (formFileTransfer.ShowDialog() == DialogResult.OK) {
						//Check the file has been downloaded
						if (System.IO.File.Exists(tempReportName)) {
							// The file is opened only when the transfer form reports OK and the
							// file actually exists afterwards.
							Utilities.OpenInProgram(tempReportName);
						}
					}
				}
			}
		}

		private void visitIxbevexcomToolStripMenuItem_Click(object sender, EventArgs e) {
			Utilities.OpenInProgram("http://www.sap-lodgement.example/");
		}

		private void calculateOutstandingsurveysToolStripMenuItem_Click(object sender, EventArgs e) {
			FormRdSAP2005Calculate f = new FormRdSAP2005Calculate();
			f.ShowDialog();
		}

		private void copyToolStripMenuItem_Click(object sender, EventArgs e) {
			// Only the SAP2005 flag is switched on after construction, so the copy form is limited
			// to this survey's data for the current property.
			FormCopyComponents.CopyOptions copyOptions = new FormCopyComponents.CopyOptions(false);
			copyOptions.CopySAP2005 = true;
			FormCopyComponents frm = new FormCopyComponents();
			frm.LoadFormData(this.PropertyCode, copyOptions);
			frm.ShowDialog();
		}

		private void labelCloneType_Click(object sender, EventArgs e) {
			FormRdSAP2005CloneType frmRdSAP2005CloneType = new FormRdSAP2005CloneType();
			// The current clone type is passed in so the dialog starts from it; on OK the whole
			// control reloads to show the change.
			frmRdSAP2005CloneType.LoadFormData(this.PropertyCode, this.SAP2005DataReduced.CloneType);
			if (frmRdSAP2005CloneType.ShowDialog() == DialogResult.OK) {
				this.LoadFormData(this.PropertyCode);
			}
			frmRdSAP2005CloneType.Close();
		}
		
		private void batchApplyToolStripMenuItem_Click(object sender, EventArgs e) {
			// The user picks the properties (highlighted, selected or all), then the values of the
			// clicked group of fields, which the batch form writes to each of their surveys.
			FormGenericPropertySelection property = new FormGenericPropertySelection();
			if (property.ShowDialog() == DialogResult.OK) {
				// The selection is resolved against the current property code, and an empty result
				// ends the click without opening the batch form.
				System.Collections.ArrayList propertyList = Utilities.GetSelectedProperties(property.ApplySetting, this.PropertyCode);
				if (propertyList.Count == 0) {
					return;
				}
				FormRdSAP2005_BatchApply frm = new FormRdSAP2005_BatchApply();
				// The clicked menu item's Tag must hold a BatchApplyMode value; a Tag of another
				// type, or a null Tag, makes this cast throw.
				frm.LoadFormData(propertyList, (Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode)((ToolStripItem)sender).Tag, property.ApplySetting);
				frm.ShowDialog();
				// The control reloads after the batch form closes, whatever its result, because
				// the current property may be among those changed.
				this.LoadFormData(this.PropertyCode);
			}
		}

		private void BatchUpdateableField_Click(object sender, EventArgs e) {
			// Editing is offered only when the current user's energy efficiency module flag equals
			// 1; otherwise the click does nothing.
			if (SystemSettings.CurrentUser.ModulesEnergyEfficiency == 1) {
				FormRdSAP2005_Edit frmRdSAP2005_Edit = new FormRdSAP2005_Edit();
				frmRdSAP2005_Edit.UpdateParentControl += new FormRdSAP2005_Edit.UpdateHandler(this.updateControl);
				// The clicked control's Name tells the edit form which field to edit.
				// UpdateParentControl is wired to updateControl so that saved changes refresh this
				// control.
				frmRdSAP2005_Edit.LoadFormData(this.PropertyCode, ((Control)sender).Name);
				frmRdSAP2005_Edit.ShowDialog();
			}
		}

		/// <summary>
		/// Ensures the boiler database is available, then converts the older survey data
		/// </summary>
		private void rdSAPConversionToolStripMenuItem_Click(object sender, EventArgs e) {
			// The boiler database must exist before conversion. If it is missing, the user can
			// download it; declining, or a non-OK result from the download window, returns without
			// converting. The server object is disposed in the finally block on every path,
			// including those early returns.
			SQLServer sqlServer = Utilities.CreateSqlServer();
			try {
				if (!Utilities.DoesBoilerDatabaseExist(sqlServer)) {
					PropertyAssetsProgressBar formFileTransfer;

					if (MessageBox.Show("You must download a copy of the RdSAP2005 boiler database, before you can use this screen.\r\n\r\nWould you like to do this now?", "Blank boiler database", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) == DialogResult.Yes) {
						formFileTransfer = new PropertyAssetsProgressBar();
						formFileTransfer.LoadFormData(PropertyAssetsProgressBar.OperationType.UpdateBoilerDatabase);
						if (formFileTransfer.ShowDialog() != DialogResult.OK) {
							//Stop program execution
							return;
						}
					}
					else {
						return;
					}
				}
			}
			finally {
				sqlServer.Dispose();
			}

			// Conversion starts only after the server object is released and the database either
			// already existed or has just been downloaded.
			PropertyAssetsProgressBar f3 = new PropertyAssetsProgressBar();
			f3.LoadFormData(PropertyAssetsProgressBar.OperationType.ConvertRdSAP982Data);
			f3.ShowDialog();
		}

		/// <summary>
		/// Determines the way the assign RRN form operates
		/// </summary>
		private void manuallyAssignRRNToolStripMenuItem_Click(object sender, EventArgs e) {
			// Update is the default. When no lodged record is loaded, the form opens to create one
			// instead, and the control reloads when the form returns OK.
			Utilities.EditMode editMode = Utilities.EditMode.Update;
			if (this.SAP2005lodged == null) {
				editMode = Utilities.EditMode.Create;
			}
			FormRdSAP2005AssignRRN f = new FormRdSAP2005AssignRRN();
			f.LoadFormData(PropertyCode, editMode);
			if (f.ShowDialog() == DialogResult.OK) {
				LoadFormData(this.PropertyCode);
			}
		}		
		#endregion
	}
}
