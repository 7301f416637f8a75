/*
 * Exports survey data from the desktop database into Pocket PC SDF databases and can then copy
 * those databases to the device, as chosen by public flags set before the call. ExportSQLToSDF
 * works out how many stages will run, sizes the overall progress bar from that count, and then
 * runs the chosen stages in order. Progress, completion and start-on-completion are reported
 * through events that the import/export form subscribes to. The private progress helpers raise
 * their events only when a handler is attached.
 */
#region Using Directives

using Lifespan.Core;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Lifespan.Common;

#endregion
namespace Lifespan.Data_Access_Objects
{

    public partial class LifesurveyDataProvider
    {
        #region Lifespan Data Tables and relations

        private DataTable AddressesTable;
        private DataTable PropertyAttributesTable;
        private DataTable MaintenanceTable;
        private DataTable DecentHomesTable;
        private DataTable WHQSTable;
        private DataTable SpecialistSurveysTable;
        private DataTable AsbestosTable;
        private DataTable HHSRSTable;
        private DataTable PhotographsTable;
        private DataTable RdSAP2009Table;
        private DataTable FireTypeTable;
        private DataTable FireDescriptionTable;
        private DataTable FireSummaryTable2;
        private DataTable FireTrainingTable;
        private DataTable FireAssessmentTable;
        private DataTable FireHazardTable;
        private DataTable FireRiskProtectorTable;

        public string LocalPath;
        public string DevicePath;
        /// <summary>
        /// Of these switches, ExportSQLToSDF reads CopyToDevice and ExportOutOfLifespan to choose
        /// its stages, and passes FinishSilently on to FinishedEvent.
        /// </summary>
        public bool CopyFromDevice;
        public bool CopyToDevice;
        public bool ImportIntoLifespan;
        public bool ExportOutOfLifespan;
        public bool ImportAllSurveys;
        public bool PreserveSurveysUpdatedOnExport;
        public bool FinishSilently;
        // UPRNs, one a line, of the received addresses the last import left out for want of their locations.
        public string AddressesNotImported = string.Empty;

        // SQL SELECT Statement for Checking that the survey is in the list of selected properties;
        private string SelectionCriteria
        {
            // Builds a parenthesised COUNT subquery compared with zero, to be placed in a WHERE
            // clause whose query exposes [Surveys - Properties].PropertyCode. It is true when that
            // property is in the selected-properties list under the SQL user name with "Resurvey"
            // or "SurveyTemplate" appended. For user "abc" it matches UserName 'abcResurvey' or
            // 'abcSurveyTemplate'.
            get
            {
                // Runs on every read of the property, before the query text is built.
                Utilities.CreateSqlServer();
                string SQLQuery =
                    "(" +
                    "   SELECT COUNT(*)" +
                    "    FROM [Property Details - Selected Properties - List]" +
                    "    WHERE [Property Details - Selected Properties - List].PropertyCode = [Surveys - Properties].PropertyCode AND" +
                    "    (" +
                    "       [Property Details - Selected Properties - List].UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "Resurvey'" +
                    "       OR " +
                    "        [Property Details - Selected Properties - List].UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "SurveyTemplate'" +
                    "   )) > 0 ";

                // The user name was passed through SafeSqlLiteral before being spliced into the
                // quoted literals.
                return SQLQuery;
            }
        }
        #endregion

        #region Private Methods
        // Delegate for implementing Progress bar on the Import Export form (Lower bar)
        public event ResetProgressEventDelegate ResetProgressEvent;
        public event UpdateProgressEventDelegate UpdateProgressEvent;
        // Delegate for implementing Overall Progress bar on the Import Export form (Upper bar)
        public event ResetOverallProgressEventDelegate ResetOverallProgressEvent;
        public event UpdateOverallProgressEventDelegate UpdateOverallProgressEvent;
        // Delegate for implementing Completion Status on the Import Export form
        public event FinishedEventDelegate FinishedEvent;
        // Delegate for implementing Cancellation Status on the Import Export form
        public event CancelledEventDelegate CancelledEvent;
        // Delegate for implementing setting start on Completion if flag is set
        public event StartOnCompletionEventDelegate StartOnCompletionEvent;

        public bool CopySurveyorsNotes = true;
        public bool CopyPropertyAttributes = true;
        public bool CopyDecentHomes = true;
        public bool CopyPlannedMaintenance = true;
        public bool CopySpecialistSurveys = true;
        public bool CopyAsbestos = true;
        public bool CopyHhsrs = true;
        public bool CopyPhotographs = true;
        public bool CopySignatures = true;
        public bool CopyRdSAP = true;
        public bool CopyFire = true;

        public bool ExportPhotographFiles = true;
        public bool ClearLog = true;

        /// <summary>
        /// LocalPath comes from the directory part of the full path of the executing assembly's
        /// first module.
        /// </summary>
        public LifesurveyDataProvider()
        {
            // Get the local database path
            LocalPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().GetModules()[0].FullyQualifiedName);
        }

        public void ExportSQLToSDF()
        {
            try
            {
                // One base stage, plus two for the device copy and three for the export. With both
                // flags set the overall maximum is 6, with only the export it is 4, and with
                // neither it is 1.
                int count = 1;
                if (CopyToDevice) count += 2;
                if (ExportOutOfLifespan) count += 3;

                ResetOverallProgress(count, 1);

                if (ExportOutOfLifespan)
                {
                    UpdateOverallProgress("Initialising Pocket PC Databases", true);
                    // Two steps, one for each InitialiseSDF call below, each advanced by an
                    // UpdateProgress call with PerformAStep true.
                    ResetProgress(2, 1);

                    UpdateProgress("Initialising surveys", true);
                    InitialiseSDF("surveys");

                    UpdateProgress("Initialising RdSAP2005", true);
                    InitialiseSDF("lsEPC");

                    // Tables are copied only after both SDF databases have been initialised.
                    CopyTablesFromSQLToSDF();
                }
                if (CopyToDevice)
                {
                    // The device copy runs after the export, so it copies the freshly written
                    // databases.
                    CopySDFDatabasesToDevice();
                }
                // FinishedEvent, unlike StartOnCompletionEvent, is raised without a null check, so
                // a handler must be attached before calling.
                if (StartOnCompletionEvent != null) StartOnCompletionEvent();
                FinishedEvent(FinishSilently);
            }
            catch (Exception ex)
            {
                // A failure in any stage propagates to the caller, and the completion events are
                // then not raised.
                throw ex;

            }
        }
        #endregion
        #region Progress Bar and completion/cancellation

        /// <summary>
        /// Each helper forwards to its event only when a handler is attached, so the provider can
        /// run without a form listening.
        /// </summary>
        void ResetProgress(int maximum, int step)
        {
            if (ResetProgressEvent != null)
                ResetProgressEvent(maximum, step);
        }

        void UpdateProgress(string ProgressText, bool PerformAStep)
        {
            if (UpdateProgressEvent != null)
                UpdateProgressEvent(ProgressText, PerformAStep);
        }

        void ResetOverallProgress(int maximum, int step)
        {
            if (ResetOverallProgressEvent != null)
                ResetOverallProgressEvent(maximum, step);
        }

        void UpdateOverallProgress(string ProgressText, bool PerformAStep)
        {
            if (UpdateOverallProgressEvent != null)
                UpdateOverallProgressEvent(ProgressText, PerformAStep);
        }
        #endregion
    }
}
