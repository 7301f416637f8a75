/*
 * Assesses a property record against seven requirement groups, R1 to R7, and attaches a cost to
 * each failing attribute. Each attribute is held on Whqs as public fields sharing one name: a
 * checkbox value, a "Class" text, a "Cost" text and an "Override" flag, reached directly or by
 * reflection on that name. CalculateWhqsAssessment runs compliance first and costing second,
 * because costing reads the checkbox values that compliance has just reconciled with the
 * classifications. UpdateWHQSData marks attributes as passed from a rates record, recalculates and
 * saves each property. ExpandLifesurveyToLifespan derives the override flags by comparing stored
 * costs with the default cost table.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.Reflection;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Core;
using Lifespan.Common;

namespace Lifespan.Business_Objects
{
	/// <summary>
	/// Holds no state: every method works only on its arguments, so one instance can serve many
	/// properties. Methods that take a Whqs change it in place and also return it, so a caller can
	/// use either the return value or its own reference.
	/// </summary>
	public class WhqsBusObj
	{
		public WhqsBusObj()
		{
		}

		/// <summary>
		/// Order matters here: costs are chosen from the checkbox values, and
		/// CalculateComplianceFields first rewrites those checkboxes from any classification text.
		/// Running the costing first would price values that are about to change.
		/// </summary>
		public Whqs CalculateWhqsAssessment(Whqs WHQS, SQLServer server, bool DefaultSapRatingDependentFields)
		{
			WHQS = CalculateComplianceFields(WHQS, server, DefaultSapRatingDependentFields);
			WHQS = CalculateWHQSCosts(WHQS, server);
			return WHQS;
		}

		/// <summary>
		/// Returns the same record with every listed attribute reconciled, per-group failure counts
		/// and flags, the two totals and the overall Compliant flag. When
		/// DefaultSapRatingDependentFields is true, a failing SAP rating forces R3_1 and R3_2 to
		/// Fail unless they already carry an "AF" classification.
		/// </summary>
		public Whqs CalculateComplianceFields(Whqs whqs, SQLServer server, bool DefaultSapRatingDependentFields)
		{
			// Each call makes an attribute's checkbox and its Class text agree. An empty Class is
			// filled in from the checkbox; otherwise the checkbox is rewritten from the Class, so
			// the text wins whenever it is set.
			whqs = SetComplianceAndClassification(whqs, "R1_1");
			whqs = SetComplianceAndClassification(whqs, "R1_2");
			whqs = SetComplianceAndClassification(whqs, "R1_3");
			whqs = SetComplianceAndClassification(whqs, "R1_4");
			whqs = SetComplianceAndClassification(whqs, "R1_5");
			whqs = SetComplianceAndClassification(whqs, "R1_6");
			whqs = SetComplianceAndClassification(whqs, "R1_7");
			whqs = SetComplianceAndClassification(whqs, "R1_8");
			whqs = SetComplianceAndClassification(whqs, "R1_9");
			whqs = SetComplianceAndClassification(whqs, "R1_10");
			whqs = SetComplianceAndClassification(whqs, "R2_1");
			whqs = SetComplianceAndClassification(whqs, "R2_2");
			whqs = SetComplianceAndClassification(whqs, "R2_3");
			whqs = SetComplianceAndClassification(whqs, "R2_4");
			whqs = SetComplianceAndClassification(whqs, "R2_5");
			whqs = SetComplianceAndClassification(whqs, "R2_6");
			whqs = SetComplianceAndClassification(whqs, "R2_7");
			whqs = SetComplianceAndClassification(whqs, "R2_7a");
			whqs = SetComplianceAndClassification(whqs, "R2_8");
			whqs = SetComplianceAndClassification(whqs, "R2_9");
			whqs = SetComplianceAndClassification(whqs, "R2_10");
			whqs = SetComplianceAndClassification(whqs, "R2_11");
			whqs = SetComplianceAndClassification(whqs, "R2_12");
			whqs = SetComplianceAndClassification(whqs, "R2_13");
			whqs = SetComplianceAndClassification(whqs, "R2_14");
			whqs = SetComplianceAndClassification(whqs, "R2_15");
			whqs = SetComplianceAndClassification(whqs, "R2_16");
			whqs = SetComplianceAndClassification(whqs, "R2_17");
			whqs = SetComplianceAndClassification(whqs, "R3_1");
			whqs = SetComplianceAndClassification(whqs, "R3_2");
			whqs = SetComplianceAndClassification(whqs, "R3_3");
			whqs = SetComplianceAndClassification(whqs, "R3_4");
			whqs = SetComplianceAndClassification(whqs, "R3_5");
			whqs = SetComplianceAndClassification(whqs, "R3_6");
			whqs = SetComplianceAndClassification(whqs, "R3_7");
			whqs = SetComplianceAndClassification(whqs, "R3_8");
			whqs = SetComplianceAndClassification(whqs, "R3_9");
			whqs = SetComplianceAndClassification(whqs, "R3_10");
			whqs = SetComplianceAndClassification(whqs, "R3_10a");
			whqs = SetComplianceAndClassification(whqs, "R4_1");
			whqs = SetComplianceAndClassification(whqs, "R4_2");
			whqs = SetComplianceAndClassification(whqs, "R4_3");
			whqs = SetComplianceAndClassification(whqs, "R4_4");
			whqs = SetComplianceAndClassification(whqs, "R4_5");
			whqs = SetComplianceAndClassification(whqs, "R4_6");
			whqs = SetComplianceAndClassification(whqs, "R4_7");
			whqs = SetComplianceAndClassification(whqs, "R4_8");
			whqs = SetComplianceAndClassification(whqs, "R4_9");
			whqs = SetComplianceAndClassification(whqs, "R4_10");
			whqs = SetComplianceAndClassification(whqs, "R4_11");
			whqs = SetComplianceAndClassification(whqs, "R5_1");
			whqs = SetComplianceAndClassification(whqs, "R6_1");
			whqs = SetComplianceAndClassification(whqs, "R6_2");
			whqs = SetComplianceAndClassification(whqs, "R6_3");
			whqs = SetComplianceAndClassification(whqs, "R6_4");
			whqs = SetComplianceAndClassification(whqs, "R6_5");
			whqs = SetComplianceAndClassification(whqs, "R6_6");
			whqs = SetComplianceAndClassification(whqs, "R6_7");
			whqs = SetComplianceAndClassification(whqs, "R6_8");
			whqs = SetComplianceAndClassification(whqs, "R7_1");
			whqs = SetComplianceAndClassification(whqs, "R7_2");
			whqs = SetComplianceAndClassification(whqs, "R7_3");
			whqs = SetComplianceAndClassification(whqs, "R7_4");
			whqs = SetComplianceAndClassification(whqs, "R7_5");
			whqs = SetComplianceAndClassification(whqs, "R7_6");
			whqs = SetComplianceAndClassification(whqs, "R7_7");
			whqs = SetComplianceAndClassification(whqs, "R7_8");
			whqs = SetComplianceAndClassification(whqs, "R7_9");

			/// Calculate R1 Compliant/Class/NonCompliantAttributes
			whqs.R1NonCompliantAttributes = 0;
			// Only Unchecked counts as a failure, so an Indeterminate (Not Applicable) value never
			// adds to a count. R1_1 and R1_3 form a pair that fails only when both are unchecked,
			// so R1 ranges from 0 to 2. Example: R1_1 unchecked, R1_3 checked and R1_2 unchecked
			// gives 1.
			if (CheckBoxSetting.ToCheckState(whqs.R1_1) == CheckState.Unchecked && CheckBoxSetting.ToCheckState(whqs.R1_3) == CheckState.Unchecked)
				whqs.R1NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R1_2) == CheckState.Unchecked)
				whqs.R1NonCompliantAttributes ++;
			// A group is compliant only when its count is zero.
			whqs.R1Compliant = (whqs.R1NonCompliantAttributes==0);

			/// Calculate R2 Compliant/Class/NonCompliantAttributes
			whqs.R2NonCompliantAttributes = 0;
			if (CheckBoxSetting.ToCheckState(whqs.R2_1) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			// R2_2 and R2_3 are alternatives and add at most 1 between them.
			if (CheckBoxSetting.ToCheckState(whqs.R2_2) == CheckState.Unchecked && CheckBoxSetting.ToCheckState(whqs.R2_3) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_4) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_5) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_6) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_7) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_7a) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_8) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_9) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_10) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_11) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_12) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_13) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_14) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R2_15) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			// R2_16 is not counted. Across all groups, the attributes left out of the counts are
			// exactly those whose cost CalculateWHQSCosts fixes at "0". Keep the two lists in step
			// when adding or removing an attribute.
			if (CheckBoxSetting.ToCheckState(whqs.R2_17) == CheckState.Unchecked)
				whqs.R2NonCompliantAttributes ++;
			whqs.R2Compliant = (whqs.R2NonCompliantAttributes==0);

			/// Calculate R3 Compliant/Class/NonCompliantAttributes
			whqs.R3NonCompliantAttributes = 0;
			// The rating is fetched by EcohomesBusObj through a connection created by
			// Utilities.CreateSqlServer().
			double SapScore = new EcohomesBusObj().GetRdSap2005Rating(whqs.PropertyCode, Utilities.CreateSqlServer());
			// R3_SAP keeps the rating as text, produced by double.ToString.
			whqs.R3_SAP = SapScore.ToString();
			// A failing rating only changes anything when the caller asks for defaults.
			// UpdateWHQSData passes false, so attributes it has just passed are not overturned by
			// the rating.
			if (!IsSapRatingCompliant(SapScore))
			{
				if (DefaultSapRatingDependentFields)
				{
					/// set the two attributes to 'Fail'
					if (!whqs.R3_1Class.StartsWith("AF"))
						whqs.R3_1Class = "Fail";
					// A classification starting with "AF" is kept, so that attribute stays
					// checked. Any other text, including "Pass" and "Not Applicable", is replaced
					// by "Fail".
					if (!whqs.R3_2Class.StartsWith("AF"))
						whqs.R3_2Class = "Fail";
					// A second reconcile is needed because the checkboxes were set in the first
					// pass. With Class now "Fail", this rewrites R3_1 and R3_2 to Unchecked before
					// they are counted below.
					whqs = SetComplianceAndClassification(whqs, "R3_1");
					whqs = SetComplianceAndClassification(whqs, "R3_2");
				}
			}
			// R3_1 and R3_2 count once, and only when both are unchecked. A forced SAP failure
			// therefore adds exactly 1 to R3, unless one of the two kept an "AF" class and stays
			// checked.
			if (CheckBoxSetting.ToCheckState(whqs.R3_1) == CheckState.Unchecked && CheckBoxSetting.ToCheckState(whqs.R3_2) == CheckState.Unchecked)
				whqs.R3NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R3_3) == CheckState.Unchecked)
				whqs.R3NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R3_4) == CheckState.Unchecked)
				whqs.R3NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R3_5) == CheckState.Unchecked)
				whqs.R3NonCompliantAttributes ++;
			// R3_6 to R3_9 are not counted, so R3 ranges from 0 to 6.
			if (CheckBoxSetting.ToCheckState(whqs.R3_10) == CheckState.Unchecked)
                whqs.R3NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R3_10a) == CheckState.Unchecked)
                whqs.R3NonCompliantAttributes ++;
			whqs.R3Compliant = (whqs.R3NonCompliantAttributes==0);

			/// Calculate R4 Compliant/Class/NonCompliantAttributes
			whqs.R4NonCompliantAttributes = 0;
			// R4 has two paired checks, R4_1 with R4_2 and R4_8 with R4_9, so its count is at most
			// 4. R4_3, R4_5 to R4_7 and R4_11 are not counted.
			if (CheckBoxSetting.ToCheckState(whqs.R4_1) == CheckState.Unchecked && CheckBoxSetting.ToCheckState(whqs.R4_2) == CheckState.Unchecked)
				whqs.R4NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R4_4) == CheckState.Unchecked)
				whqs.R4NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R4_8) == CheckState.Unchecked && CheckBoxSetting.ToCheckState(whqs.R4_9) == CheckState.Unchecked)
				whqs.R4NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R4_10) == CheckState.Unchecked)
				whqs.R4NonCompliantAttributes ++;
			whqs.R4Compliant = (whqs.R4NonCompliantAttributes==0);

			/// Calculate R5 Compliant/Class/NonCompliantAttributes
			whqs.R5NonCompliantAttributes = 0;
			// R5 has a single attribute, so the count is assigned 1 rather than incremented; the
			// result is the same.
			if (CheckBoxSetting.ToCheckState(whqs.R5_1) == CheckState.Unchecked)
				whqs.R5NonCompliantAttributes = 1;
			whqs.R5Compliant = (whqs.R5NonCompliantAttributes==0);

			/// Calculate R6 Compliant/Class/NonCompliantAttributes
			whqs.R6NonCompliantAttributes = 0;
			// All eight R6 attributes count, so R6 ranges from 0 to 8.
			if (CheckBoxSetting.ToCheckState(whqs.R6_1) == CheckState.Unchecked)
				whqs.R6NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R6_2) == CheckState.Unchecked)
				whqs.R6NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R6_3) == CheckState.Unchecked)
				whqs.R6NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R6_4) == CheckState.Unchecked)
				whqs.R6NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R6_5) == CheckState.Unchecked)
				whqs.R6NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R6_6) == CheckState.Unchecked)
				whqs.R6NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R6_7) == CheckState.Unchecked)
				whqs.R6NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R6_8) == CheckState.Unchecked)
				whqs.R6NonCompliantAttributes ++;
			whqs.R6Compliant = (whqs.R6NonCompliantAttributes==0);

			/// Calculate R7 Compliant/Class/NonCompliantAttributes
			whqs.R7NonCompliantAttributes = 0;
			// R7_2, R7_3 and R7_7 are not counted, giving R7 a range of 0 to 6.
			if (CheckBoxSetting.ToCheckState(whqs.R7_1) == CheckState.Unchecked)
				whqs.R7NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R7_4) == CheckState.Unchecked)
				whqs.R7NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R7_5) == CheckState.Unchecked)
				whqs.R7NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R7_6) == CheckState.Unchecked)
				whqs.R7NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R7_8) == CheckState.Unchecked)
				whqs.R7NonCompliantAttributes ++;
			if (CheckBoxSetting.ToCheckState(whqs.R7_9) == CheckState.Unchecked)
				whqs.R7NonCompliantAttributes ++;
			whqs.R7Compliant = (whqs.R7NonCompliantAttributes==0);

			// This is the sum of the group counts. A paired check adds at most 1, so the total can
			// be lower than the number of unchecked attributes. Example: R1_1 and R1_3 both
			// unchecked plus R5_1 unchecked gives 2.
			whqs.TotalNonCompliantAttributes = whqs.R1NonCompliantAttributes
				+ whqs.R2NonCompliantAttributes
				+ whqs.R3NonCompliantAttributes
				+ whqs.R4NonCompliantAttributes
				+ whqs.R5NonCompliantAttributes
				+ whqs.R6NonCompliantAttributes
				+ whqs.R7NonCompliantAttributes;
			// Number of groups with any failure, from 0 to 7.
			whqs.TotalNonCompliantCategories = 0;
			if (! whqs.R1Compliant)
				whqs.TotalNonCompliantCategories ++;
			if (! whqs.R2Compliant)
				whqs.TotalNonCompliantCategories ++;
			if (! whqs.R3Compliant)
				whqs.TotalNonCompliantCategories ++;
			if (! whqs.R4Compliant)
				whqs.TotalNonCompliantCategories ++;
			if (! whqs.R5Compliant)
				whqs.TotalNonCompliantCategories ++;
			if (! whqs.R6Compliant)
				whqs.TotalNonCompliantCategories ++;
			if (! whqs.R7Compliant)
				whqs.TotalNonCompliantCategories ++;

			// CompliantOverride forces the overall flag true but leaves every group flag and count
			// as calculated, so the counts can still show failures while Compliant is true.
			if (whqs.CompliantOverride)
				whqs.Compliant = true;
			else
				whqs.Compliant = whqs.R1Compliant && whqs.R2Compliant && whqs.R3Compliant && whqs.R4Compliant && whqs.R5Compliant && whqs.R6Compliant && whqs.R7Compliant;

			return whqs;
		}

		/// <summary>
		/// Prices each counted attribute through SetCostByFieldname. A failing attribute without
		/// override gets the default from the table, a failing one with override keeps its stored
		/// cost, and everything else gets "0". Attributes not counted in compliance are forced to
		/// "0" and left out of the group totals. Group totals are doubles, and the grand total is
		/// stored back as text.
		/// </summary>
		public Whqs CalculateWHQSCosts(Whqs WHQS, SQLServer server)
		{
			WHQSCostDao costDao = new WHQSCostDao();
			// The whole cost table is read once and then filtered in memory for each attribute
			// with DataTable.Select on AttributeFieldName.
			DataTable dt = server.GetDataTable("select * from [WHQS - COSTS]");

			WHQS.R1_1Cost = SetCostByFieldname(WHQS.R1_1, WHQS.R1_1Cost, WHQS.R1_1Override, dt, "R1_1");
			WHQS.R1_2Cost = SetCostByFieldname(WHQS.R1_2, WHQS.R1_2Cost, WHQS.R1_2Override, dt, "R1_2");
			WHQS.R1_3Cost = SetCostByFieldname(WHQS.R1_3, WHQS.R1_3Cost, WHQS.R1_3Override, dt, "R1_3");
			// Fixed at zero whatever the checkbox says, matching the attributes that R1's count
			// ignores.
			WHQS.R1_4Cost = "0";
			WHQS.R1_5Cost = "0";
			WHQS.R1_6Cost = "0";
			WHQS.R1_7Cost = "0";
			WHQS.R1_8Cost = "0";
			WHQS.R1_9Cost = "0";
			WHQS.R1_10Cost = "0";
			WHQS.R1Cost = ConvertAdapter.ToDouble(WHQS.R1_1Cost)
				+ ConvertAdapter.ToDouble(WHQS.R1_2Cost)
				+ ConvertAdapter.ToDouble(WHQS.R1_3Cost);

			WHQS.R2_1Cost = SetCostByFieldname(WHQS.R2_1, WHQS.R2_1Cost, WHQS.R2_1Override, dt, "R2_1");
			WHQS.R2_2Cost = SetCostByFieldname(WHQS.R2_2, WHQS.R2_2Cost, WHQS.R2_2Override, dt, "R2_2");
            WHQS.R2_3Cost = SetCostByFieldname(WHQS.R2_3, WHQS.R2_3Cost, WHQS.R2_3Override, dt, "R2_3");
			WHQS.R2_4Cost = SetCostByFieldname(WHQS.R2_4, WHQS.R2_4Cost, WHQS.R2_4Override, dt, "R2_4");
			WHQS.R2_5Cost = SetCostByFieldname(WHQS.R2_5, WHQS.R2_5Cost, WHQS.R2_5Override, dt, "R2_5");
			WHQS.R2_6Cost = SetCostByFieldname(WHQS.R2_6, WHQS.R2_6Cost, WHQS.R2_6Override, dt, "R2_6");
			WHQS.R2_7Cost = SetCostByFieldname(WHQS.R2_7, WHQS.R2_7Cost, WHQS.R2_7Override, dt, "R2_7");
            // R2_7a is priced from the cost row keyed "R2_7", the same default row as R2_7, so
            // editing that row changes both.
            WHQS.R2_7aCost = SetCostByFieldname(WHQS.R2_7a, WHQS.R2_7aCost, WHQS.R2_7aOverride, dt, "R2_7");
            WHQS.R2_8Cost = SetCostByFieldname(WHQS.R2_8, WHQS.R2_8Cost, WHQS.R2_8Override, dt, "R2_8");
			WHQS.R2_9Cost = SetCostByFieldname(WHQS.R2_9, WHQS.R2_9Cost, WHQS.R2_9Override, dt, "R2_9");
			WHQS.R2_10Cost = SetCostByFieldname(WHQS.R2_10, WHQS.R2_10Cost, WHQS.R2_10Override, dt, "R2_10");
			WHQS.R2_11Cost = SetCostByFieldname(WHQS.R2_11, WHQS.R2_11Cost, WHQS.R2_11Override, dt, "R2_11");
			WHQS.R2_12Cost = SetCostByFieldname(WHQS.R2_12, WHQS.R2_12Cost, WHQS.R2_12Override, dt, "R2_12");
			WHQS.R2_13Cost = SetCostByFieldname(WHQS.R2_13, WHQS.R2_13Cost, WHQS.R2_13Override, dt, "R2_13");
			WHQS.R2_14Cost = SetCostByFieldname(WHQS.R2_14, WHQS.R2_14Cost, WHQS.R2_14Override, dt, "R2_14");
			WHQS.R2_15Cost = SetCostByFieldname(WHQS.R2_15, WHQS.R2_15Cost, WHQS.R2_15Override, dt, "R2_15");
			WHQS.R2_16Cost = "0";
			WHQS.R2_17Cost = SetCostByFieldname(WHQS.R2_17, WHQS.R2_17Cost, WHQS.R2_17Override, dt, "R2_17");
			WHQS.R2Cost = ConvertAdapter.ToDouble(WHQS.R2_1Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_2Cost)
                + ConvertAdapter.ToDouble(WHQS.R2_3Cost)
                + ConvertAdapter.ToDouble(WHQS.R2_4Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_5Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_6Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_7Cost)
                + ConvertAdapter.ToDouble(WHQS.R2_7aCost)
                + ConvertAdapter.ToDouble(WHQS.R2_8Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_9Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_10Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_11Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_12Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_13Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_14Cost)
				+ ConvertAdapter.ToDouble(WHQS.R2_15Cost)
                + ConvertAdapter.ToDouble(WHQS.R2_17Cost);

			WHQS.R3_1Cost = SetCostByFieldname(WHQS.R3_1, WHQS.R3_1Cost, WHQS.R3_1Override, dt, "R3_1");
			WHQS.R3_2Cost = SetCostByFieldname(WHQS.R3_2, WHQS.R3_2Cost, WHQS.R3_2Override, dt, "R3_2");
			WHQS.R3_3Cost = SetCostByFieldname(WHQS.R3_3, WHQS.R3_3Cost, WHQS.R3_3Override, dt, "R3_3");
			WHQS.R3_4Cost = SetCostByFieldname(WHQS.R3_4, WHQS.R3_4Cost, WHQS.R3_4Override, dt, "R3_4");
			WHQS.R3_5Cost = SetCostByFieldname(WHQS.R3_5, WHQS.R3_5Cost, WHQS.R3_5Override, dt, "R3_5");
			WHQS.R3_6Cost = "0";
			WHQS.R3_7Cost = "0";
			WHQS.R3_8Cost = "0";
			WHQS.R3_9Cost = "0";
			WHQS.R3_10Cost = SetCostByFieldname(WHQS.R3_10, WHQS.R3_10Cost, WHQS.R3_10Override, dt, "R3_10");
            // R3_10a likewise takes its default from the "R3_10" row.
            WHQS.R3_10aCost = SetCostByFieldname(WHQS.R3_10a, WHQS.R3_10aCost, WHQS.R3_10aOverride, dt, "R3_10");
			WHQS.R3Cost = ConvertAdapter.ToDouble(WHQS.R3_1Cost)
				+ ConvertAdapter.ToDouble(WHQS.R3_2Cost)
				+ ConvertAdapter.ToDouble(WHQS.R3_3Cost)
				+ ConvertAdapter.ToDouble(WHQS.R3_4Cost)
				+ ConvertAdapter.ToDouble(WHQS.R3_5Cost)
                + ConvertAdapter.ToDouble(WHQS.R3_10Cost)
                + ConvertAdapter.ToDouble(WHQS.R3_10aCost);

			WHQS.R4_1Cost = SetCostByFieldname(WHQS.R4_1, WHQS.R4_1Cost, WHQS.R4_1Override, dt, "R4_1");
			WHQS.R4_2Cost = SetCostByFieldname(WHQS.R4_2, WHQS.R4_2Cost, WHQS.R4_2Override, dt, "R4_2");
			WHQS.R4_3Cost = "0";
			WHQS.R4_4Cost = SetCostByFieldname(WHQS.R4_4, WHQS.R4_4Cost, WHQS.R4_4Override, dt, "R4_4");
			WHQS.R4_5Cost = "0";
			WHQS.R4_6Cost = "0";
			WHQS.R4_7Cost = "0";
			WHQS.R4_8Cost = SetCostByFieldname(WHQS.R4_8, WHQS.R4_8Cost, WHQS.R4_8Override, dt, "R4_8");
			WHQS.R4_9Cost = SetCostByFieldname(WHQS.R4_9, WHQS.R4_9Cost, WHQS.R4_9Override, dt, "R4_9");
			WHQS.R4_10Cost = SetCostByFieldname(WHQS.R4_10, WHQS.R4_10Cost, WHQS.R4_10Override, dt, "R4_10");
			WHQS.R4_11Cost = "0";
			WHQS.R4Cost = ConvertAdapter.ToDouble(WHQS.R4_1Cost)
				+ ConvertAdapter.ToDouble(WHQS.R4_2Cost)
				+ ConvertAdapter.ToDouble(WHQS.R4_4Cost)
				+ ConvertAdapter.ToDouble(WHQS.R4_8Cost)
				+ ConvertAdapter.ToDouble(WHQS.R4_9Cost)
				+ ConvertAdapter.ToDouble(WHQS.R4_10Cost);

			WHQS.R5_1Cost = SetCostByFieldname(WHQS.R5_1, WHQS.R5_1Cost, WHQS.R5_1Override, dt, "R5_1");
			WHQS.R5Cost = ConvertAdapter.ToDouble(WHQS.R5_1Cost);

			WHQS.R6_1Cost = SetCostByFieldname(WHQS.R6_1, WHQS.R6_1Cost, WHQS.R6_1Override, dt, "R6_1");
			WHQS.R6_2Cost = SetCostByFieldname(WHQS.R6_2, WHQS.R6_2Cost, WHQS.R6_2Override, dt, "R6_2");
			WHQS.R6_3Cost = SetCostByFieldname(WHQS.R6_3, WHQS.R6_3Cost, WHQS.R6_3Override, dt, "R6_3");
			WHQS.R6_4Cost = SetCostByFieldname(WHQS.R6_4, WHQS.R6_4Cost, WHQS.R6_4Override, dt, "R6_4");
			WHQS.R6_5Cost = SetCostByFieldname(WHQS.R6_5, WHQS.R6_5Cost, WHQS.R6_5Override, dt, "R6_5");
			WHQS.R6_6Cost = SetCostByFieldname(WHQS.R6_6, WHQS.R6_6Cost, WHQS.R6_6Override, dt, "R6_6");
			WHQS.R6_7Cost = SetCostByFieldname(WHQS.R6_7, WHQS.R6_7Cost, WHQS.R6_7Override, dt, "R6_7");
			WHQS.R6_8Cost = SetCostByFieldname(WHQS.R6_8, WHQS.R6_8Cost, WHQS.R6_8Override, dt, "R6_8");
			WHQS.R6Cost = ConvertAdapter.ToDouble(WHQS.R6_1Cost)
				+ ConvertAdapter.ToDouble(WHQS.R6_2Cost)
				+ ConvertAdapter.ToDouble(WHQS.R6_3Cost)
				+ ConvertAdapter.ToDouble(WHQS.R6_4Cost)
				+ ConvertAdapter.ToDouble(WHQS.R6_5Cost)
				+ ConvertAdapter.ToDouble(WHQS.R6_6Cost)
				+ ConvertAdapter.ToDouble(WHQS.R6_7Cost)
				+ ConvertAdapter.ToDouble(WHQS.R6_8Cost);

			WHQS.R7_1Cost = SetCostByFieldname(WHQS.R7_1, WHQS.R7_1Cost, WHQS.R7_1Override, dt, "R7_1");
			WHQS.R7_2Cost = "0";
			WHQS.R7_3Cost = "0";
			WHQS.R7_4Cost = SetCostByFieldname(WHQS.R7_4, WHQS.R7_4Cost, WHQS.R7_4Override, dt, "R7_4");
			WHQS.R7_5Cost = SetCostByFieldname(WHQS.R7_5, WHQS.R7_5Cost, WHQS.R7_5Override, dt, "R7_5");
			WHQS.R7_6Cost = SetCostByFieldname(WHQS.R7_6, WHQS.R7_6Cost, WHQS.R7_6Override, dt, "R7_6");
			WHQS.R7_7Cost = "0";
			WHQS.R7_8Cost = SetCostByFieldname(WHQS.R7_8, WHQS.R7_8Cost, WHQS.R7_8Override, dt, "R7_8");
			WHQS.R7_9Cost = SetCostByFieldname(WHQS.R7_9, WHQS.R7_9Cost, WHQS.R7_9Override, dt, "R7_9");
			WHQS.R7Cost = ConvertAdapter.ToDouble(WHQS.R7_1Cost)
				+ ConvertAdapter.ToDouble(WHQS.R7_4Cost)
				+ ConvertAdapter.ToDouble(WHQS.R7_5Cost)
				+ ConvertAdapter.ToDouble(WHQS.R7_6Cost)
				+ ConvertAdapter.ToDouble(WHQS.R7_8Cost)
                + ConvertAdapter.ToDouble(WHQS.R7_9Cost);

			// Adds the seven group doubles and stores the result as text. Example: group totals
			// 1550, 0, 800, 0, 0, 200 and 0 sum to 2550 before conversion.
			WHQS.Cost = ConvertAdapter.ToString((object)(WHQS.R1Cost + WHQS.R2Cost + WHQS.R3Cost + WHQS.R4Cost + WHQS.R5Cost + WHQS.R6Cost + WHQS.R7Cost));

			return WHQS;
		}

		/// <summary>
		/// A rating of 65 or above passes, and so does a rating of exactly 0. Anything in between
		/// fails, for example 64.9.
		/// </summary>
		public bool IsSapRatingCompliant(double SapRating)
		{
			return SapRating >= 65 || SapRating == 0;
		}

		/// <summary>
		/// Marks attributes as passed on each listed property, using the rates record to choose
		/// which attributes, then recalculates and saves every property it finds. Each entry in
		/// aPropertyCode is cast straight to int, so it must be a boxed int. When WorksCompleted is
		/// false no attribute changes, yet each found property is still recalculated and written
		/// back.
		/// </summary>
		public void UpdateWHQSData(ArrayList aPropertyCode, int lngRatesDataCode, bool WorksCompleted, SQLServer server)
		{
			RatesDao ratesDao = new RatesDao();
			RatesData ratesResult = ratesDao.SelectRatesData(lngRatesDataCode, server);

			// An unknown rates code ends the call before any property is read.
			if (ratesResult == null)
				return;

			WHQSDao whqsDao = new WHQSDao();

			for (int i = 0; i < aPropertyCode.Count; i++)
			{
				// A property with no record comes back null and is skipped by the check below.
				Whqs whqs = whqsDao.SelectWhqs((int) aPropertyCode[i], server);

				if (whqs != null)
				{
					Whqs oldWhqs = (Whqs) whqs.Clone();
					
					// Each flagged attribute gets both its checkbox and its Class set. Setting
					// Class to "Pass" matters because the recalculation rewrites the checkbox from
					// any non-empty Class.
					if (ratesResult.R1_1)
					{
						if (WorksCompleted)
						{
							whqs.R1_1 = true;
							whqs.R1_1Class = "Pass";
						}
					}
					if (ratesResult.R1_2)
					{
						if (WorksCompleted)
						{
							whqs.R1_2 = true;
							whqs.R1_2Class = "Pass";
						}
					}
					if (ratesResult.R1_3)
					{
						if (WorksCompleted)
						{
							whqs.R1_3 = true;
							whqs.R1_3Class = "Pass";
						}
					}
					if (ratesResult.R1_4)
					{
						if (WorksCompleted)
						{
							whqs.R1_4 = true;
							whqs.R1_4Class = "Pass";
						}
					}
					if (ratesResult.R1_5)
					{
						if (WorksCompleted)
						{
							whqs.R1_5 = true;
							whqs.R1_5Class = "Pass";
						}
					}
					if (ratesResult.R1_6)
					{
						if (WorksCompleted)
						{
							whqs.R1_6 = true;
							whqs.R1_6Class = "Pass";
						}
					}
					if (ratesResult.R1_7)
					{
						if (WorksCompleted)
						{
							whqs.R1_7 = true;
							whqs.R1_7Class = "Pass";
						}
					}
					if (ratesResult.R1_8)
					{
						if (WorksCompleted)
						{
							whqs.R1_8 = true;
							whqs.R1_8Class = "Pass";
						}
					}
					if (ratesResult.R1_9)
					{
						if (WorksCompleted)
						{
							whqs.R1_9 = true;
							whqs.R1_9Class = "Pass";
						}
					}
					if (ratesResult.R1_10)
					{
						if (WorksCompleted)
						{
							whqs.R1_10 = true;
							whqs.R1_10Class = "Pass";
						}
					}
					if (ratesResult.R2_1)
					{
						if (WorksCompleted)
						{
							whqs.R2_1 = true;
							whqs.R2_1Class = "Pass";
						}
					}
					if (ratesResult.R2_2)
					{
						if (WorksCompleted)
						{
							whqs.R2_2 = true;
							whqs.R2_2Class = "Pass";
						}
					}
					if (ratesResult.R2_3)
					{
						if (WorksCompleted)
						{
							whqs.R2_3 = true;
							whqs.R2_3Class = "Pass";
						}
					}
					if (ratesResult.R2_4)
					{
						if (WorksCompleted)
						{
							whqs.R2_4 = true;
							whqs.R2_4Class = "Pass";
						}
					}
					if (ratesResult.R2_5)
					{
						if (WorksCompleted)
						{
							whqs.R2_5 = true;
							whqs.R2_5Class = "Pass";
						}
					}
					if (ratesResult.R2_6)
					{
						if (WorksCompleted)
						{
							whqs.R2_6 = true;
							whqs.R2_6Class = "Pass";
						}
					}
					if (ratesResult.R2_7)
					{
						if (WorksCompleted)
						{
							whqs.R2_7 = true;
							whqs.R2_7Class = "Pass";
						}
					}
					if (ratesResult.R2_7a)
					{
						if (WorksCompleted)
						{
							whqs.R2_7a = true;
							whqs.R2_7aClass = "Pass";
						}
					}
					if (ratesResult.R2_8)
					{
						if (WorksCompleted)
						{
							whqs.R2_8 = true;
							whqs.R2_8Class = "Pass";
						}
					}
					if (ratesResult.R2_9)
					{
						if (WorksCompleted)
						{
							whqs.R2_9 = true;
							whqs.R2_9Class = "Pass";
						}
					}
					if (ratesResult.R2_10)
					{
						if (WorksCompleted)
						{
							whqs.R2_10 = true;
							whqs.R2_10Class = "Pass";
						}
					}
					if (ratesResult.R2_11)
					{
						if (WorksCompleted)
						{
							whqs.R2_11 = true;
							whqs.R2_11Class = "Pass";
						}
					}
					if (ratesResult.R2_12)
					{
						if (WorksCompleted)
						{
							whqs.R2_12 = true;
							whqs.R2_12Class = "Pass";
						}
					}
					if (ratesResult.R2_13)
					{
						if (WorksCompleted)
						{
							whqs.R2_13 = true;
							whqs.R2_13Class = "Pass";
						}
					}
					if (ratesResult.R2_14)
					{
						if (WorksCompleted)
						{
							whqs.R2_14 = true;
							whqs.R2_14Class = "Pass";
						}
					}
					if (ratesResult.R2_15)
					{
						if (WorksCompleted)
						{
							whqs.R2_15 = true;
							whqs.R2_15Class = "Pass";
						}
					}
					if (ratesResult.R2_16)
					{
						if (WorksCompleted)
						{
							whqs.R2_16 = true;
							whqs.R2_16Class = "Pass";
						}
					}
					if (ratesResult.R2_17)
					{
						if (WorksCompleted)
						{
							whqs.R2_17 = true;
							whqs.R2_17Class = "Pass";
						}
					}
					if (ratesResult.R3_1)
					{
						if (WorksCompleted)
						{
							whqs.R3_1 = true;
							whqs.R3_1Class = "Pass";
						}
					}
					if (ratesResult.R3_2)
					{
						if (WorksCompleted)
						{
							whqs.R3_2 = true;
							whqs.R3_2Class = "Pass";
						}
					}
					if (ratesResult.R3_3)
					{
						if (WorksCompleted)
						{
							whqs.R3_3 = true;
							whqs.R3_3Class = "Pass";
						}
					}
					if (ratesResult.R3_4)
					{
						if (WorksCompleted)
						{
							whqs.R3_4 = true;
							whqs.R3_4Class = "Pass";
						}
					}
					if (ratesResult.R3_5)
					{
						if (WorksCompleted)
						{
							whqs.R3_5 = true;
							whqs.R3_5Class = "Pass";
						}
					}
					if (ratesResult.R3_6)
					{
						if (WorksCompleted)
						{
							whqs.R3_6 = true;
							whqs.R3_6Class = "Pass";
						}
					}
					if (ratesResult.R3_7)
					{
						if (WorksCompleted)
						{
							whqs.R3_7 = true;
							whqs.R3_7Class = "Pass";
						}
					}
					if (ratesResult.R3_8)
					{
						if (WorksCompleted)
						{
							whqs.R3_8 = true;
							whqs.R3_8Class = "Pass";
						}
					}
					if (ratesResult.R3_9)
					{
						if (WorksCompleted)
						{
							whqs.R3_9 = true;
							whqs.R3_9Class = "Pass";
						}
					}
					if (ratesResult.R3_10)
					{
						if (WorksCompleted)
						{
							whqs.R3_10 = true;
							whqs.R3_10Class = "Pass";
						}
					}
					if (ratesResult.R3_10a)
					{
						if (WorksCompleted)
						{
							whqs.R3_10a = true;
							whqs.R3_10aClass = "Pass";
						}
					}
					if (ratesResult.R4_1)
					{
						if (WorksCompleted)
						{
							whqs.R4_1 = true;
							whqs.R4_1Class = "Pass";
						}
					}
					if (ratesResult.R4_2)
					{
						if (WorksCompleted)
						{
							whqs.R4_2 = true;
							whqs.R4_2Class = "Pass";
						}
					}
					if (ratesResult.R4_3)
					{
						if (WorksCompleted)
						{
							whqs.R4_3 = true;
							whqs.R4_3Class = "Pass";
						}
					}
					if (ratesResult.R4_4)
					{
						if (WorksCompleted)
						{
							whqs.R4_4 = true;
							whqs.R4_4Class = "Pass";
						}
					}
					if (ratesResult.R4_5)
					{
						if (WorksCompleted)
						{
							whqs.R4_5 = true;
							whqs.R4_5Class = "Pass";
						}
					}
					if (ratesResult.R4_6)
					{
						if (WorksCompleted)
						{
							whqs.R4_6 = true;
							whqs.R4_6Class = "Pass";
						}
					}
					if (ratesResult.R4_7)
					{
						if (WorksCompleted)
						{
							whqs.R4_7 = true;
							whqs.R4_7Class = "Pass";
						}
					}
					if (ratesResult.R4_8)
					{
						if (WorksCompleted)
						{
							whqs.R4_8 = true;
							whqs.R4_8Class = "Pass";
						}
					}
					if (ratesResult.R4_9)
					{
						if (WorksCompleted)
						{
							whqs.R4_9 = true;
							whqs.R4_9Class = "Pass";
						}
					}
					if (ratesResult.R4_10)
					{
						if (WorksCompleted)
						{
							whqs.R4_10 = true;
							whqs.R4_10Class = "Pass";
						}
					}
					if (ratesResult.R4_11)
					{
						if (WorksCompleted)
						{
							whqs.R4_11 = true;
							whqs.R4_11Class = "Pass";
						}
					}
					if (ratesResult.R5_1)
					{
						if (WorksCompleted)
						{
							whqs.R5_1 = true;
							whqs.R5_1Class = "Pass";
						}
					}
					if (ratesResult.R6_1)
					{
						if (WorksCompleted)
						{
							whqs.R6_1 = true;
							whqs.R6_1Class = "Pass";
						}
					}
					if (ratesResult.R6_2)
					{
						if (WorksCompleted)
						{
							whqs.R6_2 = true;
							whqs.R6_2Class = "Pass";
						}
					}
					if (ratesResult.R6_3)
					{
						if (WorksCompleted)
						{
							whqs.R6_3 = true;
							whqs.R6_3Class = "Pass";
						}
					}
					if (ratesResult.R6_4)
					{
						if (WorksCompleted)
						{
							whqs.R6_4 = true;
							whqs.R6_4Class = "Pass";
						}
					}
					if (ratesResult.R6_5)
					{
						if (WorksCompleted)
						{
							whqs.R6_5 = true;
							whqs.R6_5Class = "Pass";
						}
					}
					if (ratesResult.R6_6)
					{
						if (WorksCompleted)
						{
							whqs.R6_6 = true;
							whqs.R6_6Class = "Pass";
						}
					}
					if (ratesResult.R6_7)
					{
						if (WorksCompleted)
						{
							whqs.R6_7 = true;
							whqs.R6_7Class = "Pass";
						}
					}
					if (ratesResult.R6_8)
					{
						if (WorksCompleted)
						{
							whqs.R6_8 = true;
							whqs.R6_8Class = "Pass";
						}
					}
					if (ratesResult.R7_1)
					{
						if (WorksCompleted)
						{
							whqs.R7_1 = true;
							whqs.R7_1Class = "Pass";
						}
					}
					if (ratesResult.R7_2)
					{
						if (WorksCompleted)
						{
							whqs.R7_2 = true;
							whqs.R7_2Class = "Pass";
						}
					}
					if (ratesResult.R7_3)
					{
						if (WorksCompleted)
						{
							whqs.R7_3 = true;
							whqs.R7_3Class = "Pass";
						}
					}
					if (ratesResult.R7_4)
					{
						if (WorksCompleted)
						{
							whqs.R7_4 = true;
							whqs.R7_4Class = "Pass";
						}
					}
					if (ratesResult.R7_5)
					{
						if (WorksCompleted)
						{
							whqs.R7_5 = true;
							whqs.R7_5Class = "Pass";
						}
					}
					if (ratesResult.R7_6)
					{
						if (WorksCompleted)
						{
							whqs.R7_6 = true;
							whqs.R7_6Class = "Pass";
						}
					}
					if (ratesResult.R7_7)
					{
						if (WorksCompleted)
						{
							whqs.R7_7 = true;
							whqs.R7_7Class = "Pass";
						}
					}
					if (ratesResult.R7_8)
					{
						if (WorksCompleted)
						{
							whqs.R7_8 = true;
							whqs.R7_8Class = "Pass";
						}
					}
					if (ratesResult.R7_9)
					{
						if (WorksCompleted)
						{
							whqs.R7_9 = true;
							whqs.R7_9Class = "Pass";
						}
					}
					// Passing false stops a failing SAP rating from forcing R3_1 and R3_2 back to
					// Fail, so works recorded here stand. Costs are also recalculated from the
					// updated checkboxes.
					whqs = CalculateWhqsAssessment(whqs, server, false);
					// Each property is saved on its own, so an exception partway through leaves
					// earlier properties already updated.
					whqsDao.UpdateWhqs(whqs, server);
				}
			}
		}

		/// <summary>
		/// Sets every attribute's Override flag from its stored cost: a failing attribute whose
		/// cost text differs from the table default is marked as overridden, and any other
		/// attribute is not. Running this before CalculateWHQSCosts makes the costing keep those
		/// stored costs instead of resetting them to defaults. Any error is rethrown, wrapped with
		/// a fixed message.
		/// </summary>
		public Whqs ExpandLifesurveyToLifespan(Whqs Whqs, SQLServer server)
		{
			try
			{
				WHQSCostDao costDao = new WHQSCostDao();
				// Read once here and passed to every lookup below.
				DataTable dt = server.GetDataTable("select * from [WHQS - COSTS]");

				Whqs.R1_1Override = GetOverrideByCost(Whqs.R1_1, Whqs.R1_1Cost, "R1_1", dt);
				Whqs.R1_2Override = GetOverrideByCost(Whqs.R1_2, Whqs.R1_2Cost, "R1_2", dt);
				Whqs.R1_3Override = GetOverrideByCost(Whqs.R1_3, Whqs.R1_3Cost, "R1_3", dt);
				Whqs.R1_4Override = GetOverrideByCost(Whqs.R1_4, Whqs.R1_4Cost, "R1_4", dt);
				Whqs.R1_5Override = GetOverrideByCost(Whqs.R1_5, Whqs.R1_5Cost, "R1_5", dt);
				Whqs.R1_6Override = GetOverrideByCost(Whqs.R1_6, Whqs.R1_6Cost, "R1_6", dt);
				Whqs.R1_7Override = GetOverrideByCost(Whqs.R1_7, Whqs.R1_7Cost, "R1_7", dt);
				Whqs.R1_8Override = GetOverrideByCost(Whqs.R1_8, Whqs.R1_8Cost, "R1_8", dt);
				Whqs.R1_9Override = GetOverrideByCost(Whqs.R1_9, Whqs.R1_9Cost, "R1_9", dt);
				Whqs.R1_10Override = GetOverrideByCost(Whqs.R1_10, Whqs.R1_10Cost, "R1_10", dt);

				Whqs.R2_1Override = GetOverrideByCost(Whqs.R2_1, Whqs.R2_1Cost, "R2_1", dt);
				Whqs.R2_2Override = GetOverrideByCost(Whqs.R2_2, Whqs.R2_2Cost, "R2_2", dt);
                Whqs.R2_3Override = GetOverrideByCost(Whqs.R2_3, Whqs.R2_3Cost, "R2_3", dt);
				Whqs.R2_4Override = GetOverrideByCost(Whqs.R2_4, Whqs.R2_4Cost, "R2_4", dt);
				Whqs.R2_5Override = GetOverrideByCost(Whqs.R2_5, Whqs.R2_5Cost, "R2_5", dt);
				Whqs.R2_6Override = GetOverrideByCost(Whqs.R2_6, Whqs.R2_6Cost, "R2_6", dt);
				Whqs.R2_7Override = GetOverrideByCost(Whqs.R2_7, Whqs.R2_7Cost, "R2_7", dt);
                // R2_7a, R2_16 and R3_10a are compared against the rows keyed "R2_7", "R2_15" and
                // "R3_10" respectively.
                Whqs.R2_7aOverride = GetOverrideByCost(Whqs.R2_7a, Whqs.R2_7aCost, "R2_7", dt);
                Whqs.R2_8Override = GetOverrideByCost(Whqs.R2_8, Whqs.R2_8Cost, "R2_8", dt);
				Whqs.R2_9Override = GetOverrideByCost(Whqs.R2_9, Whqs.R2_9Cost, "R2_9", dt);
				Whqs.R2_10Override = GetOverrideByCost(Whqs.R2_10, Whqs.R2_10Cost, "R2_10", dt);
				Whqs.R2_11Override = GetOverrideByCost(Whqs.R2_11, Whqs.R2_11Cost, "R2_11", dt);
				Whqs.R2_12Override = GetOverrideByCost(Whqs.R2_12, Whqs.R2_12Cost, "R2_12", dt);
				Whqs.R2_13Override = GetOverrideByCost(Whqs.R2_13, Whqs.R2_13Cost, "R2_13", dt);
				Whqs.R2_14Override = GetOverrideByCost(Whqs.R2_14, Whqs.R2_14Cost, "R2_14", dt);
				Whqs.R2_15Override = GetOverrideByCost(Whqs.R2_15, Whqs.R2_15Cost, "R2_15", dt);
				Whqs.R2_16Override = GetOverrideByCost(Whqs.R2_16, Whqs.R2_16Cost, "R2_15", dt);
				Whqs.R2_17Override = GetOverrideByCost(Whqs.R2_17, Whqs.R2_17Cost, "R2_17", dt);

				Whqs.R3_1Override = GetOverrideByCost(Whqs.R3_1, Whqs.R3_1Cost, "R3_1", dt);
				Whqs.R3_2Override = GetOverrideByCost(Whqs.R3_2, Whqs.R3_2Cost, "R3_2", dt);
				Whqs.R3_3Override = GetOverrideByCost(Whqs.R3_3, Whqs.R3_3Cost, "R3_3", dt);
				Whqs.R3_4Override = GetOverrideByCost(Whqs.R3_4, Whqs.R3_4Cost, "R3_4", dt);
				Whqs.R3_5Override = GetOverrideByCost(Whqs.R3_5, Whqs.R3_5Cost, "R3_5", dt);
				Whqs.R3_6Override = GetOverrideByCost(Whqs.R3_6, Whqs.R3_6Cost, "R3_6", dt);
				Whqs.R3_7Override = GetOverrideByCost(Whqs.R3_7, Whqs.R3_7Cost, "R3_7", dt);
				Whqs.R3_8Override = GetOverrideByCost(Whqs.R3_8, Whqs.R3_8Cost, "R3_8", dt);
				Whqs.R3_9Override = GetOverrideByCost(Whqs.R3_9, Whqs.R3_9Cost, "R3_9", dt);
				Whqs.R3_10Override = GetOverrideByCost(Whqs.R3_10, Whqs.R3_10Cost, "R3_10", dt);
                Whqs.R3_10aOverride = GetOverrideByCost(Whqs.R3_10a, Whqs.R3_10aCost, "R3_10", dt);

				Whqs.R4_1Override = GetOverrideByCost(Whqs.R4_1, Whqs.R4_1Cost, "R4_1", dt);
				Whqs.R4_2Override = GetOverrideByCost(Whqs.R4_2, Whqs.R4_2Cost, "R4_2", dt);
				Whqs.R4_3Override = GetOverrideByCost(Whqs.R4_3, Whqs.R4_3Cost, "R4_3", dt);
				Whqs.R4_4Override = GetOverrideByCost(Whqs.R4_4, Whqs.R4_4Cost, "R4_4", dt);
				Whqs.R4_5Override = GetOverrideByCost(Whqs.R4_5, Whqs.R4_5Cost, "R4_5", dt);
				Whqs.R4_6Override = GetOverrideByCost(Whqs.R4_6, Whqs.R4_6Cost, "R4_6", dt);
				Whqs.R4_7Override = GetOverrideByCost(Whqs.R4_7, Whqs.R4_7Cost, "R4_7", dt);
				Whqs.R4_8Override = GetOverrideByCost(Whqs.R4_8, Whqs.R4_8Cost, "R4_8", dt);
				Whqs.R4_9Override = GetOverrideByCost(Whqs.R4_9, Whqs.R4_9Cost, "R4_9", dt);
				Whqs.R4_10Override = GetOverrideByCost(Whqs.R4_10, Whqs.R4_10Cost, "R4_10", dt);
				Whqs.R4_11Override = GetOverrideByCost(Whqs.R4_11, Whqs.R4_11Cost, "R4_11", dt);

				Whqs.R5_1Override = GetOverrideByCost(Whqs.R5_1, Whqs.R5_1Cost, "R5_1", dt);

				Whqs.R6_1Override = GetOverrideByCost(Whqs.R6_1, Whqs.R6_1Cost, "R6_1", dt);
				Whqs.R6_2Override = GetOverrideByCost(Whqs.R6_2, Whqs.R6_2Cost, "R6_2", dt);
				Whqs.R6_3Override = GetOverrideByCost(Whqs.R6_3, Whqs.R6_3Cost, "R6_3", dt);
				Whqs.R6_4Override = GetOverrideByCost(Whqs.R6_4, Whqs.R6_4Cost, "R6_4", dt);
				Whqs.R6_5Override = GetOverrideByCost(Whqs.R6_5, Whqs.R6_5Cost, "R6_5", dt);
				Whqs.R6_6Override = GetOverrideByCost(Whqs.R6_6, Whqs.R6_6Cost, "R6_6", dt);
				Whqs.R6_7Override = GetOverrideByCost(Whqs.R6_7, Whqs.R6_7Cost, "R6_7", dt);
				Whqs.R6_8Override = GetOverrideByCost(Whqs.R6_8, Whqs.R6_8Cost, "R6_8", dt);

				Whqs.R7_1Override = GetOverrideByCost(Whqs.R7_1, Whqs.R7_1Cost, "R7_1", dt);
				Whqs.R7_2Override = GetOverrideByCost(Whqs.R7_2, Whqs.R7_2Cost, "R7_2", dt);
				Whqs.R7_3Override = GetOverrideByCost(Whqs.R7_3, Whqs.R7_3Cost, "R7_3", dt);
				Whqs.R7_4Override = GetOverrideByCost(Whqs.R7_4, Whqs.R7_4Cost, "R7_4", dt);
				Whqs.R7_5Override = GetOverrideByCost(Whqs.R7_5, Whqs.R7_5Cost, "R7_5", dt);
				Whqs.R7_6Override = GetOverrideByCost(Whqs.R7_6, Whqs.R7_6Cost, "R7_6", dt);
				Whqs.R7_7Override = GetOverrideByCost(Whqs.R7_7, Whqs.R7_7Cost, "R7_7", dt);
				Whqs.R7_8Override = GetOverrideByCost(Whqs.R7_8, Whqs.R7_8Cost, "R7_8", dt);
				Whqs.R7_9Override = GetOverrideByCost(Whqs.R7_9, Whqs.R7_9Cost, "R7_9", dt);

				return Whqs;
			}
			catch (Exception e)
			{
				// The caught exception, including the wrapped one from GetOverrideByCost, is kept
				// as InnerException.
				throw new Exception("Unable to complete Cost Override fields.", e);
			}
		}

		/// <summary>
		/// Reads one attribute's classification by field name without changing the record. When the
		/// Class text is empty, it returns one derived from the checkbox instead.
		/// </summary>
		public string GetFailureClassification(Whqs whqs, string CompliantFieldname)
		{
			// Type.GetField with a single name argument finds only public fields, so attributes
			// must be public fields, not properties. For an unknown name it returns null, and the
			// next line then throws.
			FieldInfo CompliantInfo = whqs.GetType().GetField(CompliantFieldname);
			object compliant = CompliantInfo.GetValue(whqs);
			FieldInfo ClassificationInfo = whqs.GetType().GetField(CompliantFieldname + "Class");
			string classification = ConvertAdapter.ToString(ClassificationInfo.GetValue(whqs));
			if (String.IsNullOrEmpty(classification))
				return CompliantToFailureClassification(compliant);
			else
				return classification;
		}

		/// <summary>
		/// Reconciles one attribute in place, treating a non-empty Class as the source of truth.
		/// Example: Class "AF - Cost" with an unchecked box turns the box Checked. An empty Class
		/// with an unchecked box sets Class to "Fail". The record needs public fields named
		/// CompliantFieldname and CompliantFieldname + "Class".
		/// </summary>
		public Whqs SetComplianceAndClassification (Whqs whqs, string CompliantFieldname)
		{
			FieldInfo CompliantInfo = whqs.GetType().GetField(CompliantFieldname);
			object compliant = CompliantInfo.GetValue(whqs);
			FieldInfo ClassificationInfo = whqs.GetType().GetField(CompliantFieldname + "Class");
			string classification = ConvertAdapter.ToString(ClassificationInfo.GetValue(whqs));
			if (String.IsNullOrEmpty(classification))
				ClassificationInfo.SetValue(whqs, CompliantToFailureClassification(compliant));
			else
				CompliantInfo.SetValue(whqs, FailureClassificationToCompliant(classification));
			return whqs;
		}
		
		/// <summary>
		/// Maps the three checkbox states to text: Checked to "Pass", Unchecked to "Fail", and
		/// anything else to "Not Applicable". FailureClassificationToCompliant maps these three
		/// texts back, so a reconciled value survives a round trip.
		/// </summary>
		public string CompliantToFailureClassification(object compliant)
		{
			switch (CheckBoxSetting.ToCheckState(compliant))
			{
				case CheckState.Checked:
					return "Pass";
				case CheckState.Unchecked:
					return "Fail";
				default:
					return "Not Applicable";
			}
		}

		/// <summary>
		/// Every "AF - " classification counts as compliant, so such attributes add nothing to the
		/// failure counts. Matching is exact and case-sensitive. Any other text, including "Not
		/// Applicable" or a variant spelling, becomes Indeterminate.
		/// </summary>
		public object FailureClassificationToCompliant(string classification)
		{
			switch (classification)
			{
				case "Pass":
					return CheckBoxSetting.FromCheckState(CheckState.Checked);
				case "Fail":
					return CheckBoxSetting.FromCheckState(CheckState.Unchecked);
				case "AF - Cost":
					return CheckBoxSetting.FromCheckState(CheckState.Checked);
				case "AF - Timing":
					return CheckBoxSetting.FromCheckState(CheckState.Checked);
				case "AF - Resident":
					return CheckBoxSetting.FromCheckState(CheckState.Checked);
				case "AF - Physical":
					return CheckBoxSetting.FromCheckState(CheckState.Checked);
				default:
					return CheckBoxSetting.FromCheckState(CheckState.Indeterminate);
			}
		}

		/// <summary>
		/// Returns true only when the attribute is failing and its stored cost text differs from
		/// the table default for fieldname. A passing or empty attribute returns false without
		/// reading the table.
		/// </summary>
		public bool GetOverrideByCost (object compliant, string cost, string fieldname, DataTable dt)
		{
			// Both tests go through ConvertAdapter: the value must render as non-empty text and
			// convert to false.
			if (!String.IsNullOrEmpty(ConvertAdapter.ToString(compliant))
				&& !ConvertAdapter.ToBoolean(compliant))
			{
				try
				{
					// Only the first matching row is read. If no row matches, indexing [0] throws,
					// and the error is rethrown wrapped.
					DataRow dr = dt.Select("AttributeFieldName ='" + fieldname + "'")[0];
					WHQSCostDao costDao = new WHQSCostDao();
					WHQSCost costResult = costDao.DataRowToWHQSCost(dr);
					// The comparison is on strings: the stored cost against the default converted
					// by ConvertAdapter.ToString. Example: a stored "1500.00" against a converted
					// default of "1500" gives true even though the amounts match.
					return cost != ConvertAdapter.ToString((object)costResult.Cost);
				}
				catch (Exception e)
				{
					throw new Exception("Unable to get override by default cost.", e);
				}
			}
			return false;
		}

		/// <summary>
		/// Chooses the cost text for one attribute. An empty compliant value gives "0". A failing
		/// attribute without override gets the table default, or "0" if no row matches. A failing
		/// attribute with override keeps oldCost, and a passing one gets "0". Example: failing with
		/// a row cost of 900 gives 900 as text; the same with Override true and oldCost "1200"
		/// gives "1200".
		/// </summary>
		public string SetCostByFieldname(object Compliant, string oldCost, bool Override, DataTable dt, string fieldName)
		{
			string cost = "0";
			// An empty compliant value skips both branches and keeps the initial "0".
			if (!String.IsNullOrEmpty(ConvertAdapter.ToString(Compliant)))
			{
				if (!ConvertAdapter.ToBoolean(Compliant) && !Override)
				{
					// If several rows share the name, the last one wins, because each pass
					// overwrites cost.
					foreach(DataRow dr in dt.Select("AttributeFieldName ='" + fieldName + "'"))
					{
						WHQSCostDao costDao = new WHQSCostDao();
						WHQSCost costResult = costDao.DataRowToWHQSCost(dr);
						cost = ConvertAdapter.ToString((object)costResult.Cost);
					}
				}
				// This branch handles the override case. The two branches need opposite Override
				// values, so they never both run and their order does not matter.
				if (!ConvertAdapter.ToBoolean(Compliant))
				{
					if (Override)
					{
						cost = oldCost;
					}
				}
			}
			return cost;

		}

		/// <summary>
		/// Packs the four fields of one attribute into a WHQSCriteria by reflection; UpdateCriteria
		/// writes such an object back. Every suffixed field must exist as a public field, or
		/// GetField returns null and the read throws.
		/// </summary>
		public WHQSCriteria SetCriteriaByFieldname(Whqs whqs, string CompliantFieldname)
		{
			FieldInfo CompliantInfo = whqs.GetType().GetField(CompliantFieldname);
			object compliant = CompliantInfo.GetValue(whqs);
			FieldInfo ClassificationInfo = whqs.GetType().GetField(CompliantFieldname + "Class");
			string classification = ConvertAdapter.ToString(ClassificationInfo.GetValue(whqs));
			FieldInfo CostInfo = whqs.GetType().GetField(CompliantFieldname + "Cost");
			string cost = ConvertAdapter.ToString(CostInfo.GetValue(whqs));
			FieldInfo OverrideInfo = whqs.GetType().GetField(CompliantFieldname + "Override");
			// A null override value is converted through ConvertAdapter, which gives a bool result.
			bool Override = ConvertAdapter.ToBoolean(OverrideInfo.GetValue(whqs));
			return new WHQSCriteria(CompliantFieldname, compliant, cost, Override, classification);
		}

		/// <summary>
		/// Writes all four criteria values back by reflection with no conversion, so each value
		/// must already suit its field's type, or FieldInfo.SetValue throws ArgumentException.
		/// Nothing is recalculated here, so counts and costs only reflect the change after
		/// CalculateWhqsAssessment runs again.
		/// </summary>
		public Whqs UpdateCriteria(Whqs whqs, WHQSCriteria WhqsCriteria)
		{
			FieldInfo CompliantInfo = whqs.GetType().GetField(WhqsCriteria.FieldName);
			CompliantInfo.SetValue(whqs, WhqsCriteria.Compliant);
			FieldInfo ClassificationInfo = whqs.GetType().GetField(WhqsCriteria.FieldName + "Class");
			ClassificationInfo.SetValue(whqs, WhqsCriteria.Classification);
			FieldInfo CostInfo = whqs.GetType().GetField(WhqsCriteria.FieldName + "Cost");
			CostInfo.SetValue(whqs, WhqsCriteria.Cost);
			FieldInfo OverrideInfo = whqs.GetType().GetField(WhqsCriteria.FieldName + "Override");
			OverrideInfo.SetValue(whqs, WhqsCriteria.Override);
			return whqs;
		}

		/// <summary>
		/// Holds one attribute's editable values apart from the record: field name, checkbox value,
		/// cost text, override flag and classification.
		/// </summary>
		public class WHQSCriteria
		{
			public string FieldName;
			public string Classification;
			public object Compliant;
			/// <summary>
			/// Cost starts as empty text rather than null when the parameterless constructor is
			/// used.
			/// </summary>
			public string Cost = "";
			public bool Override;

			public WHQSCriteria()
			{
			}

			/// <summary>
			/// The parameter order is name, compliant, cost, override, classification, which is the
			/// order SetCriteriaByFieldname passes them in.
			/// </summary>
			public WHQSCriteria(string Fieldname, object Compliant, string Cost, bool Override, string Classification)
			{
				this.Classification = Classification;
				this.Compliant = Compliant;
				this.Override = Override;
				this.Cost = Cost;
				this.FieldName = Fieldname;
			}

			/// <summary>
			/// Copies field by field and is used by Clone. Compliant is an object, so the copy
			/// holds the same reference.
			/// </summary>
			public WHQSCriteria(WHQSCriteria o)
			{
				this.FieldName = o.FieldName;
				this.Compliant = o.Compliant;
				this.Cost = o.Cost;
				this.Override = o.Override;
				this.Classification = o.Classification;
			}

			/// <summary>
			/// Returns the copy typed as object, so callers must cast it back.
			/// </summary>
			public object Clone()
			{
				return new WHQSCriteria(this);
			}

			public override int GetHashCode()
			{
				return base.GetHashCode ();
			}

			/// <summary>
			/// Two criteria are equal when all five fields match under Utilities.ObjectCompare. A
			/// null argument throws NullReferenceException instead of returning false. An argument
			/// of another type returns false through the caught cast exception.
			/// </summary>
			public override bool Equals(object obj)
			{
				if (obj == null)
				{
					throw new NullReferenceException("Object to be compared cannot be null");
				}

				WHQSCriteria o;
				try
				{
					o = (WHQSCriteria) obj;
				}
				catch (Exception)
				{ 
					return false;
				}

				if (!Utilities.ObjectCompare(this.FieldName, o.FieldName))
				{
					return false;
				}

				if (!Utilities.ObjectCompare(this.Compliant, o.Compliant))
				{
					return false;
				}

				if (!Utilities.ObjectCompare(this.Cost, o.Cost))
				{
					return false;
				}

				if (!Utilities.ObjectCompare(this.Override, o.Override))
				{
					return false;
				}

				if (!Utilities.ObjectCompare(this.Classification, o.Classification))
				{
					return false;
				}

				return true;
			}
		}
		/// <summary>
		/// Typed form of one row of the cost table, built by WHQSCostDao.DataRowToWHQSCost. The
		/// lookups in this class find a row by AttributeFieldName and use its Cost as the default
		/// price.
		/// </summary>
		public class WHQSCost
		{
			public int AttributeCode;
			public string Attribute = String.Empty;
			public string AttributeFieldName = String.Empty;
			public string CostFieldName = String.Empty;
			/// <summary>
			/// Default cost as a double. Callers convert it to text with ConvertAdapter.ToString
			/// before storing or comparing it.
			/// </summary>
			public double Cost;
			public string Description = String.Empty;
			public string Group = String.Empty;
			public short MenuOrder1;
			public short MenuOrder2;
			public string SubGroup = String.Empty;
			public string TotalCostFieldName = String.Empty;

			public WHQSCost()
			{
			}

			/// <summary>
			/// Copies all eleven fields; the strings are shared references.
			/// </summary>
			public WHQSCost(WHQSCost o)
			{
				Attribute = o.Attribute;
				AttributeCode = o.AttributeCode;
				AttributeFieldName = o.AttributeFieldName;
				Cost = o.Cost;
				CostFieldName = o.CostFieldName;
				Description = o.Description;
				Group = o.Group;
				MenuOrder1 = o.MenuOrder1;
				MenuOrder2 = o.MenuOrder2;
				SubGroup = o.SubGroup;
				TotalCostFieldName = o.TotalCostFieldName;
			}

			public object Clone()
			{
				return new WHQSCost(this);
			}

			/// <summary>
			/// Compares all eleven fields with exact equality, including Cost as a double, so costs
			/// that differ only in their last digits are unequal. A null argument throws
			/// NullReferenceException, and an argument of another type returns false through the
			/// caught cast.
			/// </summary>
			public override bool Equals(object obj)
			{
				if (obj == null)
				{
					throw new NullReferenceException("Object to be compared cannot be null");
				}

				WHQSCost o;
				try
				{
					o = (WHQSCost) obj;
				}
				catch (Exception)
				{ 
					return false;
				}

				if (Attribute != o.Attribute) return false;
				if (AttributeCode != o.AttributeCode) return false;
				if (AttributeFieldName != o.AttributeFieldName) return false;
				if (Cost != o.Cost) return false;
				if (CostFieldName != o.CostFieldName) return false;
				if (Description != o.Description) return false;
				if (Group != o.Group) return false;
				if (MenuOrder1 != o.MenuOrder1) return false;
				if (MenuOrder2 != o.MenuOrder2) return false;
				if (SubGroup != o.SubGroup) return false;
				if (TotalCostFieldName != o.TotalCostFieldName) return false;

				return true;
			}

			public override int GetHashCode()
			{
				return base.GetHashCode ();
			}
		}
	}
}
