/*
 * Maps rows of [Surveys - Water - Assessments] to WaterAssessment objects and writes them back
 * with literal SQL built through SqlHelpers. Reads go by PropertyCode, while update and delete go
 * by WaterAssessmentCode, and the insert returns the new WaterAssessmentCode from @@IDENTITY.
 * Every failure is rethrown as a DataAccessException carrying the SQL.
 */
using System;
using System.Data;
using Lifespan.Transfer_Objects;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
	public class WaterAssessmentDao
	{
		#region " Constructors "
		
		public WaterAssessmentDao(){}
		
		#endregion
		
		#region " Helper Methods "
		
		public WaterAssessment DataRowToWaterAssessment(DataRow MyRow)
		{
			WaterAssessment myWaterAssessment = new WaterAssessment();
			myWaterAssessment.WaterAssessmentCode = ConvertAdapter.ToInt32(MyRow["WaterAssessmentCode"]);
			myWaterAssessment.PropertyCode = ConvertAdapter.ToInt32(MyRow["PropertyCode"]);
			myWaterAssessment.SummaryOfResults = ConvertAdapter.ToString(MyRow["SummaryOfResults"]);
			myWaterAssessment.SummaryOfMeasures = ConvertAdapter.ToString(MyRow["SummaryOfMeasures"]);
			myWaterAssessment.SurveyorName = ConvertAdapter.ToString(MyRow["SurveyorName"]);
			myWaterAssessment.AssessmentDate = ConvertAdapter.ToNullableDateTime(MyRow["AssessmentDate"]);
			myWaterAssessment.CertificateFilename = ConvertAdapter.ToString(MyRow["CertificateFilename"]);
			myWaterAssessment.PlanFilename = ConvertAdapter.ToString(MyRow["PlanFilename"]);
			return myWaterAssessment;
		}
		
		#endregion
		
		#region " Database Accessor Methods "
		
		public WaterAssessment SelectWaterAssessment(int PropertyCode, SQLServer server)
		{
		// Looks up by PropertyCode rather than by the assessment's own key and has no ORDER BY, so
		// it fits one assessment per property. When a property has several, GetDataRow and the
		// server decide which row comes back.
		string csql = "select [WaterAssessmentCode],[PropertyCode],[SummaryOfResults],[SummaryOfMeasures],[SurveyorName],[AssessmentDate],[CertificateFilename],[PlanFilename] from [Surveys - Water - Assessments]" + " where [PropertyCode] = " + PropertyCode + ";";
			try
			{
				DataRow myRow = server.GetDataRow(csql);
				// A property with no assessment gives null rather than an exception.
				if(myRow == null)
				{
					return null;
				}
				else
				{
					return DataRowToWaterAssessment(myRow);
				}
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
	
		/// <summary>
		/// Inside this method the name WaterAssessment refers to the parameter, not the type.
		/// </summary>
		public int CreateWaterAssessment(Transfer_Objects.WaterAssessment WaterAssessment, SQLServer server)
		{
		// The incoming WaterAssessmentCode is not used, because the key comes from @@IDENTITY in
		// the same batch, so the caller must keep the returned value. Dates are placed without
		// quotes, while every text field is wrapped in single quotes after SafeSqlLiteral.
		string csql = "insert into [Surveys - Water - Assessments] ([PropertyCode],[SummaryOfResults],[SummaryOfMeasures],[SurveyorName],[AssessmentDate],[CertificateFilename],[PlanFilename]) values (" + WaterAssessment.PropertyCode + ", '" + SqlHelpers.SafeSqlLiteral(WaterAssessment.SummaryOfResults) + "' , " + "'" + SqlHelpers.SafeSqlLiteral(WaterAssessment.SummaryOfMeasures) + "' , " + "'" + SqlHelpers.SafeSqlLiteral(WaterAssessment.SurveyorName) + "' , " + SqlHelpers.ConvertDateSqlString(WaterAssessment.AssessmentDate) + ", " + "'" + SqlHelpers.SafeSqlLiteral(WaterAssessment.CertificateFilename) + "' , " + "'" + SqlHelpers.SafeSqlLiteral(WaterAssessment.PlanFilename) + "' ); SELECT @@IDENTITY;";
			try
			{
				return ConvertAdapter.ToInt32(server.ExecuteScalar(csql));
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public void UpdateWaterAssessment(Transfer_Objects.WaterAssessment WaterAssessment, SQLServer server)
		{
		// PropertyCode is rewritten along with the other fields, so an update can move an
		// assessment to another property. A WaterAssessmentCode with no row changes nothing.
		string csql = "update [Surveys - Water - Assessments] set [PropertyCode] = " + WaterAssessment.PropertyCode + ", [SummaryOfResults] = '" + SqlHelpers.SafeSqlLiteral(WaterAssessment.SummaryOfResults) + "' , " + "[SummaryOfMeasures] = '" + SqlHelpers.SafeSqlLiteral(WaterAssessment.SummaryOfMeasures) + "' , " + "[SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(WaterAssessment.SurveyorName) + "' , " + "[AssessmentDate] = " + SqlHelpers.ConvertDateSqlString(WaterAssessment.AssessmentDate) + ", " + "[CertificateFilename] = '" + SqlHelpers.SafeSqlLiteral(WaterAssessment.CertificateFilename) + "' , " + "[PlanFilename] = '" + SqlHelpers.SafeSqlLiteral(WaterAssessment.PlanFilename) + "' " + " where [WaterAssessmentCode] = " + WaterAssessment.WaterAssessmentCode + ";";
			try
			{
				server.Execute(csql);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public void DeleteWaterAssessment(int WaterAssessmentCode, SQLServer server)
		{
			// Deletes by the assessment's own key, not by property, so other assessments for the
			// same property remain.
			string csql = "delete from [Surveys - Water - Assessments] where [WaterAssessmentCode] = " + WaterAssessmentCode + ";";
			try
			{
				server.Execute(csql);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		#endregion
	}
	
}
