/*
 * Delegate signatures for the import and export progress, finish, cancel and start-on-completion
 * events; the (maximum, step) pairs reset a bar and the (text, flag) pairs update it.
 */
namespace Lifespan.Data_Access_Objects
{
    /// <summary>The progress and completion events the Lifesurvey send and receive windows listen to.</summary>
    public partial class LifesurveyDataProvider
    {
        public delegate void ResetProgressEventDelegate(int maximum, int step);
        public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);
        /// <summary>
        /// The overall bar counts import stages, as ImportSDFToSQL's step count shows; the plain
        /// bar counts rows within a stage, as ImportFire's calls show.
        /// </summary>
        public delegate void ResetOverallProgressEventDelegate(int maximum, int step);
        public delegate void UpdateOverallProgressEventDelegate(string ProgressText, bool PerformAStep);
        /// <summary>
        /// The import passes its own FinishSilently value through kz on success.
        /// </summary>
        public delegate void FinishedEventDelegate(bool FinishSilently);
        public delegate void CancelledEventDelegate();
        public delegate void StartOnCompletionEventDelegate();
    }
}
