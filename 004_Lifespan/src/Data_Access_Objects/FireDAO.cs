/*
 * Moves fire-risk survey data between SQL Server tables and transfer objects. The data covers
 * property fire summaries, training records, per-room assessments with their hazards and risk
 * protectors, assessment types, description lookups, summary events and attached documents. Most
 * methods build one SQL string by concatenation, run it through the SQLServer they are given or
 * one made by Utilities.CreateSqlServer, and copy columns into or out of a transfer object.
 * Overloads without a server argument create a new server and delegate to the overload that takes
 * one. Many failures are rethrown as DataAccessException with the SQL text; some methods rethrow
 * the original exception or let it propagate unwrapped. The only instance state is assessmentCode,
 * which CreateFireAssessment writes.
 */
using System;
using System.Text;
using System.Data;
using System.Collections;
using System.Collections.Generic;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects 
{
    /// <summary>
    /// Holds no connection of its own: callers pass an SQLServer, or the server-less overloads make
    /// a fresh one per call. Apart from the assessmentCode field, one instance can be reused for
    /// any number of unrelated calls.
    /// </summary>
    public class FireDAO
    {
        #region 
        /// <summary>
        /// Written by CreateFireAssessment with the identity of the row it has just inserted, and
        /// returned by that method as well. Nothing else in the class reads it, so it holds only
        /// the key from this instance's most recent assessment insert.
        /// </summary>
        public int assessmentCode;
        #endregion

        #region Construction and Finalization
        /// <summary>
        /// Needs no setup, because every data method either receives a server or creates one
        /// itself.
        /// </summary>
        public FireDAO() { }
        #endregion
        
        #region New Fire Survey 2008
        /// <summary>
        /// Collects the documents filed against one fire summary and wraps each in a FireDocument.
        /// Returns an empty list when none match, since the loop simply does not run.
        /// </summary>
        public List<FireDocument> GetAttachedDocuments(int fireSummaryCode, SQLServer server)
        {
            List<FireDocument> d = new List<FireDocument>();
            // Documents are matched on FileType 'Fire' and on SpecialistCode equal to the summary
            // code. The link is therefore to a summary and not to a property, even though
            // PropertyCode is also selected. The integer code is concatenated straight into the
            // statement.
            string sql = @"select [Description],[Filename],[DocumentCode],[FileType],[PropertyCode],[SpecialistCode]from [Surveys - Documents] 
            where [FileType] = 'Fire' 
            and [SpecialistCode] = " + fireSummaryCode + ";";
            // There is no try/catch in this method, so a failing query surfaces as whatever
            // GetDataTable throws rather than as a DataAccessException.
            DataTable myTable = server.GetDataTable(sql);
            DocumentDao dao = new DocumentDao();

            for (int i = 0; i < myTable.Rows.Count; i++)
            {
                FireDocument doc = new FireDocument();
                // Column mapping is delegated to DocumentDao, so fire documents are read the same
                // way as other documents. The FireDocument only carries the result in
                // InnerDocument.
                doc.InnerDocument = dao.DataRowToDocument(myTable.Rows[i]);
                
                d.Add(doc);
            }
            return d;
        }

        /// <summary>
        /// Expects a row with every column named below, as produced by the select in
        /// SelectFireSummary. A missing column makes the DataRow indexer throw ArgumentException.
        /// Only the three date columns go through ToNullableDateTime, so they are the only fields
        /// read as nullable values; all the text columns go through ConvertAdapter.ToString.
        /// </summary>
        public FireSummary DataRowToFireSummary(DataRow myRow)
        {
            FireSummary myFireSummary = new FireSummary();

            myFireSummary.FireSummaryCode = ConvertAdapter.ToInt32(myRow["FireSummaryCode"]);
			myFireSummary.PropertyCode              = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			myFireSummary.IsFireAssessmentRequired  = ConvertAdapter.ToBoolean(myRow["IsFireAssessmentRequired"]);
			myFireSummary.ReasonNotRequired         = ConvertAdapter.ToString(myRow["ReasonNotRequired"]);
			myFireSummary.ResponsiblePerson         = ConvertAdapter.ToString(myRow["ResponsiblePerson"]);
			myFireSummary.AssessorName              = ConvertAdapter.ToString(myRow["AssessorName"]);
			myFireSummary.OriginalAssessmentDate    = ConvertAdapter.ToNullableDateTime(myRow["OriginalAssessmentDate"]);
			myFireSummary.LastAssessmentDate        = ConvertAdapter.ToNullableDateTime(myRow["LastAssessmentDate"]);
			myFireSummary.NextReviewDate            = ConvertAdapter.ToNullableDateTime(myRow["NextReviewDate"]);
			myFireSummary.PropertyDescription       = ConvertAdapter.ToString(myRow["PropertyDescription"]);
			myFireSummary.OccupantsAtRisk           = ConvertAdapter.ToString(myRow["OccupantsAtRisk"]);
			myFireSummary.RecordedFireIncidents     = ConvertAdapter.ToString(myRow["RecordedFireIncidents"]);
			myFireSummary.EnforcingAuthority        = ConvertAdapter.ToString(myRow["EnforcingAuthority"]);
			myFireSummary.OutstandingNotices        = ConvertAdapter.ToString(myRow["OutstandingNotices"]);
			myFireSummary.IgnitionSources           = ConvertAdapter.ToString(myRow["IgnitionSources"]);
			myFireSummary.FuelSources               = ConvertAdapter.ToString(myRow["FuelSources"]);
			myFireSummary.OxygenSources             = ConvertAdapter.ToString(myRow["OxygenSources"]);
			myFireSummary.LikelihoodOfFire          = ConvertAdapter.ToString(myRow["LikelihoodOfFire"]);
            myFireSummary.LikelihoodAdditionalComments = ConvertAdapter.ToString(myRow["LikelihoodAdditionalComments"]);
			myFireSummary.DetectionAndWarning       = ConvertAdapter.ToString(myRow["DetectionAndWarning"]);
			myFireSummary.FireFighting              = ConvertAdapter.ToString(myRow["FireFighting"]);
			myFireSummary.EscapeRoutes              = ConvertAdapter.ToString(myRow["EscapeRoutes"]);
			myFireSummary.Lighting                  = ConvertAdapter.ToString(myRow["Lighting"]);
			myFireSummary.SignsAndNotices           = ConvertAdapter.ToString(myRow["SignsAndNotices"]);
			myFireSummary.Maintenance               = ConvertAdapter.ToString(myRow["Maintenance"]);
			myFireSummary.FireSafetyManager         = ConvertAdapter.ToString(myRow["FireSafetyManager"]);
			myFireSummary.CompetentPerson           = ConvertAdapter.ToString(myRow["CompetentPerson"]);
			myFireSummary.FireSafetyArrangements    = ConvertAdapter.ToString(myRow["FireSafetyArrangements"]);
			myFireSummary.LikelyConsequence         = ConvertAdapter.ToString(myRow["LikelyConsequence"]);
			myFireSummary.LikelyConsequenceAdditionalComments = ConvertAdapter.ToString(myRow["LikelyConsequenceAdditionalComments"]);
			myFireSummary.FireRisk                  = ConvertAdapter.ToString(myRow["FireRisk"]);
			myFireSummary.FireRiskAdditionalComments= ConvertAdapter.ToString(myRow["FireRiskAdditionalComments"]);
			myFireSummary.ExternalAreas = ConvertAdapter.ToString(myRow["ExternalAreas"]);

            return myFireSummary;
        }

        /// <summary>
        /// Finds a summary by property and not by summary code. Returns null when the property has
        /// none. If several rows share the property, GetDataRow decides which one is mapped.
        /// </summary>
        public FireSummary SelectFireSummary(int PropertyCode, SQLServer server)
        {

            // The column list must keep every name that DataRowToFireSummary reads, or the mapping
            // fails at run time with a missing-column error.
            string SQL = "select [FireSummaryCode],[PropertyCode],[IsFireAssessmentRequired],[ReasonNotRequired],[ResponsiblePerson],[AssessorName],[OriginalAssessmentDate],[LastAssessmentDate],[NextReviewDate],[PropertyDescription],[OccupantsAtRisk],[RecordedFireIncidents],[EnforcingAuthority],[OutstandingNotices],[IgnitionSources],[FuelSources],[OxygenSources],[LikelihoodOfFire],[LikelihoodAdditionalComments],[DetectionAndWarning],[FireFighting],[EscapeRoutes],[Lighting],[SignsAndNotices],[Maintenance],[FireSafetyManager],[CompetentPerson],[FireSafetyArrangements],[LikelyConsequence],[LikelyConsequenceAdditionalComments],[FireRisk],[FireRiskAdditionalComments], [ExternalAreas] from [Surveys - Fire - Summary2] where [PropertyCode] = " + PropertyCode + ";";

            try
            {
                
            	DataRow myRow = server.GetDataRow(SQL);
            	// A null row means no summary row exists for the property. It is returned as null
            	// so callers can tell this apart from an empty summary.
            	if (myRow == null)
                    return null;
            	
                return this.DataRowToFireSummary(myRow);
			}
			catch (Exception ex)
			{
				// The SQL text and the caught exception are both passed to DataAccessException, so
				// the failing statement travels with the error. The same wrapping pattern repeats
				// through most of the class.
				throw new DataAccessException(SQL, ex);
			}
        }

		public int CreateFireSummary(FireSummary firesummaryIn, SQLServer server)
		{

			// Columns and values pair up by position, so a new field must be added at the same
			// place in both lists. Text fields are passed through SqlHelpers.SafeSqlLiteral and
			// wrapped in single quotes. The boolean and the three dates are emitted by helpers
			// with no quotes added around them here.
			string SQL = "insert into [Surveys - Fire - Summary2] ([PropertyCode],[IsFireAssessmentRequired],[ReasonNotRequired],[ResponsiblePerson],[AssessorName],[OriginalAssessmentDate],[LastAssessmentDate],[NextReviewDate],[PropertyDescription],[OccupantsAtRisk],[RecordedFireIncidents],[EnforcingAuthority],[OutstandingNotices],[IgnitionSources],[FuelSources],[OxygenSources],[LikelihoodOfFire],[LikelihoodAdditionalComments],[DetectionAndWarning],[FireFighting],[EscapeRoutes],[Lighting],[SignsAndNotices],[Maintenance],[FireSafetyManager],[CompetentPerson],[FireSafetyArrangements],[LikelyConsequence],[LikelyConsequenceAdditionalComments],[FireRisk],[FireRiskAdditionalComments],[ExternalAreas]) values ("+firesummaryIn.PropertyCode+", "+SqlHelpers.ConvertBooleanToBit(firesummaryIn.IsFireAssessmentRequired)+", '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.ReasonNotRequired)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.ResponsiblePerson)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.AssessorName)+"' , "+SqlHelpers.ConvertDateSqlString(firesummaryIn.OriginalAssessmentDate)+", "+SqlHelpers.ConvertDateSqlString(firesummaryIn.LastAssessmentDate)+", "+SqlHelpers.ConvertDateSqlString(firesummaryIn.NextReviewDate)+", '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.PropertyDescription)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.OccupantsAtRisk)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.RecordedFireIncidents)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.EnforcingAuthority)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.OutstandingNotices)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.IgnitionSources)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FuelSources)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.OxygenSources)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.LikelihoodOfFire)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.LikelihoodAdditionalComments)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.DetectionAndWarning)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireFighting)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.EscapeRoutes)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.Lighting)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.SignsAndNotices)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.Maintenance)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireSafetyManager)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.CompetentPerson)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireSafetyArrangements)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.LikelyConsequence)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.LikelyConsequenceAdditionalComments)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireRisk)+"' , '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireRiskAdditionalComments)+"', '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.ExternalAreas)+"' ); SELECT @@IDENTITY;";
			try
			{
				// The scalar comes back as an object, so it is turned into an int with
				// ConvertAdapter.ToInt32 before being returned.
				return ConvertAdapter.ToInt32(server.ExecuteScalar(SQL));
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Rewrites every stored field, including PropertyCode, of the row whose FireSummaryCode
		/// matches the object. The object must already carry its code from SelectFireSummary or
		/// CreateFireSummary. A code that matches no row leaves the table unchanged.
		/// </summary>
		public void UpdateFireSummary(FireSummary firesummaryIn, SQLServer server)
		{
			// The SET list follows the same field order as the insert; only the WHERE clause uses
			// FireSummaryCode, which is never itself overwritten.
			string SQL = "update [Surveys - Fire - Summary2] set [PropertyCode] = " + firesummaryIn.PropertyCode + ", [IsFireAssessmentRequired] = " + SqlHelpers.ConvertBooleanToBit(firesummaryIn.IsFireAssessmentRequired) + ", [ReasonNotRequired] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.ReasonNotRequired)+"' , [ResponsiblePerson] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.ResponsiblePerson)+"' , [AssessorName] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.AssessorName)+"' , [OriginalAssessmentDate] = "+SqlHelpers.ConvertDateSqlString(firesummaryIn.OriginalAssessmentDate)+", [LastAssessmentDate] = "+SqlHelpers.ConvertDateSqlString(firesummaryIn.LastAssessmentDate)+", [NextReviewDate] = "+SqlHelpers.ConvertDateSqlString(firesummaryIn.NextReviewDate)+", [PropertyDescription] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.PropertyDescription)+"' , [OccupantsAtRisk] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.OccupantsAtRisk)+"' , [RecordedFireIncidents] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.RecordedFireIncidents)+"' , [EnforcingAuthority] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.EnforcingAuthority)+"' , [OutstandingNotices] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.OutstandingNotices)+"' , [IgnitionSources] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.IgnitionSources)+"' , [FuelSources] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FuelSources)+"' , [OxygenSources] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.OxygenSources)+"' , [LikelihoodOfFire] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.LikelihoodOfFire)+"' , [LikelihoodAdditionalComments] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.LikelihoodAdditionalComments)+"' , [DetectionAndWarning] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.DetectionAndWarning)+"' , [FireFighting] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireFighting)+"' , [EscapeRoutes] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.EscapeRoutes)+"' , [Lighting] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.Lighting)+"' , [SignsAndNotices] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.SignsAndNotices)+"' , [Maintenance] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.Maintenance)+"' , [FireSafetyManager] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireSafetyManager)+"' , [CompetentPerson] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.CompetentPerson)+"' , [FireSafetyArrangements] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireSafetyArrangements)+"' , [LikelyConsequence] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.LikelyConsequence)+"' , [LikelyConsequenceAdditionalComments] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.LikelyConsequenceAdditionalComments)+"' , [FireRisk] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireRisk)+"' , [FireRiskAdditionalComments] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.FireRiskAdditionalComments)+"' , [ExternalAreas] = '"+SqlHelpers.SafeSqlLiteral(firesummaryIn.ExternalAreas)+"'  where [FireSummaryCode] = " + firesummaryIn.FireSummaryCode + ";";

			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Removes only the summary row. Events in the summary events table and documents filed
		/// against the summary are not touched by this statement.
		/// </summary>
		public void DeleteFireSummary(int FireSummaryCode, SQLServer server)
		{
			string SQL = "delete from [Surveys - Fire - Summary2] where [FireSummaryCode] = " + FireSummaryCode + ";";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

        /// <summary>
        /// Selects just the key column to test whether a summary exists for the property. Any
        /// matching row gives true. Query failures are wrapped and thrown rather than reported as
        /// false, unlike FireAssessmentExists(int).
        /// </summary>
        public bool HasFireSummary(int PropertyCode, SQLServer server) {
            
            string SQL = "select [FireSummaryCode] from [Surveys - Fire - Summary2] where [PropertyCode] = " + PropertyCode + ";";

            try {
                DataRow myRow = server.GetDataRow(SQL);
                if (myRow == null)
                    return false;

                return true;
            }
            catch (Exception ex) {
                throw new DataAccessException(SQL, ex);
            }
        }
        #endregion
        
        #region Fire Training

		/// <summary>
		/// The server-less training overloads each build a new SQLServer with
		/// Utilities.CreateSqlServer and delegate to the matching overload that takes one.
		/// </summary>
		public FireTraining SelectFireTraining(int FireTrainingCode)
		{
			return SelectFireTraining(FireTrainingCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Returns nothing, so the database-assigned FireTrainingCode of the new row is not
		/// available to the caller through this path.
		/// </summary>
		public void CreateFireTraining(FireTraining firetrainingIn)
		{
			CreateFireTraining(firetrainingIn, Utilities.CreateSqlServer());
		}

		public void UpdateFireTraining(FireTraining firetrainingIn)
		{
			UpdateFireTraining(firetrainingIn, Utilities.CreateSqlServer());
		}

		public void DeleteFireTraining(int FireTrainingCode)
		{
			DeleteFireTraining(FireTrainingCode, Utilities.CreateSqlServer());
		}

        /// <summary>
        /// Returns the training records of a property as an ArrayList of FireTraining, each with
        /// its lookup description text. The inner join drops training rows whose
        /// FireDescriptionCode has no row in the description lookup. With no ORDER BY, the list
        /// comes back in whatever order the database returns.
        /// </summary>
        public ArrayList SelectMultipleFireTraining(int PropertyCode, SQLServer server)
        {
            // The lookup's Description column is aliased so the row exposes it under a single
            // name. The FireDescriptionCode column is qualified by table because both joined
            // tables have it.
            string SQL = "select [Surveys - Fire - Training].[FireDescriptionCode],[FireTrainingCode],[PropertyCode],[IsDone],[FrequencyOfTraining],[TrainingNotes],[Lookup - Fire Descriptions].[Description] as Description from [Surveys - Fire - Training] inner join [Lookup - Fire Descriptions] on [Surveys - Fire - Training].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] where [PropertyCode] = "+PropertyCode+";";
            ArrayList arr = new ArrayList();
            try
            {
                DataTable myTable = server.GetDataTable(SQL);
                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    DataRow myRow = myTable.Rows[i];
                    FireTraining monitorIn = new FireTraining();
                    monitorIn.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
                    monitorIn.FireTrainingCode = ConvertAdapter.ToInt32(myRow["FireTrainingCode"]);
                    monitorIn.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                    monitorIn.IsDone = ConvertAdapter.ToBoolean(myRow["IsDone"]);
                    monitorIn.FrequencyOfTraining = ConvertAdapter.ToInt32(myRow["FrequencyOfTraining"]);
                    monitorIn.TrainingNotes = ConvertAdapter.ToString(myRow["TrainingNotes"]);
                    // trainingDescription is only filled on objects built here;
                    // DataRowToFireTraining and SelectFireTraining leave it unset. ToString on a
                    // DBNull value gives an empty string, so a null description becomes "".
                    monitorIn.trainingDescription = myRow["Description"].ToString();
                    arr.Add(monitorIn);
                }
                return arr;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(SQL, ex);
            }
        }

		/// <summary>
		/// Needs the six columns that SelectFireTraining selects. It does not read Description, so
		/// objects it builds have no trainingDescription.
		/// </summary>
		public FireTraining DataRowToFireTraining(DataRow myRow)
		{
			FireTraining myFireTraining = new FireTraining();

			myFireTraining.FireTrainingCode         = ConvertAdapter.ToInt32(myRow["FireTrainingCode"]);
			myFireTraining.PropertyCode             = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			myFireTraining.IsDone                   = ConvertAdapter.ToBoolean(myRow["IsDone"]);
			myFireTraining.FrequencyOfTraining      = ConvertAdapter.ToInt32(myRow["FrequencyOfTraining"]);
			myFireTraining.TrainingNotes            = ConvertAdapter.ToString(myRow["TrainingNotes"]);
			myFireTraining.FireDescriptionCode      = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);

			return myFireTraining;
		}

		/// <summary>
		/// Builds the object inline with the same mapping as DataRowToFireTraining, so a change to
		/// one mapping has to be copied to the other. Returns null when no row has the code.
		/// </summary>
		public FireTraining SelectFireTraining(int FireTrainingCode, SQLServer server)
		{
			string SQL = "select [FireTrainingCode],[PropertyCode],[IsDone],[FrequencyOfTraining],[TrainingNotes],[FireDescriptionCode] from [Surveys - Fire - Training] where [FireTrainingCode] = " + FireTrainingCode + ";";
			try
			{
             	DataRow myRow = server.GetDataRow(SQL);
				if (myRow == null)
					return null;
				FireTraining myFireTraining = new FireTraining();
				myFireTraining.FireTrainingCode = ConvertAdapter.ToInt32(myRow["FireTrainingCode"]);
				myFireTraining.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
				myFireTraining.IsDone = ConvertAdapter.ToBoolean(myRow["IsDone"]);
				myFireTraining.FrequencyOfTraining = ConvertAdapter.ToInt32(myRow["FrequencyOfTraining"]);
				myFireTraining.TrainingNotes = ConvertAdapter.ToString(myRow["TrainingNotes"]);
				myFireTraining.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
				return myFireTraining;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Inserts without reading back the identity, so FireTrainingCode on the passed object is
		/// left as it was. FrequencyOfTraining and FireDescriptionCode are integers concatenated
		/// without quotes, and only TrainingNotes goes through SafeSqlLiteral.
		/// </summary>
		public void CreateFireTraining(FireTraining firetrainingIn, SQLServer server)
		{
			string SQL = "insert into [Surveys - Fire - Training] ([PropertyCode],[IsDone],[FrequencyOfTraining],[TrainingNotes],[FireDescriptionCode]) values ("+firetrainingIn.PropertyCode+", "+SqlHelpers.ConvertBooleanToBit(firetrainingIn.IsDone)+", "+firetrainingIn.FrequencyOfTraining+", '"+SqlHelpers.SafeSqlLiteral(firetrainingIn.TrainingNotes)+"' , "+firetrainingIn.FireDescriptionCode+")";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Writes PropertyCode, IsDone, FrequencyOfTraining and TrainingNotes for the matching
		/// FireTrainingCode. FireDescriptionCode is not in the SET list, so a changed description
		/// code on the object is not stored by this method.
		/// </summary>
		public void UpdateFireTraining(FireTraining firetrainingIn, SQLServer server)
		{
			string SQL = "update [Surveys - Fire - Training] set [PropertyCode] = " + firetrainingIn.PropertyCode + ", [IsDone] = " + SqlHelpers.ConvertBooleanToBit(firetrainingIn.IsDone) + ", [FrequencyOfTraining] = " + firetrainingIn.FrequencyOfTraining + ", [TrainingNotes] = '"+SqlHelpers.SafeSqlLiteral(firetrainingIn.TrainingNotes)+"'  where [FireTrainingCode] = " + firetrainingIn.FireTrainingCode + ";";

			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		public void DeleteFireTraining(int FireTrainingCode, SQLServer server)
		{
			string SQL = "delete from [Surveys - Fire - Training] where [FireTrainingCode] = " + FireTrainingCode + ";";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		/// <summary>
		/// Removes every training row for the property in one statement. A property with no
		/// training rows simply matches nothing.
		/// </summary>
		public void DeleteMultipleFireTraining(int PropertyCode, SQLServer server)
		{
			string SQL = "delete from [Surveys - Fire - Training] where [PropertyCode] = " + PropertyCode + ";";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
        #endregion

        #region Fire - Asessments

        /// <summary>
        /// Like the other server-less overloads in this region, it opens a new server through
        /// Utilities.CreateSqlServer for this one call.
        /// </summary>
        public ArrayList SelectMultipleFireAssessment(int PropertyCode)
        {
            return SelectMultipleFireAssessment(PropertyCode, Utilities.CreateSqlServer());
        }
        
        public FireAssessment SelectFireAssessment(int FireAssessmentCode)
        {
            return SelectFireAssessment(FireAssessmentCode, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Passes through the identity returned by the server overload, which also stores it in
        /// assessmentCode.
        /// </summary>
        public int CreateFireAssessment(FireAssessment fireassessmentIn)
        {
        	return CreateFireAssessment(fireassessmentIn, Utilities.CreateSqlServer());
        }

        public void UpdateFireAssessment(FireAssessment fireassessmentIn)
        {
        		UpdateFireAssessment(fireassessmentIn, Utilities.CreateSqlServer());
        }

        public void DeleteFireAssessment(int FireAssessmentCode)
        {
        		DeleteFireAssessment(FireAssessmentCode, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Lists a property's assessments, sorted by FloorNumber and then RoomLocation, with the
        /// type name taken from the types lookup. Hazards and protectors are not loaded here;
        /// SelectFireAssessment does that for a single assessment. Assessments whose
        /// AssessmentTypeCode has no lookup row are dropped by the inner join.
        /// </summary>
        public ArrayList SelectMultipleFireAssessment(int propertyCodeIn, SQLServer server)
        {
            DataTable myTable;
            ArrayList arr = new ArrayList();
            StringBuilder SQL = new StringBuilder();

            // Columns are read back by position below, so the order of this select list is part of
            // the mapping. The positions are: 0 code, 1 floor, 2 room, 3 type code, 4 date, 5
            // surveyor, 6 consultant, 7 type name. Inserting a column shifts every later index.
            SQL.Append(@"SELECT [Surveys - Fire - Assessments].FireAssessmentCode, [Surveys - Fire - Assessments].FloorNumber, [Surveys - Fire - Assessments].RoomLocation, ");
            SQL.Append(@"[Surveys - Fire - Assessments].AssessmentTypeCode, [Surveys - Fire - Assessments].AssessmentDate, [Surveys - Fire - Assessments].SurveyorName, [Surveys - Fire - Assessments].ConsultantName, [Lookup - Fire - Types].Type ");
            SQL.Append(@"FROM [Surveys - Fire - Assessments] INNER JOIN ");
            SQL.Append(@"[Lookup - Fire - Types] ON [Surveys - Fire - Assessments].AssessmentTypeCode = [Lookup - Fire - Types].AssessmentTypeCode ");
            SQL.Append(@"WHERE [Surveys - Fire - Assessments].PropertyCode = " + propertyCodeIn + " ");
            SQL.Append(@"order by [FloorNumber], [RoomLocation] ");
            
            try
            {
                myTable = server.GetDataTable(SQL.ToString());

                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    FireAssessment myFireAssessment = new FireAssessment();

                    // Convert.ToInt32 throws for a null value, so the code and type-code columns
                    // must be non-null for the list to load. The text fields use ToString, which
                    // turns a null column into an empty string.
                    myFireAssessment.FireAssessmentCode = Convert.ToInt32(myTable.Rows[i][0].ToString());
                    myFireAssessment.FloorNumber = myTable.Rows[i][1].ToString();
                    myFireAssessment.RoomLocation = myTable.Rows[i][2].ToString();
                    myFireAssessment.AssessmentTypeCode = Convert.ToInt32(myTable.Rows[i][3]);
                    myFireAssessment.AssessmentDate = ConvertAdapter.ToDateTime(myTable.Rows[i][4]);
                    myFireAssessment.SurveyorName = myTable.Rows[i][5].ToString();
                    myFireAssessment.ConsultantName = myTable.Rows[i][6].ToString();
                    myFireAssessment.AssessmentType = myTable.Rows[i][7].ToString();

                    arr.Add(myFireAssessment);
                }
                return arr;
            }
            catch (Exception ex)
            {
                // Rethrows the caught exception itself, without the SQL text that the
                // DataAccessException wrapper elsewhere attaches.
                throw ex;
            }
        }

        /// <summary>
        /// Loads one assessment header, then fills its ignition, fuel and oxygen hazard lists and
        /// its protector list. Each child list is filtered by this assessment's code and its
        /// AssessmentTypeCode. Null is returned before any child query runs when the header row
        /// does not exist.
        /// </summary>
        public FireAssessment SelectFireAssessment(int assessmentCodeIn, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [FireAssessmentCode], [PropertyCode], [FloorNumber], [RoomLocation], [AssessmentTypeCode], [AssessmentDate], [SurveyorName], [ConsultantName] ");
            SQL.Append(@"from [Surveys - Fire - Assessments] ");
            SQL.Append(@"where [FireAssessmentCode] = " + assessmentCodeIn);

            try
            {
                DataRow myRow = server.GetDataRow(SQL.ToString());
                if (myRow == null)
                    return null;

                FireAssessment myFireAssessment = new FireAssessment();

                myFireAssessment.FireAssessmentCode = ConvertAdapter.ToInt32(myRow["FireAssessmentCode"]);
                myFireAssessment.PropertyCode       = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                myFireAssessment.FloorNumber        = ConvertAdapter.ToString(myRow["FloorNumber"]);
                myFireAssessment.RoomLocation       = ConvertAdapter.ToString(myRow["RoomLocation"]);
                myFireAssessment.AssessmentTypeCode = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
                myFireAssessment.AssessmentDate     = ConvertAdapter.ToDateTime(myRow["AssessmentDate"]);
                myFireAssessment.SurveyorName       = ConvertAdapter.ToString(myRow["SurveyorName"]);
                myFireAssessment.ConsultantName     = ConvertAdapter.ToString(myRow["ConsultantName"]);
                
                // The child lists use the overloads without a server, so each of these four calls
                // creates its own SQLServer instead of reusing server. The group strings must
                // match the DescriptionGroup values in the description lookup under that column's
                // comparison rules, or the lists come back empty.
                myFireAssessment.IgnitionSources    = SelectMultipleFireHazard(assessmentCodeIn, myFireAssessment.AssessmentTypeCode, "Source of Ignition");
                myFireAssessment.FuelSources = SelectMultipleFireHazard(assessmentCodeIn, myFireAssessment.AssessmentTypeCode, "Source of Fuel");
                myFireAssessment.OxygenSources = SelectMultipleFireHazard(assessmentCodeIn, myFireAssessment.AssessmentTypeCode, "Source of Oxygen");

                // Protectors are not split by group; every risk-protection row for the assessment
                // and type comes back in one list in form order.
                myFireAssessment.Protectors = SelectMultipleFireProtector(assessmentCodeIn, myFireAssessment.AssessmentTypeCode);
                
                return myFireAssessment;
            }
            catch (Exception ex)
            {
                // A failure inside any child query is also caught here and reported with the
                // header SQL, not with the text of the child query that failed.
                throw new DataAccessException(SQL.ToString(), ex);
            }
        }

        /// <summary>
        /// Despite sharing a name with the property overload, this one filters on
        /// AssessmentTypeCode across all properties. It therefore reports whether any assessment
        /// anywhere uses the type. Errors are wrapped and thrown.
        /// </summary>
        public bool FireAssessmentExists(int assessmentTypeCodeIn, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [FireAssessmentCode]");
            SQL.Append(@"from [Surveys - Fire - Assessments] ");
            SQL.Append(@"where [AssessmentTypeCode] = " + assessmentTypeCodeIn);
            try
            {
                DataRow myRow = server.GetDataRow(SQL.ToString());
                if (myRow != null)
                    return true;
                else return false;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(SQL.ToString(), ex);
            }

        }

        /// <summary>
        /// Checks whether a property has any assessment by counting rows, using a server it creates
        /// itself. Any exception, including a failure to reach the database, is swallowed and
        /// returned as false, so callers cannot tell an error from a property with no assessments.
        /// </summary>
        public bool FireAssessmentExists(int propertyCode)
        {
            StringBuilder SQL = new StringBuilder();
            SQLServer server = Utilities.CreateSqlServer();

            SQL.Append(@"select [FireAssessmentCode]");
            SQL.Append(@"from [Surveys - Fire - Assessments] ");
            SQL.Append(@"where [PropertyCode] = " + propertyCode);
            try
            {
                DataTable myRows = server.GetDataTable(SQL.ToString());
                if (myRows.Rows.Count > 0)
                    return true;
                else return false;
            }
            catch
            {
                return false ;
            }

        }

		/// <summary>
		/// Maps the header columns only. The hazard and protector lists stay as the FireAssessment
		/// object starts them, because they come from other tables.
		/// </summary>
		public FireAssessment DataRowToFireAssessment(DataRow myRow)
		{
			FireAssessment myFireAssessment = new FireAssessment();

			myFireAssessment.FireAssessmentCode     = ConvertAdapter.ToInt32(myRow["FireAssessmentCode"]);
			myFireAssessment.PropertyCode           = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			myFireAssessment.FloorNumber            = ConvertAdapter.ToString(myRow["FloorNumber"]);
			myFireAssessment.RoomLocation           = ConvertAdapter.ToString(myRow["RoomLocation"]);
			myFireAssessment.AssessmentTypeCode     = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
			myFireAssessment.AssessmentDate         = ConvertAdapter.ToDateTime(myRow["AssessmentDate"]);
			myFireAssessment.SurveyorName           = ConvertAdapter.ToString(myRow["SurveyorName"]);
			myFireAssessment.ConsultantName         = ConvertAdapter.ToString(myRow["ConsultantName"]);

			return myFireAssessment;
		}		
		
		/// <summary>
		/// Inserts an assessment header and returns its identity. AssessmentTypeCode is written
		/// here and UpdateFireAssessment never changes it, so an assessment's type is fixed when it
		/// is created. Hazard and protector rows are created separately, using the returned code.
		/// </summary>
		public int CreateFireAssessment(FireAssessment fireassessmentIn, SQLServer server)
		{
			string SQL = "insert into [Surveys - Fire - Assessments] ([PropertyCode],[FloorNumber],[AssessmentDate],[SurveyorName],[ConsultantName],[RoomLocation],[AssessmentTypeCode]) values ("+fireassessmentIn.PropertyCode+", '"+SqlHelpers.SafeSqlLiteral(fireassessmentIn.FloorNumber)+"' , "+SqlHelpers.ConvertDateSqlString(fireassessmentIn.AssessmentDate)+", '"+SqlHelpers.SafeSqlLiteral(fireassessmentIn.SurveyorName)+"' , '"+SqlHelpers.SafeSqlLiteral(fireassessmentIn.ConsultantName)+"' , '"+SqlHelpers.SafeSqlLiteral(fireassessmentIn.RoomLocation)+"' , "+fireassessmentIn.AssessmentTypeCode+"); select @@IDENTITY;";
			try
			{
                // The batch's SELECT @@IDENTITY yields one row whose first column is the new key,
                // and the key is also kept in the assessmentCode field. If GetDataRow returned
                // null, indexing it would throw NullReferenceException, which is wrapped like any
                // other failure.
                assessmentCode = Convert.ToInt32(server.GetDataRow(SQL)[0]);

				return assessmentCode;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		
		/// <summary>
		/// Updates floor, room, date, surveyor and consultant only. PropertyCode and
		/// AssessmentTypeCode keep their stored values whatever the object holds.
		/// </summary>
		public void UpdateFireAssessment(FireAssessment fireassessmentIn, SQLServer server)
		{
			string SQL = "update [Surveys - Fire - Assessments] set [FloorNumber] = '"+SqlHelpers.SafeSqlLiteral(fireassessmentIn.FloorNumber)+"' , [RoomLocation] = '"+SqlHelpers.SafeSqlLiteral(fireassessmentIn.RoomLocation)+"' , [AssessmentDate] = "+SqlHelpers.ConvertDateSqlString(fireassessmentIn.AssessmentDate)+", [SurveyorName] = '"+SqlHelpers.SafeSqlLiteral(fireassessmentIn.SurveyorName)+"', [ConsultantName] = '"+SqlHelpers.SafeSqlLiteral(fireassessmentIn.ConsultantName)+"' where [FireAssessmentCode] = " + fireassessmentIn.FireAssessmentCode + ";";

			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		
		/// <summary>
		/// Removes only the assessment row. Its hazard and risk-protector rows are not deleted by
		/// this statement.
		/// </summary>
		public void DeleteFireAssessment(int FireAssessmentCode, SQLServer server)
		{
			string SQL = "delete from [Surveys - Fire - Assessments] where [FireAssessmentCode] = " + FireAssessmentCode + ";";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
        #endregion
        
		#region Fire - Hazards

        /// <summary>
        /// Delegates with a new server. SelectFireAssessment calls this overload for each of its
        /// three hazard groups.
        /// </summary>
        public ArrayList SelectMultipleFireHazard(int assessmentCodeIn, int assessmentType, string group)
        {
            return SelectMultipleFireHazard(assessmentCodeIn, assessmentType, group, Utilities.CreateSqlServer());
        }

        public FireHazard SelectFireHazard(int FireHazardCode)
        {
            return SelectFireHazard(FireHazardCode, Utilities.CreateSqlServer());
        }

        public void CreateFireHazard(FireHazard firehazardIn)
        {
        		CreateFireHazard(firehazardIn, Utilities.CreateSqlServer());
        }

        public void UpdateFireHazard(FireHazard firehazardIn)
        {
        		UpdateFireHazard(firehazardIn, Utilities.CreateSqlServer());
        }

        public void DeleteFireHazard(int FireHazardCode)
        {	
        		DeleteFireHazard(FireHazardCode, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Deletes the hazard rows for one description within one assessment, the same pair that
        /// SelectFireHazard(int, int, SQLServer) looks up. It makes its own server and rethrows
        /// failures unwrapped. The long code is concatenated into the SQL just like an int would
        /// be.
        /// </summary>
        public void deleteHazard(int fireDescriptionCode, long assessmentCodeIn)
        {
            SQLServer server = Utilities.CreateSqlServer();
            string SQL = @"delete from [Surveys - Fire - Hazards] where [FireDescriptionCode] = " + fireDescriptionCode + " and [FireAssessmentCode] = " + assessmentCodeIn;

            try
            {
                server.Execute(SQL.ToString());
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

		/// <summary>
		/// Converts IsPATTested with ToBoolean, unlike the select methods in this region, which
		/// keep the raw column value.
		/// </summary>
		public FireHazard DataRowToFireHazard(DataRow myRow)
		{
			FireHazard myFireHazard = new FireHazard();

			myFireHazard.FireHazardCode         = ConvertAdapter.ToInt32(myRow["FireHazardCode"]);
			myFireHazard.FireAssessmentCode     = ConvertAdapter.ToInt32(myRow["FireAssessmentCode"]);
			myFireHazard.IsPresent              = ConvertAdapter.ToBoolean(myRow["IsPresent"]);
			myFireHazard.IsPATTested            = ConvertAdapter.ToBoolean(myRow["IsPATTested"]);
			myFireHazard.FireDescriptionCode    = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);

			return myFireHazard;
		}

        /// <summary>
        /// Returns the hazards recorded for one assessment in one description group, in form order.
        /// A row is kept only if its lookup entry has Type 'Hazard', the given AssessmentTypeCode
        /// and exactly the given group. For example, an assessment of type 3 asked for 'Source of
        /// Fuel' yields only its rows whose description belongs to type 3 and to that group.
        /// </summary>
        public ArrayList SelectMultipleFireHazard(int assessmentCodeIn, int assessmentType, string group, SQLServer server)
        {
            ArrayList arr = new ArrayList();
            DataTable myTable;
            StringBuilder SQL = new StringBuilder();
            SQL.Append(@"select [FireHazardCode], [IsPresent], [IsPATTested], [Lookup - Fire Descriptions].[FireDescriptionCode], ");
            SQL.Append(@"[Lookup - Fire Descriptions].[DescriptionGroup], [Lookup - Fire Descriptions].[Description] ");
            SQL.Append(@"from [Surveys - Fire - Hazards] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Hazards].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Hazard' ");
            SQL.Append(@"and [Lookup - Fire Descriptions].[AssessmentTypeCode] = " + assessmentType);
            // The group arrives as a string argument, so it passes through SafeSqlLiteral before
            // being quoted; the two integer codes are concatenated directly. Each appended
            // fragment carries its own leading or trailing space so the clauses stay separated.
            SQL.Append(@" and [Lookup - Fire Descriptions].[DescriptionGroup] = '" + SqlHelpers.SafeSqlLiteral(group) + "' ");
            SQL.Append(@"and [Surveys - Fire - Hazards].[FireAssessmentCode] = " + assessmentCodeIn + " ");
            SQL.Append(@"order by [Lookup - Fire Descriptions].[OrderAppearsOnForm]");

            try
            {
                myTable = server.GetDataTable(SQL.ToString());
                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    FireHazard myFireHazard = new FireHazard();

                    myFireHazard.FireHazardCode = Convert.ToInt32(myTable.Rows[i]["FireHazardCode"]);
                    myFireHazard.IsPresent = ConvertAdapter.ToBoolean(myTable.Rows[i]["IsPresent"]);
                    // IsPATTested receives the raw column object, so a null column stays as
                    // DBNull.Value rather than becoming false. Writes pass it back through
                    // ConvertNullableBooleanToBit.
                    myFireHazard.IsPATTested = myTable.Rows[i]["IsPATTested"];
                    myFireHazard.FireDescriptionCode = Convert.ToInt32(myTable.Rows[i]["FireDescriptionCode"]);
                    myFireHazard.DescriptionGroup = ConvertAdapter.ToString(myTable.Rows[i]["DescriptionGroup"]);
                    myFireHazard.Description = ConvertAdapter.ToString(myTable.Rows[i]["Description"]);
                    arr.Add(myFireHazard);
                }
                return arr;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

		/// <summary>
		/// Looks a hazard up by assessment and description rather than by FireHazardCode. Null
		/// means that description has no row yet for the assessment. If several rows share the
		/// pair, GetDataRow decides which one is mapped.
		/// </summary>
		public FireHazard SelectFireHazard(int FireAssessmentCode, int FireDescriptionCode, SQLServer server)
		{
			string SQL = "select [FireHazardCode],[FireAssessmentCode],[IsPresent],[IsPATTested],[FireDescriptionCode] from [Surveys - Fire - Hazards] where [FireAssessmentCode] = " + FireAssessmentCode + " and [FireDescriptionCode] = " + FireDescriptionCode;
			try
			{
             	DataRow myRow = server.GetDataRow(SQL);
				if (myRow == null)
					return null;
				FireHazard myFireHazard = new FireHazard();
				myFireHazard.FireHazardCode = ConvertAdapter.ToInt32(myRow["FireHazardCode"]);
				myFireHazard.FireAssessmentCode = ConvertAdapter.ToInt32(myRow["FireAssessmentCode"]);
				myFireHazard.IsPresent = ConvertAdapter.ToBoolean(myRow["IsPresent"]);
				myFireHazard.IsPATTested = myRow["IsPATTested"];
				myFireHazard.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
				return myFireHazard;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Same mapping as the pair lookup above, but keyed on the hazard's own code. Returns null
		/// when no row has that code.
		/// </summary>
		public FireHazard SelectFireHazard(int FireHazardCode, SQLServer server)
		{
			string SQL = "select [FireHazardCode],[FireAssessmentCode],[IsPresent],[IsPATTested],[FireDescriptionCode] from [Surveys - Fire - Hazards] where [FireHazardCode] = " + FireHazardCode + ";";
			try
			{
             	DataRow myRow = server.GetDataRow(SQL);
				if (myRow == null)
					return null;
				FireHazard myFireHazard = new FireHazard();
				myFireHazard.FireHazardCode = ConvertAdapter.ToInt32(myRow["FireHazardCode"]);
				myFireHazard.FireAssessmentCode = ConvertAdapter.ToInt32(myRow["FireAssessmentCode"]);
				myFireHazard.IsPresent = ConvertAdapter.ToBoolean(myRow["IsPresent"]);
				myFireHazard.IsPATTested = myRow["IsPATTested"];
				myFireHazard.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
				return myFireHazard;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Inserts without returning the new FireHazardCode, so FireAssessmentCode and
		/// FireDescriptionCode must already be set on the object. IsPresent goes through the plain
		/// boolean converter, while IsPATTested, which may hold DBNull, goes through the nullable
		/// one.
		/// </summary>
		public void CreateFireHazard(FireHazard firehazardIn, SQLServer server)
		{
			string SQL = "insert into [Surveys - Fire - Hazards] ([FireAssessmentCode],[IsPresent],[IsPATTested],[FireDescriptionCode]) values ("+firehazardIn.FireAssessmentCode+", "+SqlHelpers.ConvertBooleanToBit(firehazardIn.IsPresent)+", "+SqlHelpers.ConvertNullableBooleanToBit(firehazardIn.IsPATTested)+", "+firehazardIn.FireDescriptionCode+")";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Changes only the two flags for the given FireHazardCode. The assessment and description
		/// a hazard belongs to cannot be changed by this update.
		/// </summary>
		public void UpdateFireHazard(FireHazard firehazardIn, SQLServer server)
		{
			string SQL = "update [Surveys - Fire - Hazards] set [IsPresent] = "+SqlHelpers.ConvertBooleanToBit(firehazardIn.IsPresent)+", [IsPATTested] = "+SqlHelpers.ConvertNullableBooleanToBit(firehazardIn.IsPATTested)+" where [FireHazardCode] = " + firehazardIn.FireHazardCode + ";";

			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		public void DeleteFireHazard(int FireHazardCode, SQLServer server)
		{
			string SQL = "delete from [Surveys - Fire - Hazards] where [FireHazardCode] = " + FireHazardCode + ";";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		#endregion
		
		#region Fire - Risk Protectors
        /// <summary>
        /// Delegates with a new server. SelectFireAssessment calls this overload to fill the
        /// assessment's protector list.
        /// </summary>
        public ArrayList SelectMultipleFireProtector(int assessmentCodeIn, int assessmentType)
        {
            return SelectMultipleFireProtector(assessmentCodeIn, assessmentType, Utilities.CreateSqlServer());
        }

        public FireProtector SelectFireProtector(int FireRiskCode)
        {
            return SelectFireProtector(FireRiskCode, Utilities.CreateSqlServer());
        }

        public void CreateFireProtector(FireProtector fireprotectorIn)
        {
        		CreateFireProtector(fireprotectorIn, Utilities.CreateSqlServer());
        }

        public void UpdateFireProtector(FireProtector fireprotectorIn)
        {
        		UpdateFireProtector(fireprotectorIn, Utilities.CreateSqlServer());
        }

        public void DeleteFireProtector(int FireRiskCode)
        {
        		DeleteFireProtector(FireRiskCode, Utilities.CreateSqlServer());
        }
        
        /// <summary>
        /// Deletes the protector rows for one description within one assessment, mirroring
        /// deleteHazard. It uses its own server and rethrows failures unwrapped.
        /// </summary>
        public void deleteProtector(int fireDescriptionCode, long assessmentCodeIn)
        {
            SQLServer server = Utilities.CreateSqlServer();
            string SQL = @"delete from [Surveys - Fire - Risk Protectors] where [FireDescriptionCode] = " + fireDescriptionCode + " and [FireAssessmentCode] = " + assessmentCodeIn;

            try
            {
                server.Execute(SQL.ToString());
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

		/// <summary>
		/// Needs the fourteen columns that the two SelectFireProtector overloads select, including
		/// isCompliant and isNotApplicable, which SelectMultipleFireProtector does not select. Cost
		/// goes through ToDecimal, and CompletedDate is read as nullable.
		/// </summary>
		public FireProtector DataRowToFireProtector(DataRow myRow)
		{
			FireProtector myFireProtector = new FireProtector();

			myFireProtector.FireAssessmentCode  = ConvertAdapter.ToInt32(myRow["FireAssessmentCode"]);
			myFireProtector.PropertyCode        = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			myFireProtector.isCompliant         = ConvertAdapter.ToBoolean(myRow["isCompliant"]);
			myFireProtector.isNotApplicable     = ConvertAdapter.ToBoolean(myRow["isNotApplicable"]);
			myFireProtector.Compliant           = ConvertAdapter.ToString(myRow["Compliant"]);
			myFireProtector.Quantity            = ConvertAdapter.ToInt32(myRow["Quantity"]);
			myFireProtector.Priority            = ConvertAdapter.ToString(myRow["Priority"]);
			myFireProtector.Action              = ConvertAdapter.ToString(myRow["Action"]);
			myFireProtector.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
			myFireProtector.FireRiskCode        = ConvertAdapter.ToInt32(myRow["FireRiskCode"]);
			myFireProtector.Cost                = ConvertAdapter.ToDecimal(myRow["Cost"]);
			myFireProtector.Note                = ConvertAdapter.ToString(myRow["Note"]);
			myFireProtector.Completed           = ConvertAdapter.ToBoolean(myRow["Completed"]);
			myFireProtector.CompletedDate       = ConvertAdapter.ToNullableDateTime(myRow["CompletedDate"]);

			return myFireProtector;
		}

        /// <summary>
        /// Returns one assessment's risk protectors in form order, with the lookup group and
        /// description attached. Only rows whose lookup entry has Type 'Risk Protection' and the
        /// given AssessmentTypeCode are kept. FireAssessmentCode, isCompliant and isNotApplicable
        /// are not selected, so those fields are not filled on these objects.
        /// </summary>
        public ArrayList SelectMultipleFireProtector(int assessmentCodeIn, int assessmentType, SQLServer server)
        {
            DataTable myTable;
            ArrayList arr = new ArrayList();
            StringBuilder SQL = new StringBuilder();
            // Values are read back by position below, so this select list's order is part of the
            // mapping. The positions are: 0 risk code, 1 compliant, 2 quantity, 3 priority, 4
            // description code, 5 group, 6 description, 7 action, 8 cost, 9 note, 10 completed, 11
            // completed date, 12 property.
            SQL.Append(@"select [FireRiskCode],[Compliant],[Quantity], [Priority], [Lookup - Fire Descriptions].[FireDescriptionCode], ");
            SQL.Append(@"[Lookup - Fire Descriptions].[DescriptionGroup], [Lookup - Fire Descriptions].[Description], [Action], [Cost], [Note], [Completed], [CompletedDate], [PropertyCode] ");
            SQL.Append(@"from [Surveys - Fire - Risk Protectors] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Risk Protectors].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Risk Protection' ");
            SQL.Append(@"and [Lookup - Fire Descriptions].[AssessmentTypeCode] = " + assessmentType + " ");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[FireAssessmentCode] = " + assessmentCodeIn + " ");
            SQL.Append(@"order by [Lookup - Fire Descriptions].[OrderAppearsOnForm]");

            try
            {
                myTable = server.GetDataTable(SQL.ToString());
                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    FireProtector myFireProtector = new FireProtector();

                    // Convert.ToInt32 and Convert.ToDecimal throw for a null value, so
                    // FireRiskCode, Quantity, FireDescriptionCode and Cost must be non-null for
                    // the list to load. Completed, CompletedDate and PropertyCode go through
                    // ConvertAdapter instead.
                    myFireProtector.FireRiskCode = Convert.ToInt32(myTable.Rows[i][0]);
                    myFireProtector.Compliant = myTable.Rows[i][1].ToString();
                    myFireProtector.Quantity = Convert.ToInt32(myTable.Rows[i][2]);
                    myFireProtector.Priority = myTable.Rows[i][3].ToString();
                    myFireProtector.FireDescriptionCode = Convert.ToInt32(myTable.Rows[i][4].ToString());
                    myFireProtector.DescriptionGroup = myTable.Rows[i][5].ToString();
                    myFireProtector.Description = myTable.Rows[i][6].ToString();
                    myFireProtector.Action = myTable.Rows[i][7].ToString();
                    myFireProtector.Cost = Convert.ToDecimal(myTable.Rows[i][8]);
                    myFireProtector.Note = myTable.Rows[i][9].ToString();
                    myFireProtector.Completed = ConvertAdapter.ToBoolean(myTable.Rows[i][10]);
                    myFireProtector.CompletedDate = ConvertAdapter.ToNullableDateTime(myTable.Rows[i][11]);
                    myFireProtector.PropertyCode = ConvertAdapter.ToInt32(myTable.Rows[i][12]);

                    arr.Add(myFireProtector);
                }

                return arr;
            }
            catch (Exception ex)
            {
                // Rethrows the caught exception itself, without the SQL text that the
                // DataAccessException wrapper attaches elsewhere.
                throw ex;
            }
        }

		/// <summary>
		/// Looks a protector up by assessment and description rather than by FireRiskCode. Returns
		/// null when that description has no row for the assessment.
		/// </summary>
		public FireProtector SelectFireProtector(int FireAssessmentCode, int FireDescriptionCode, SQLServer server)
		{
			string SQL = "select [FireAssessmentCode],[PropertyCode],[isCompliant],[isNotApplicable],[Compliant],[Quantity],[Priority],[Action],[FireDescriptionCode],[FireRiskCode],[Cost],[Note], [Completed], [CompletedDate] from [Surveys - Fire - Risk Protectors] where [FireAssessmentCode] = " + FireAssessmentCode +" and [FireDescriptionCode] = " + FireDescriptionCode;
			try
			{
             	DataRow myRow = server.GetDataRow(SQL);
				if (myRow == null)
					return null;
				FireProtector myFireProtector = new FireProtector();
				myFireProtector.FireAssessmentCode = ConvertAdapter.ToInt32(myRow["FireAssessmentCode"]);
				myFireProtector.PropertyCode       = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
				myFireProtector.isCompliant        = ConvertAdapter.ToBoolean(myRow["isCompliant"]);
				myFireProtector.isNotApplicable    = ConvertAdapter.ToBoolean(myRow["isNotApplicable"]);
				myFireProtector.Compliant          = ConvertAdapter.ToString(myRow["Compliant"]);
				myFireProtector.Quantity           = ConvertAdapter.ToInt32(myRow["Quantity"]);
				myFireProtector.Priority           = ConvertAdapter.ToString(myRow["Priority"]);
				myFireProtector.Action             = ConvertAdapter.ToString(myRow["Action"]);
				myFireProtector.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
				myFireProtector.FireRiskCode        = ConvertAdapter.ToInt32(myRow["FireRiskCode"]);
				myFireProtector.Cost               = ConvertAdapter.ToDecimal(myRow["Cost"]);
				myFireProtector.Note               = ConvertAdapter.ToString(myRow["Note"]);
				myFireProtector.Completed = ConvertAdapter.ToBoolean(myRow["Completed"]);
				myFireProtector.CompletedDate = ConvertAdapter.ToNullableDateTime(myRow["CompletedDate"]);

				return myFireProtector;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Same fourteen-column mapping as the pair lookup, but keyed on FireRiskCode.
		/// </summary>
		public FireProtector SelectFireProtector(int FireRiskCode, SQLServer server)
		{
            string SQL = "select [FireAssessmentCode],[PropertyCode],[isCompliant],[isNotApplicable],[Compliant],[Quantity],[Priority],[Action],[FireDescriptionCode],[FireRiskCode],[Cost],[Note], [Completed], [CompletedDate] from [Surveys - Fire - Risk Protectors] where [FireRiskCode] = " + FireRiskCode + ";";
			try
			{
             	DataRow myRow = server.GetDataRow(SQL);
				if (myRow == null)
					return null;
				FireProtector myFireProtector = new FireProtector();
				myFireProtector.FireAssessmentCode = ConvertAdapter.ToInt32(myRow["FireAssessmentCode"]);
				myFireProtector.PropertyCode       = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
				myFireProtector.isCompliant        = ConvertAdapter.ToBoolean(myRow["isCompliant"]);
				myFireProtector.isNotApplicable    = ConvertAdapter.ToBoolean(myRow["isNotApplicable"]);
				myFireProtector.Compliant          = ConvertAdapter.ToString(myRow["Compliant"]);
				myFireProtector.Quantity           = ConvertAdapter.ToInt32(myRow["Quantity"]);
				myFireProtector.Priority           = ConvertAdapter.ToString(myRow["Priority"]);
				myFireProtector.Action             = ConvertAdapter.ToString(myRow["Action"]);
				myFireProtector.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
				myFireProtector.FireRiskCode        = ConvertAdapter.ToInt32(myRow["FireRiskCode"]);
				myFireProtector.Cost               = ConvertAdapter.ToDecimal(myRow["Cost"]);
				myFireProtector.Note               = ConvertAdapter.ToString(myRow["Note"]);
                myFireProtector.Completed = ConvertAdapter.ToBoolean(myRow["Completed"]);
                myFireProtector.CompletedDate = ConvertAdapter.ToNullableDateTime(myRow["CompletedDate"]);
                return myFireProtector;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Writes ten columns and reads back no identity. isCompliant, isNotApplicable and Note are
		/// not part of the insert. Quantity, FireDescriptionCode and Cost are concatenated
		/// unquoted, using the values' default string forms.
		/// </summary>
		public void CreateFireProtector(FireProtector fireprotectorIn, SQLServer server)
		{
			string SQL = "insert into [Surveys - Fire - Risk Protectors] ([FireAssessmentCode],[PropertyCode],[Compliant],[Quantity],[Priority],[Action],[FireDescriptionCode],[Cost], [Completed], [CompletedDate] ) values ("+fireprotectorIn.FireAssessmentCode+", "+fireprotectorIn.PropertyCode+", '"+SqlHelpers.SafeSqlLiteral(fireprotectorIn.Compliant)+"' , "+fireprotectorIn.Quantity+", '"+SqlHelpers.SafeSqlLiteral(fireprotectorIn.Priority)+"' , '"+SqlHelpers.SafeSqlLiteral(fireprotectorIn.Action)+"' , "+fireprotectorIn.FireDescriptionCode+", "+fireprotectorIn.Cost + ", " + SqlHelpers.ConvertBooleanToBit(fireprotectorIn.Completed) + ", "+SqlHelpers.ConvertDateSqlString(fireprotectorIn.CompletedDate)+")";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Keyed on FireRiskCode. Unlike the hazard update, it can move the row to another
		/// property, assessment or description. Note, isCompliant and isNotApplicable keep their
		/// stored values.
		/// </summary>
		public void UpdateFireProtector(FireProtector fireprotectorIn, SQLServer server)
		{
            string SQL = "update [Surveys - Fire - Risk Protectors] set [PropertyCode] = " + fireprotectorIn.PropertyCode + ", [FireAssessmentCode] = " + fireprotectorIn.FireAssessmentCode + ", [FireDescriptionCode] = " + fireprotectorIn.FireDescriptionCode + ", [Compliant] = '"+SqlHelpers.SafeSqlLiteral(fireprotectorIn.Compliant)+"' , [Quantity] = "+fireprotectorIn.Quantity+", [Priority] = '"+SqlHelpers.SafeSqlLiteral(fireprotectorIn.Priority)+"' , [Action] = '"+SqlHelpers.SafeSqlLiteral(fireprotectorIn.Action)+"' , [Cost] = "+fireprotectorIn.Cost+", [Completed] = " + SqlHelpers.ConvertBooleanToBit(fireprotectorIn.Completed) + ", [CompletedDate] = " + SqlHelpers.ConvertDateSqlString(fireprotectorIn.CompletedDate) + " where [FireRiskCode] = " + fireprotectorIn.FireRiskCode + ";";

			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		public void DeleteFireProtector(int FireRiskCode, SQLServer server)
		{
			string SQL = "delete from [Surveys - Fire - Risk Protectors] where [FireRiskCode] = " + FireRiskCode + ";";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		#endregion

		#region Fire - Types

       /// <summary>
       /// The server-less type overloads below all delegate with a server built by
       /// Utilities.CreateSqlServer.
       /// </summary>
       public FireType SelectFireType(int AssessmentTypeCode)
        {
            return SelectFireType(AssessmentTypeCode, Utilities.CreateSqlServer());
        }

        public void CreateFireType(FireType firetypeIn)
        {
        		CreateFireType(firetypeIn, Utilities.CreateSqlServer());
        }

        public void UpdateFireType(FireType firetypeIn)
        {
        		UpdateFireType(firetypeIn, Utilities.CreateSqlServer());
        }

        public void DeleteFireType(int AssessmentTypeCode)
        {
        		DeleteFireType(AssessmentTypeCode, Utilities.CreateSqlServer());
        }

		/// <summary>
		/// Maps the three columns of the types lookup; the select methods below map the same
		/// columns inline.
		/// </summary>
		public FireType DataRowToFireType(DataRow myRow)
		{
			FireType myFireType = new FireType();

			myFireType.MenuOrder                    = ConvertAdapter.ToInt32(myRow["MenuOrder"]);
			myFireType.AssessmentTypeCode           = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
			myFireType.Type                         = ConvertAdapter.ToString(myRow["Type"]);

			return myFireType;
		}

		/// <summary>
		/// Returns every assessment type sorted by MenuOrder. DeleteFireType relies on this
		/// ordering when it renumbers the remaining types.
		/// </summary>
		public ArrayList SelectMultipleFireType(SQLServer server)
		{
			ArrayList arr = new ArrayList();
			string SQL = "select [MenuOrder], [AssessmentTypeCode], [Type] from [Lookup - Fire - Types] order by [MenuOrder];";
			try
			{
				DataTable myTable = server.GetDataTable(SQL);
				for (int i = 0; i < myTable.Rows.Count; i++)
				{
					FireType monitorIn = new FireType();
					DataRow myRow = myTable.Rows[i];

					monitorIn.MenuOrder = ConvertAdapter.ToInt32(myRow["MenuOrder"]);
					monitorIn.AssessmentTypeCode = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
                    monitorIn.Type = myRow["Type"].ToString();
					arr.Add(monitorIn);
				}
				return arr;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Returns null when no type has the code.
		/// </summary>
		public FireType SelectFireType(int AssessmentTypeCode, SQLServer server)
		{
			string SQL = "select [MenuOrder],[AssessmentTypeCode],[Type] from [Lookup - Fire - Types] where [AssessmentTypeCode] = " + AssessmentTypeCode + ";";
			try
			{
             	DataRow myRow = server.GetDataRow(SQL);
				if (myRow == null)
					return null;
				FireType myFireType = new FireType();
				myFireType.MenuOrder = ConvertAdapter.ToInt32(myRow["MenuOrder"]);
				myFireType.AssessmentTypeCode = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
				myFireType.Type = ConvertAdapter.ToString(myRow["Type"]);
				return myFireType;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

        /// <summary>
        /// Looks a type up by its exact name. It returns 0 when nothing matches, so callers cannot
        /// tell "not found" from a real code of 0.
        /// </summary>
        public int SelectFireTypeCode(string FireType, SQLServer server)
        {
            string SQL = "select [AssessmentTypeCode] from [Lookup - Fire - Types] where [Type] = '"+SqlHelpers.SafeSqlLiteral(FireType)+"';";
            try
            {
                DataRow myRow = server.GetDataRow(SQL);
                if (myRow == null)
                    return 0;
                return ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(SQL, ex);
            }
        }

		/// <summary>
		/// AssessmentTypeCode is omitted so the database assigns it. The caller must pick
		/// MenuOrder, and nothing here shifts other types to make room for it.
		/// </summary>
		public void CreateFireType(FireType firetypeIn, SQLServer server)
		{
			string SQL = "insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values ("+firetypeIn.MenuOrder+", '"+SqlHelpers.SafeSqlLiteral(firetypeIn.Type)+"' )";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

		/// <summary>
		/// Rewrites both MenuOrder and Type for the given code. DeleteFireType calls it once per
		/// remaining type while renumbering.
		/// </summary>
		public void UpdateFireType(FireType firetypeIn, SQLServer server)
		{
			string SQL = "update [Lookup - Fire - Types] set [MenuOrder] = " + firetypeIn.MenuOrder + ", [Type] = '"+SqlHelpers.SafeSqlLiteral(firetypeIn.Type)+"'  where [AssessmentTypeCode] = " + firetypeIn.AssessmentTypeCode + ";";

			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

        /// <summary>
        /// Deletes a type, then reloads the remaining types in MenuOrder and renumbers them from 1
        /// with no gaps. For example, orders 1, 2, 3, 4 with the type at 2 deleted become 1, 2, 3,
        /// keeping their relative order. Description and assessment rows that use the deleted code
        /// are not removed here.
        /// </summary>
        public void DeleteFireType(int AssessmentTypeCode, SQLServer server)
		{
            string SQL = "delete from [Lookup - Fire - Types] where [AssessmentTypeCode] = " + AssessmentTypeCode + ";";
			try
			{
				server.Execute(SQL);

                // The list is reloaded after the delete so the removed type is absent. All steps
                // use the same server, but no transaction is started here, so the delete stands
                // even if a later update fails.
                ArrayList types = SelectMultipleFireType(server);
                int j = 1;
                foreach(FireType tempType in types)
                {
                    // Numbers are assigned in one pass and written in a second. Each
                    // UpdateFireType also rewrites Type with the value that was just read.
                    tempType.MenuOrder = j++;                
                }

                foreach(FireType tempType in types)
                {
                    UpdateFireType(tempType, server);
                }
			}
            catch (Exception ex)
            {
                // Any failure, including one during renumbering, is reported with the delete
                // statement's text.
                throw new DataAccessException(SQL, ex);
            }
        }
		#endregion
		
		#region Fire - Descriptions

        /// <summary>
        /// Delegates with a new server built by Utilities.CreateSqlServer.
        /// </summary>
        public ArrayList SelectMultipleFireDescription(int AssessmentTypeCode, string group)
        {
            return SelectMultipleFireDescription(AssessmentTypeCode, group, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Lists every description of Type 'Training' in form order, for all assessment types.
        /// Location and AssessmentTypeCode are not selected, so they are not filled. Uses a server
        /// it creates itself.
        /// </summary>
        public ArrayList GetFireTrainingLookup()
        {
            ArrayList arr = new ArrayList();
            SQLServer server = Utilities.CreateSqlServer();

            string SQL = "select [FireDescriptionCode],[Type],[Description],[OrderAppearsOnForm],[DescriptionGroup]"
                            + "from [Lookup - Fire Descriptions] where [Type] = 'Training' order by [OrderAppearsOnForm]";

            try
            {
                DataTable myTable = server.GetDataTable(SQL);
                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    DataRow myRow = myTable.Rows[i];
                    FireDescription description = new FireDescription(); ;

                    description.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
                    description.Type = ConvertAdapter.ToString(myRow["Type"]);
                    description.Description = ConvertAdapter.ToString(myRow["Description"]);
                    description.OrderAppearsOnForm = ConvertAdapter.ToInt32(myRow["OrderAppearsOnForm"]);
                    description.DescriptionGroup = ConvertAdapter.ToString(myRow["DescriptionGroup"]);

                    arr.Add(description);
                }
                return arr;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(SQL, ex);
            }
        }

        public FireDescription SelectFireDescription(int FireDescriptionCode)
        {
            return SelectFireDescription(FireDescriptionCode, Utilities.CreateSqlServer());
        }

        public void CreateFireDescription(FireDescription firedescriptionIn)
        {
            CreateFireDescription(firedescriptionIn, Utilities.CreateSqlServer());
        }

        public void UpdateFireDescription(FireDescription firedescriptionIn)
        {
            UpdateFireDescription(firedescriptionIn, Utilities.CreateSqlServer());
        }

        public void DeleteFireDescription(int FireDescriptionCode)
        {
            DeleteFireDescription(FireDescriptionCode, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Needs Location and AssessmentTypeCode as well as the five shared columns. Of the selects
        /// in this region, only SelectFireDescription(int, SQLServer) returns all seven.
        /// </summary>
        public FireDescription DataRowToFireDescription(DataRow myRow)
        {
			FireDescription myFireDescription = new FireDescription();

			myFireDescription.FireDescriptionCode   = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
			myFireDescription.Type                  = ConvertAdapter.ToString(myRow["Type"]);
			myFireDescription.Description           = ConvertAdapter.ToString(myRow["Description"]);
			myFireDescription.OrderAppearsOnForm    = ConvertAdapter.ToInt32(myRow["OrderAppearsOnForm"]);
			myFireDescription.DescriptionGroup      = ConvertAdapter.ToString(myRow["DescriptionGroup"]);
            myFireDescription.Location              = ConvertAdapter.ToString(myRow["Location"]);
            myFireDescription.AssessmentTypeCode    = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);

			return myFireDescription;
		}

        /// <summary>
        /// Filters by assessment type and group for any Type, so hazard and protector descriptions
        /// in the same group both come back. Location is not selected, which is why the mapping is
        /// done inline rather than through DataRowToFireDescription.
        /// </summary>
        public ArrayList SelectMultipleFireDescription(int AssessmentTypeCode, string group, SQLServer server)
        {
            ArrayList arr = new ArrayList();
            string SQL = "select [FireDescriptionCode],[Type],[Description],[OrderAppearsOnForm],[DescriptionGroup],[AssessmentTypeCode] from [Lookup - Fire Descriptions] where [AssessmentTypeCode] = " + AssessmentTypeCode + " and [DescriptionGroup] = '" + SqlHelpers.SafeSqlLiteral(group) + "' order by [OrderAppearsOnForm]";

            try
            {
                DataTable myTable = server.GetDataTable(SQL);
                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    DataRow myRow = myTable.Rows[i];
                    FireDescription monitorIn = new FireDescription();

                    monitorIn.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
                    monitorIn.Type = ConvertAdapter.ToString(myRow["Type"]);
                    monitorIn.Description = ConvertAdapter.ToString(myRow["Description"]);
                    monitorIn.OrderAppearsOnForm = ConvertAdapter.ToInt32(myRow["OrderAppearsOnForm"]);
                    monitorIn.DescriptionGroup = ConvertAdapter.ToString(myRow["DescriptionGroup"]);
                    monitorIn.AssessmentTypeCode = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
                    arr.Add(monitorIn);
                }
                return arr;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(SQL, ex);
            }
        }

		/// <summary>
		/// Returns all risk-protection descriptions for the type across every group, in form order.
		/// </summary>
		public ArrayList SelectMultipleFireDescriptionProtectors(int AssessmentTypeCode, SQLServer server)
		{
			ArrayList arr = new ArrayList();
			string SQL = "select [FireDescriptionCode],[Type],[Description],[OrderAppearsOnForm],[DescriptionGroup],[AssessmentTypeCode] from [Lookup - Fire Descriptions] where [AssessmentTypeCode] = " + AssessmentTypeCode + " and [Type] = 'Risk Protection' order by [OrderAppearsOnForm]";
			try
			{
				DataTable myTable = server.GetDataTable(SQL);
				for (int i = 0; i < myTable.Rows.Count; i++)
				{
					DataRow myRow = myTable.Rows[i];
					FireDescription monitorIn = new FireDescription();
                    
					monitorIn.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
					monitorIn.Type = ConvertAdapter.ToString(myRow["Type"]);
					monitorIn.Description = ConvertAdapter.ToString(myRow["Description"]);
					monitorIn.OrderAppearsOnForm = ConvertAdapter.ToInt32(myRow["OrderAppearsOnForm"]);
					monitorIn.DescriptionGroup = ConvertAdapter.ToString(myRow["DescriptionGroup"]);
					monitorIn.AssessmentTypeCode = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
					arr.Add(monitorIn);
				}
				return arr;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}     

		/// <summary>
		/// Returns the distinct non-empty group names of risk-protection descriptions as plain
		/// strings, across all assessment types. A NULL group also fails the != '' test and is
		/// excluded. Without an ORDER BY, the order of the names is not fixed.
		/// </summary>
		public ArrayList SelectMultipleProtectorDescriptionGroups()
		{
			ArrayList arr = new ArrayList();
			SQLServer server = Utilities.CreateSqlServer();

			string SQL = "select distinct[DescriptionGroup]from [Lookup - Fire Descriptions] where [Type] = 'Risk Protection' and [DescriptionGroup] != ''";
			try
			{
				DataTable myTable = server.GetDataTable(SQL);
				for (int i = 0; i < myTable.Rows.Count; i++)
				{
					DataRow myRow = myTable.Rows[i];
                    arr.Add(ConvertAdapter.ToString(myRow["DescriptionGroup"]));
				}
				return arr;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		
		/// <summary>
		/// The only select here that reads Location; returns null when the code matches no row.
		/// </summary>
		public FireDescription SelectFireDescription(int FireDescriptionCode, SQLServer server)
		{
			string SQL = "select [FireDescriptionCode],[Type],[Description],[OrderAppearsOnForm],[DescriptionGroup],[Location],[AssessmentTypeCode] from [Lookup - Fire Descriptions] where [FireDescriptionCode] = " + FireDescriptionCode + ";";
			try
			{
             	DataRow myRow = server.GetDataRow(SQL);
				if (myRow == null)
					return null;
				FireDescription myFireDescription = new FireDescription();
				myFireDescription.FireDescriptionCode = ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
				myFireDescription.Type = ConvertAdapter.ToString(myRow["Type"]);
				myFireDescription.Description = ConvertAdapter.ToString(myRow["Description"]);
				myFireDescription.OrderAppearsOnForm = ConvertAdapter.ToInt32(myRow["OrderAppearsOnForm"]);
				myFireDescription.DescriptionGroup = ConvertAdapter.ToString(myRow["DescriptionGroup"]);
                myFireDescription.Location = ConvertAdapter.ToString(myRow["Location"]);
				myFireDescription.AssessmentTypeCode = ConvertAdapter.ToInt32(myRow["AssessmentTypeCode"]);
				return myFireDescription;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		
		/// <summary>
		/// Location is not written and no identity is read back. OrderAppearsOnForm must be chosen
		/// by the caller.
		/// </summary>
		public void CreateFireDescription(FireDescription firedescriptionIn, SQLServer server)
		{
			string SQL = "insert into [Lookup - Fire Descriptions] ([Type],[Description],[OrderAppearsOnForm],[DescriptionGroup],[AssessmentTypeCode]) values ('"+SqlHelpers.SafeSqlLiteral(firedescriptionIn.Type)+"' , '"+SqlHelpers.SafeSqlLiteral(firedescriptionIn.Description)+"' , "+firedescriptionIn.OrderAppearsOnForm+", '"+SqlHelpers.SafeSqlLiteral(firedescriptionIn.DescriptionGroup)+"' , "+firedescriptionIn.AssessmentTypeCode+")";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		
		/// <summary>
		/// Rewrites every field except Location for the given FireDescriptionCode. Moving a
		/// description to another AssessmentTypeCode hides its existing hazard and protector rows
		/// from the type-filtered list queries.
		/// </summary>
		public void UpdateFireDescription(FireDescription firedescriptionIn, SQLServer server)
		{
			string SQL = "update [Lookup - Fire Descriptions] set [Type] = '"+SqlHelpers.SafeSqlLiteral(firedescriptionIn.Type)+"' , [Description] = '"+SqlHelpers.SafeSqlLiteral(firedescriptionIn.Description)+"' , [OrderAppearsOnForm] = " + firedescriptionIn.OrderAppearsOnForm + ", [DescriptionGroup] = '"+SqlHelpers.SafeSqlLiteral(firedescriptionIn.DescriptionGroup)+"' , [AssessmentTypeCode] = " + firedescriptionIn.AssessmentTypeCode + " where [FireDescriptionCode] = " + firedescriptionIn.FireDescriptionCode + ";";

			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}
		
		/// <summary>
		/// Hazard, protector and training rows that refer to the description are not removed. Once
		/// the description is gone they drop out of the inner-join queries.
		/// </summary>
		public void DeleteFireDescription(int FireDescriptionCode, SQLServer server)
		{
			string SQL = "delete from [Lookup - Fire Descriptions] where [FireDescriptionCode] = " + FireDescriptionCode + ";";
			try
			{
				server.Execute(SQL);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(SQL, ex);
			}
		}

        /// <summary>
        /// Returns the hazard descriptions for one type and group in form order, filling only
        /// Description, FireDescriptionCode and DescriptionGroup. It returns null, not an empty
        /// list, when nothing matches, so callers must test for null before iterating.
        /// getProtectorsLookup returns an empty list in the same case.
        /// </summary>
        public ArrayList getHazardsLookup(int fireTypeCode, string group)
        {
            SQLServer server = Utilities.CreateSqlServer();
            DataTable myTable;
            ArrayList arr = new ArrayList();
            StringBuilder SQL = new StringBuilder();
            SQL.Append(@"select [Description], [FireDescriptionCode], [DescriptionGroup] ");
            SQL.Append(@"from [Lookup - Fire Descriptions] ");
            SQL.Append(@"where [Type] = 'Hazard' ");
            SQL.Append(@"and [AssessmentTypeCode] = " + fireTypeCode);
            SQL.Append(@" and [DescriptionGroup] = '" + SqlHelpers.SafeSqlLiteral(group) + "' ");
            SQL.Append(@"order by [OrderAppearsOnForm]");

            try
            {
                myTable = server.GetDataTable(SQL.ToString());
                if (myTable.Rows.Count == 0)
                {
                    // The early return happens before the loop, so an empty result never reaches
                    // the caller as an empty ArrayList.
                    return null;
                }

                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    FireDescription myFireDescription = new FireDescription();

                    myFireDescription.Description = myTable.Rows[i][0].ToString();
                    myFireDescription.FireDescriptionCode = Convert.ToInt32(myTable.Rows[i][1]);
                    myFireDescription.DescriptionGroup = myTable.Rows[i][2].ToString();

                    arr.Add(myFireDescription);
                }

                return arr;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Matches Description and AssessmentTypeCode only, across every Type and group. Returns 0
        /// when nothing matches.
        /// </summary>
        public int SelectFireDescriptionCode(string fireDescription, int assessmentTypeCode, SQLServer server)
        {
            string SQL = "select [FireDescriptionCode] from [Lookup - Fire Descriptions] where [Description] = '" + SqlHelpers.SafeSqlLiteral(fireDescription) + "' and [AssessmentTypeCode] = " + assessmentTypeCode + ";";
            try
            {
                DataRow myRow = server.GetDataRow(SQL);
                if (myRow == null)
                    return 0;
                return ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(SQL, ex);
            }
        }

        /// <summary>
        /// Requires all four fields to match. A missing row throws inside the try, so the caller
        /// receives a DataAccessException wrapping the not-found exception, the same type as for a
        /// query failure.
        /// </summary>
        public int SelectFireDescriptionCode(string Type, string DescriptionGroup, string Description, int AssessmentTypeCode, SQLServer server)
        {
            string SQL = "select [FireDescriptionCode] from [Lookup - Fire Descriptions] where [AssessmentTypeCode] = " + AssessmentTypeCode + " and [Type] = '" + SqlHelpers.SafeSqlLiteral(Type) + "' and [DescriptionGroup] = '" + SqlHelpers.SafeSqlLiteral(DescriptionGroup) + "' and [Description] = '" + SqlHelpers.SafeSqlLiteral(Description) + "' ";
            try
            {
                DataRow myRow = server.GetDataRow(SQL);
                if (myRow == null)
                    throw new Exception("Fire Description not found!");

                return ConvertAdapter.ToInt32(myRow["FireDescriptionCode"]);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(SQL, ex);
            }
        }

        /// <summary>
        /// Returns the risk-protection descriptions for one type in form order, with the same three
        /// fields as getHazardsLookup. An empty ArrayList is returned when none match.
        /// </summary>
        public ArrayList getProtectorsLookup(int fireTypeCode)
        {
            SQLServer server = Utilities.CreateSqlServer();
            DataTable myTable;
            ArrayList arr = new ArrayList();
            StringBuilder SQL = new StringBuilder();
            SQL.Append(@"select [Description], [FireDescriptionCode], [DescriptionGroup] ");
            SQL.Append(@"from [Lookup - Fire Descriptions] ");
            SQL.Append(@"where [Type] = 'Risk Protection' ");
            SQL.Append(@"and [AssessmentTypeCode] = " + fireTypeCode);
            SQL.Append(@" order by [OrderAppearsOnForm]");
            
            try
            {
                myTable = server.GetDataTable(SQL.ToString());

                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    FireDescription myFireDescription = new FireDescription();

                    myFireDescription.Description = myTable.Rows[i][0].ToString();
                    myFireDescription.FireDescriptionCode = Convert.ToInt32(myTable.Rows[i][1].ToString());
                    myFireDescription.DescriptionGroup = myTable.Rows[i][2].ToString();

                    arr.Add(myFireDescription);
                }

                return arr;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Writes each type's MenuOrder in list order, one statement per type on a single server. A
        /// failure stops the loop, leaving earlier types updated and later ones unchanged. Nothing
        /// checks that the orders are unique or contiguous.
        /// </summary>
        public void upDateFireTypeMenuOrder(ArrayList types)
        {
            SQLServer server = Utilities.CreateSqlServer();
            StringBuilder SQL;

            foreach (FireType type in types)
            {
                SQL = new StringBuilder();
                SQL.Append(@"update [Lookup - Fire - Types] set ");
                SQL.Append(@"[MenuOrder] = " + type.MenuOrder);
                SQL.Append(@" where [AssessmentTypeCode] = " + type.AssessmentTypeCode);

                try
                {
                    server.Execute(SQL.ToString());
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        /// <summary>
        /// Same pattern for OrderAppearsOnForm. It is keyed only on FireDescriptionCode, so it
        /// reorders any description passed in, whatever its Type.
        /// </summary>
        public void updateHazardMenuOrder(ArrayList hazardDescriptions)
        {
            SQLServer server = Utilities.CreateSqlServer();
            StringBuilder SQL;

            foreach (FireDescription HazardDescription in hazardDescriptions)
            {
                SQL = new StringBuilder();
                SQL.Append(@"update [Lookup - Fire Descriptions] set ");
                SQL.Append(@"[OrderAppearsOnForm] = " + HazardDescription.OrderAppearsOnForm);
                SQL.Append(@" where [FireDescriptionCode] = " + HazardDescription.FireDescriptionCode);

                try
                {
                    server.Execute(SQL.ToString());
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        /// <summary>
        /// Returns the property that owns an assessment, or 0 when the assessment code does not
        /// exist.
        /// </summary>
        public int getPropertyCode(int assessmentCodeIn)
        {
            SQLServer server = Utilities.CreateSqlServer();
            StringBuilder SQL = new StringBuilder();
            SQL.Append(@"select [PropertyCode] from [Surveys - Fire - Assessments] ");
            SQL.Append(@"where [FireAssessmentCode] = " + assessmentCodeIn);

            try
            {
                DataRow myRow = server.GetDataRow(SQL.ToString());
                if (myRow == null)
                    return 0;
                else
                    return ConvertAdapter.ToInt32(myRow["PropertyCode"]);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(SQL.ToString(), ex);
            }
        }

        /// <summary>
        /// Counts present hazards whose lookup row is a 'Hazard' in group 'Source Of Ignition',
        /// across every assessment of the property. The selected column is never read; only the row
        /// count matters. For example, two assessments with three and one present ignition hazards
        /// give 4.
        /// </summary>
        public int IgnitionPresentCount(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [IsPresent] ");
            SQL.Append(@"from [Surveys - Fire - Hazards] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Hazards].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Hazard' ");
            SQL.Append(@"and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source Of Ignition' ");
            // The subquery collects the codes of all assessments for the property, so the count is
            // property-wide rather than per assessment.
            SQL.Append(@"and [Surveys - Fire - Hazards].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Hazards].[IsPresent] = 1 ");

            try
            {
                DataTable myTable = server.GetDataTable(SQL.ToString());

                // Each matching row counts once, so zero matches gives 0 rather than an error.
                return myTable.Rows.Count;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Same property-wide count as IgnitionPresentCount, for the 'Source Of Fuel' group.
        /// </summary>
        public int FuelPresentCount(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [IsPresent] ");
            SQL.Append(@"from [Surveys - Fire - Hazards] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Hazards].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Hazard' ");
            SQL.Append(@"and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source Of Fuel' ");
            SQL.Append(@"and [Surveys - Fire - Hazards].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Hazards].[IsPresent] = 1 ");


            try
            {
                DataTable myTable = server.GetDataTable(SQL.ToString());

                return myTable.Rows.Count;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Same property-wide count as IgnitionPresentCount, for the 'Source Of Oxygen' group.
        /// </summary>
        public int OxygenPresentCount(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [IsPresent] ");
            SQL.Append(@"from [Surveys - Fire - Hazards] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Hazards].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Hazard' ");
            SQL.Append(@"and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source Of Oxygen' ");
            SQL.Append(@"and [Surveys - Fire - Hazards].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Hazards].[IsPresent] = 1 ");


            try
            {
                DataTable myTable = server.GetDataTable(SQL.ToString());

                return myTable.Rows.Count;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Counts present ignition hazards whose IsPATTested is 0, across all of the property's
        /// assessments. Rows with a NULL IsPATTested fail the = 0 test and are not counted.
        /// </summary>
        public int PATTestedCount(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [IsPresent] ");
            SQL.Append(@"from [Surveys - Fire - Hazards] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Hazards].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Hazard' ");
            SQL.Append(@"and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source Of Ignition' ");
            SQL.Append(@"and [Surveys - Fire - Hazards].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Hazards].[IsPATTested] = 0 and [Surveys - Fire - Hazards].[IsPresent] = 1");


            try
            {
                DataTable myTable = server.GetDataTable(SQL.ToString());

                return myTable.Rows.Count;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Counts the property's risk-protector rows with Priority 'A' and Compliant equal to 'No'.
        /// Rows with any other Compliant text are not counted. The join limits rows to descriptions
        /// of Type 'Risk Protection'.
        /// </summary>
        public int PriorityACount(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [Priority] ");
            SQL.Append(@"from [Surveys - Fire - Risk Protectors] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Risk Protectors].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Risk Protection' ");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[Priority] = 'A' and [Surveys - Fire - Risk Protectors].[Compliant] = 'No'");


            try
            {
                DataTable myTable = server.GetDataTable(SQL.ToString());

                return myTable.Rows.Count;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Same count as PriorityACount for Priority 'B'.
        /// </summary>
        public int PriorityBCount(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [Priority] ");
            SQL.Append(@"from [Surveys - Fire - Risk Protectors] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Risk Protectors].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Risk Protection' ");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[Priority] = 'B' and [Surveys - Fire - Risk Protectors].[Compliant] = 'No'");


            try
            {
                DataTable myTable = server.GetDataTable(SQL.ToString());

                return myTable.Rows.Count;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Same count as PriorityACount for Priority 'C'.
        /// </summary>
        public int PriorityCCount(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select [Priority] ");
            SQL.Append(@"from [Surveys - Fire - Risk Protectors] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Risk Protectors].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Risk Protection' ");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[Priority] = 'C' and [Surveys - Fire - Risk Protectors].[Compliant] = 'No'");


            try
            {
                DataTable myTable = server.GetDataTable(SQL.ToString());

                return myTable.Rows.Count;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sums Cost over the same rows that PriorityACount counts. For example, costs of 100.00
        /// and 250.50 give 350.5. There is no try/catch here, so errors propagate as GetDataTable
        /// throws them.
        /// </summary>
        public double PriorityACost(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select SUM(Cost) as TotalCost ");
            SQL.Append(@"from [Surveys - Fire - Risk Protectors] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Risk Protectors].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Risk Protection' ");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[Priority] = 'A' and [Surveys - Fire - Risk Protectors].[Compliant] = 'No'");


            DataTable myTable = server.GetDataTable(SQL.ToString());

            return ConvertAdapter.ToDouble(myTable.Rows[0][0]);
        }

        /// <summary>
        /// Same sum as PriorityACost for Priority 'B'.
        /// </summary>
        public double PriorityBCost(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select SUM(Cost) as TotalCost ");
            SQL.Append(@"from [Surveys - Fire - Risk Protectors] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Risk Protectors].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Risk Protection' ");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[Priority] = 'B' and [Surveys - Fire - Risk Protectors].[Compliant] = 'No'");


            DataTable myTable = server.GetDataTable(SQL.ToString());

            return ConvertAdapter.ToDouble(myTable.Rows[0][0]);
        }

        /// <summary>
        /// Same sum as PriorityACost for Priority 'C'.
        /// </summary>
        public double PriorityCCost(int propertyCode, SQLServer server)
        {
            StringBuilder SQL = new StringBuilder();

            SQL.Append(@"select SUM(Cost) as TotalCost ");
            SQL.Append(@"from [Surveys - Fire - Risk Protectors] inner join [Lookup - Fire Descriptions] ");
            SQL.Append(@"on [Surveys - Fire - Risk Protectors].[FireDescriptionCode] = [Lookup - Fire Descriptions].[FireDescriptionCode] ");
            SQL.Append(@"where [Lookup - Fire Descriptions].[Type] = 'Risk Protection' ");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[FireAssessmentCode]in (select [FireAssessmentCode] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + ")");
            SQL.Append(@"and [Surveys - Fire - Risk Protectors].[Priority] = 'C' and [Surveys - Fire - Risk Protectors].[Compliant] = 'No'");


            DataTable myTable = server.GetDataTable(SQL.ToString());

            return ConvertAdapter.ToDouble(myTable.Rows[0][0]);
        }
        #endregion

        #region "------------ New Fire Risk Assessment Events ------------"
        /// <summary>
        /// Handles the dated events of a fire summary in their own table. It shares no state with
        /// FireDAO, and its query methods all take the server from the caller.
        /// </summary>
        public class FireSummaryEventDao
        {
            public FireSummaryEventDao() { }

            /// <summary>
            /// Shared by both selects below, so their column lists must keep all eight names read
            /// here. EventDate and ReviewDate are read as nullable dates.
            /// </summary>
            public FireSummaryEvent DataRowToFireSummaryEvent(DataRow myRow)
            {
                FireSummaryEvent myFireSummaryEvent = new FireSummaryEvent();

                myFireSummaryEvent.FireEventCode = ConvertAdapter.ToInt32(myRow["FireEventCode"]);
                myFireSummaryEvent.FireSummaryCode = ConvertAdapter.ToInt32(myRow["FireSummaryCode"]);
                myFireSummaryEvent.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                myFireSummaryEvent.EventDate = ConvertAdapter.ToNullableDateTime(myRow["EventDate"]);
                myFireSummaryEvent.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
                myFireSummaryEvent.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]);
                myFireSummaryEvent.Comments = ConvertAdapter.ToString(myRow["Comments"]);
                myFireSummaryEvent.ReviewDate = ConvertAdapter.ToNullableDateTime(myRow["ReviewDate"]);

                return myFireSummaryEvent;
            }

            /// <summary>
            /// Returns an empty list when the summary has no events. With no ORDER BY, the events
            /// are not sorted by date.
            /// </summary>
            public List<FireSummaryEvent> SelectMultipleFireSummaryEvent(int FireSummaryCode, SQLServer server)
            {
                string SQL = "select [FireEventCode],[FireSummaryCode],[PropertyCode],[EventDate],[SurveyorName],[ConsultantName],[Comments],[ReviewDate] from [Surveys - Fire - Summary Events] where [FireSummaryCode] = " + FireSummaryCode + ";";

                try
                {
                    DataTable myTable = server.GetDataTable(SQL);
                    List<FireSummaryEvent> myFireSummaryEvents = new List<FireSummaryEvent>();
                    for (int i = 0; i < myTable.Rows.Count; i++)
                    {
                        myFireSummaryEvents.Add(DataRowToFireSummaryEvent(myTable.Rows[i]));
                    }

                    return myFireSummaryEvents;
                }
                catch (Exception ex)
                {
                    throw new DataAccessException(SQL, ex);
                }
            }

            /// <summary>
            /// Returns null when no event has the code.
            /// </summary>
            public FireSummaryEvent SelectFireSummaryEvent(int FireEventCode, SQLServer server)
            {
                string SQL = "select [FireEventCode],[FireSummaryCode],[PropertyCode],[EventDate],[SurveyorName],[ConsultantName],[Comments],[ReviewDate] from [Surveys - Fire - Summary Events] where [FireEventCode] = " + FireEventCode + ";";
                try
                {

                    DataRow myRow = server.GetDataRow(SQL);
                    if (myRow == null)
                        return null;

                    return DataRowToFireSummaryEvent(myRow);
                }
                catch (Exception ex)
                {
                    throw new DataAccessException(SQL, ex);
                }
            }

            public Int32 CreateFireSummaryEvent(FireSummaryEvent firesummaryeventIn, SQLServer server)
            {

                string SQL = "insert into [Surveys - Fire - Summary Events] ([FireSummaryCode],[PropertyCode],[EventDate],[SurveyorName],[ConsultantName],[Comments],[ReviewDate]) values (" + firesummaryeventIn.FireSummaryCode + ", " + firesummaryeventIn.PropertyCode + ", " + SqlHelpers.ConvertDateSqlString(firesummaryeventIn.EventDate) + ", '" + SqlHelpers.SafeSqlLiteral(firesummaryeventIn.SurveyorName) + "' , '" + SqlHelpers.SafeSqlLiteral(firesummaryeventIn.ConsultantName) + "' , '" + SqlHelpers.SafeSqlLiteral(firesummaryeventIn.Comments) + "' , " + SqlHelpers.ConvertDateSqlString(firesummaryeventIn.ReviewDate) + "); SELECT @@IDENTITY;";
                try
                {
                    return ConvertAdapter.ToInt32(server.ExecuteScalar(SQL));
                }
                catch (Exception ex)
                {
                    throw new DataAccessException(SQL, ex);
                }
            }

            /// <summary>
            /// Rewrites every field, including the summary and property the event belongs to, for
            /// the given FireEventCode.
            /// </summary>
            public void UpdateFireSummaryEvent(FireSummaryEvent firesummaryeventIn, SQLServer server)
            {

                string SQL = "update [Surveys - Fire - Summary Events] set [FireSummaryCode] = " + firesummaryeventIn.FireSummaryCode + ", [PropertyCode] = " + firesummaryeventIn.PropertyCode + ", [EventDate] = "
                    + SqlHelpers.ConvertDateSqlString(firesummaryeventIn.EventDate) + ", [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(firesummaryeventIn.SurveyorName) + "' , [ConsultantName] = '" + SqlHelpers.SafeSqlLiteral(firesummaryeventIn.ConsultantName) + "' , [Comments] = '" + SqlHelpers.SafeSqlLiteral(firesummaryeventIn.Comments) + "' , [ReviewDate] = "
                    + SqlHelpers.ConvertDateSqlString(firesummaryeventIn.ReviewDate) + " where [FireEventCode] = " + firesummaryeventIn.FireEventCode + ";";

                try
                {
                    server.Execute(SQL);
                }
                catch (Exception ex)
                {
                    throw new DataAccessException(SQL, ex);
                }
            }

            /// <summary>
            /// Deletes a single event by its code. The summary it belongs to is not affected.
            /// </summary>
            public void DeleteFireSummaryEvent(int FireEventCode, SQLServer server)
            {
                string SQL = "delete from [Surveys - Fire - Summary Events] where [FireEventCode] = " + FireEventCode + ";";
                try
                {
                    server.Execute(SQL);
                }
                catch (Exception ex)
                {
                    throw new DataAccessException(SQL, ex);
                }
            }
        }
        #endregion
    }
}
