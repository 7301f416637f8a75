/*
 * Maps rows from three RdSAP 2009 data tables and one improvements table to typed extra-field
 * objects, and writes those objects back with UPDATE statements keyed on PropertyCode. The four
 * To* methods each read a fixed set of named columns through Lifespan.Common.ConvertAdapter. The
 * two UpdateExtraFields overloads build SQL text by concatenation and run it through a
 * caller-supplied Lifespan.Common.SQLServer. The class holds no fields: the objects returned by
 * the To* methods are the types the overloads accept, and the property code ties them to rows.
 * Exceptions raised inside the overloads' try blocks are rethrown as DataAccessException carrying
 * the SQL text.
 */
namespace Lifespan.Data_Access_Objects
{
	// Classes

	public class RdSap2009ExtraFieldsDao
	{
		// Methods

		//. convert datarow to classes
		public RdSap2009DataExtraFields_1 ToRdSap2009DataExtraFields_1(System.Data.DataRow row)
		{
			// The object is created before the null check so that callers always get a non-null
			// instance, even when no row was found.
			RdSap2009DataExtraFields_1 rdSap2009DataExtraFields_1 = new RdSap2009DataExtraFields_1();

			// With a null row, the method returns the object with its default property values
			// rather than throwing, and no columns are read.
			if (row == null)
			    return rdSap2009DataExtraFields_1;

			// convert Data row to DataExtraFields_1 (991 1)
			rdSap2009DataExtraFields_1.TERrating = Lifespan.Common.ConvertAdapter.ToDouble(row["TERrating"]);
			// Columns are looked up by name, so the row's table must contain every column read
			// below. A missing column makes the DataRow indexer throw ArgumentException, and the
			// object is never returned.
			rdSap2009DataExtraFields_1.TERvalue = Lifespan.Common.ConvertAdapter.ToDouble(row["TERvalue"]);
            rdSap2009DataExtraFields_1.DERvalue = Lifespan.Common.ConvertAdapter.ToDouble(row["DERvalue"]);
			rdSap2009DataExtraFields_1.EIband = Lifespan.Common.ConvertAdapter.ToString(row["EIband"]);
			// The ratings and LELpercentage are read as Int16, while the values and emissions are
			// read as doubles. The matching update writes these columns back from the same
			// properties.
			rdSap2009DataExtraFields_1.EIrating = Lifespan.Common.ConvertAdapter.ToInt16(row["EIrating"]);
			rdSap2009DataExtraFields_1.EIvalue = Lifespan.Common.ConvertAdapter.ToDouble(row["EIvalue"]);
			rdSap2009DataExtraFields_1.SAPband = Lifespan.Common.ConvertAdapter.ToString(row["SAPband"]);
            rdSap2009DataExtraFields_1.SAPvalue = Lifespan.Common.ConvertAdapter.ToDouble(row["SAPvalue"]);
			rdSap2009DataExtraFields_1.CO2emissions = Lifespan.Common.ConvertAdapter.ToDouble(row["CO2emissions"]);
			rdSap2009DataExtraFields_1.SAPsystem = Lifespan.Common.ConvertAdapter.ToString(row["SAPsystem"]);
			// The boolean is written back through ConvertBooleanToBit in UpdateExtraFields, so the
			// column is treated as a bit on both the read path and the write path.
			rdSap2009DataExtraFields_1.BasementPresent = Lifespan.Common.ConvertAdapter.ToBoolean(row["BasementPresent"]);
			rdSap2009DataExtraFields_1.LELpercentage = Lifespan.Common.ConvertAdapter.ToInt16(row["LELpercentage"]);

            // The object is filled from one row only. For a property with several 991_1 rows, the
            // caller decides which row to pass.
            return rdSap2009DataExtraFields_1;
		}

        /// <summary>
        /// Reads the two basement floor insulation text columns of the 991_2 table. These are the
        /// only columns that the 991_2 update writes.
        /// </summary>
        public RdSap2009DataExtraFields_2 ToRdSap2009DataExtraFields_2(System.Data.DataRow row)
		{
			RdSap2009DataExtraFields_2 rdSap2009DataExtraFields_2 = new RdSap2009DataExtraFields_2();

			// Same null contract as the other To* methods: a null row yields a default object.
			if (row == null)
				return rdSap2009DataExtraFields_2;

			// convert Data row to DataExtraFields (991 2)
			rdSap2009DataExtraFields_2.BasementFloorInsulation = Lifespan.Common.ConvertAdapter.ToString(row["BasementFloorInsulation"]);
            rdSap2009DataExtraFields_2.BasementFloorInsulationEvidence = Lifespan.Common.ConvertAdapter.ToString(row["BasementFloorInsulationEvidence"]);
			
			return rdSap2009DataExtraFields_2;
		}

		/// <summary>
		/// Reads the largest group of columns, those of the 991_3 table, mixing doubles, Int16,
		/// Int32, booleans and strings according to each column.
		/// </summary>
		public RdSap2009DataExtraFields_3 ToRdSap2009DataExtraFields_3(System.Data.DataRow row)
		{
            RdSap2009DataExtraFields_3 rdSap2009DataExtraFields_3 = new RdSap2009DataExtraFields_3();

			if (row == null)
				return rdSap2009DataExtraFields_3;

			// convert Data row to DataExtraFields (991 3)
            rdSap2009DataExtraFields_3.BasementFloorArea = Lifespan.Common.ConvertAdapter.ToDouble(row["BasementFloorArea"]);
            rdSap2009DataExtraFields_3.BasementFloorHeight = Lifespan.Common.ConvertAdapter.ToDouble(row["BasementFloorHeight"]);
            rdSap2009DataExtraFields_3.BasementFloorPerimeter = Lifespan.Common.ConvertAdapter.ToDouble(row["BasementFloorPerimeter"]);
            // ConservatoryPresent and CommunityHeatingKnown are read here and written back as bits
            // by UpdateExtraFields.
            rdSap2009DataExtraFields_3.ConservatoryPresent = Lifespan.Common.ConvertAdapter.ToBoolean(row["ConservatoryPresent"]);
            rdSap2009DataExtraFields_3.CHPFraction = Lifespan.Common.ConvertAdapter.ToDouble(row["CHPFraction"]);
            rdSap2009DataExtraFields_3.PVpresent = Lifespan.Common.ConvertAdapter.ToBoolean(row["PVpresent"]);
            // PVpresent and PVpercentage are read here but do not appear in the 991_3 UPDATE
            // statement, so changes made to them on the object are not written by
            // UpdateExtraFields.
            rdSap2009DataExtraFields_3.PVpercentage = Lifespan.Common.ConvertAdapter.ToInt16(row["PVpercentage"]);
            rdSap2009DataExtraFields_3.ConsultantName = Lifespan.Common.ConvertAdapter.ToString(row["ConsultantName"]);
            rdSap2009DataExtraFields_3.DoubleGlazingInstalledExtension = Lifespan.Common.ConvertAdapter.ToString(row["DoubleGlazingInstalledExtension"]);
            rdSap2009DataExtraFields_3.DoubleGlazingPercentageExtension = Lifespan.Common.ConvertAdapter.ToInt16(row["DoubleGlazingPercentageExtension"]);
            rdSap2009DataExtraFields_3.ImmersionType = Lifespan.Common.ConvertAdapter.ToString(row["ImmersionType"]);
            rdSap2009DataExtraFields_3.WindowAreaExtension2 = Lifespan.Common.ConvertAdapter.ToString(row["WindowAreaExtension2"]);
            rdSap2009DataExtraFields_3.SurveyorName = Lifespan.Common.ConvertAdapter.ToString(row["SurveyorName"]);
            rdSap2009DataExtraFields_3.Telephone = Lifespan.Common.ConvertAdapter.ToString(row["Telephone"]);
            rdSap2009DataExtraFields_3.WindowAreaExtension = Lifespan.Common.ConvertAdapter.ToString(row["WindowAreaExtension"]);
            rdSap2009DataExtraFields_3.NoOfOpenFlues = Lifespan.Common.ConvertAdapter.ToInt16(row["NoOfOpenFlues"]);
            rdSap2009DataExtraFields_3.NoOfGasFires = Lifespan.Common.ConvertAdapter.ToInt16(row["NoOfGasFires"]);
            rdSap2009DataExtraFields_3.SolarHeatingCylinderSize = Lifespan.Common.ConvertAdapter.ToDouble(row["SolarHeatingCylinderSize"]);
            rdSap2009DataExtraFields_3.CommunityHeatingKnown = Lifespan.Common.ConvertAdapter.ToBoolean(row["CommunityHeatingKnown"]);
            rdSap2009DataExtraFields_3.DoubleGlazingPercentageExtension2 = Lifespan.Common.ConvertAdapter.ToInt16(row["DoubleGlazingPercentageExtension2"]);
            rdSap2009DataExtraFields_3.DoubleGlazingInstalledExtension2 = Lifespan.Common.ConvertAdapter.ToString(row["DoubleGlazingInstalledExtension2"]);
            rdSap2009DataExtraFields_3.DoubleGlazingAreaMain = Lifespan.Common.ConvertAdapter.ToDouble(row["DoubleGlazingAreaMain"]);
            rdSap2009DataExtraFields_3.SingleGlazingAreaMain = Lifespan.Common.ConvertAdapter.ToDouble(row["SingleGlazingAreaMain"]);
            rdSap2009DataExtraFields_3.DoubleGlazingAreaExtension = Lifespan.Common.ConvertAdapter.ToDouble(row["DoubleGlazingAreaExtension"]);
            rdSap2009DataExtraFields_3.SingleGlazingAreaExtension = Lifespan.Common.ConvertAdapter.ToDouble(row["SingleGlazingAreaExtension"]);
            rdSap2009DataExtraFields_3.SAPValueOld = Lifespan.Common.ConvertAdapter.ToDouble(row["SAPValueOld"]);
            rdSap2009DataExtraFields_3.EIValueOld = Lifespan.Common.ConvertAdapter.ToDouble(row["EIValueOld"]);
            // CloneType is the only Int32 column in this group; the other integer columns are read
            // as Int16.
            rdSap2009DataExtraFields_3.CloneType = Lifespan.Common.ConvertAdapter.ToInt32(row["CloneType"]);
            rdSap2009DataExtraFields_3.Comments = Lifespan.Common.ConvertAdapter.ToString(row["Comments"]);
            rdSap2009DataExtraFields_3.Updated = Lifespan.Common.ConvertAdapter.ToBoolean(row["Updated"]);
						
            return rdSap2009DataExtraFields_3;
		}

        /// <summary>
        /// Reads only the S_Potential_* columns of the improvements table. These are the same nine
        /// columns that the improvements overload of UpdateExtraFields writes.
        /// </summary>
        public RdSap2009ImprovementsExtraFields ToRdSap2009ImprovementsExtraFields(System.Data.DataRow row)
        {
            RdSap2009ImprovementsExtraFields rdSap2009ImprovementsExtraFields = new RdSap2009ImprovementsExtraFields();

            if (row == null)
                return rdSap2009ImprovementsExtraFields;

            // convert Data row to DataExtraFields (Improvements)
            rdSap2009ImprovementsExtraFields.S_Potential_SAPvalue = Lifespan.Common.ConvertAdapter.ToDouble(row["S_Potential_SAPvalue"]);
            // The potential ratings are read as Int32 here, unlike the Int16 EIrating of the data
            // table.
            rdSap2009ImprovementsExtraFields.S_Potential_SAPrating = Lifespan.Common.ConvertAdapter.ToInt32(row["S_Potential_SAPrating"]);
            rdSap2009ImprovementsExtraFields.S_Potential_SAPband = Lifespan.Common.ConvertAdapter.ToString(row["S_Potential_SAPband"]);
            rdSap2009ImprovementsExtraFields.S_Potential_EIvalue = Lifespan.Common.ConvertAdapter.ToDouble(row["S_Potential_EIvalue"]);
            rdSap2009ImprovementsExtraFields.S_Potential_EIrating = Lifespan.Common.ConvertAdapter.ToInt32(row["S_Potential_EIrating"]);
            rdSap2009ImprovementsExtraFields.S_Potential_EIband = Lifespan.Common.ConvertAdapter.ToString(row["S_Potential_EIband"]);
            rdSap2009ImprovementsExtraFields.S_Potential_CO2emissions = Lifespan.Common.ConvertAdapter.ToDouble(row["S_Potential_CO2emissions"]);
            rdSap2009ImprovementsExtraFields.S_Potential_EnergyCost = Lifespan.Common.ConvertAdapter.ToDouble(row["S_Potential_EnergyCost"]);
            rdSap2009ImprovementsExtraFields.S_Potential_PrimaryEnergy = Lifespan.Common.ConvertAdapter.ToDouble(row["S_Potential_PrimaryEnergy"]);

            return rdSap2009ImprovementsExtraFields;
        }

        // update data extra fields
        public void UpdateExtraFields(RdSap2009DataExtraFields_1 extrafields_1, RdSap2009DataExtraFields_2 extrafields_2, RdSap2009DataExtraFields_3 extrafields_3, long propertyCode, Lifespan.Common.SQLServer server)
		{
			// strSQL starts empty and is reassigned before each statement, so the catch always
			// reports the statement being built or run when the error occurred.
			string strSQL = string.Empty;
			
			// The try covers both building and executing all three statements. For example, a null
			// extrafields_1 throws while the 991_1 text is being appended, and it is wrapped with
			// the partial text "update [991 RdSAP2009-P_Data_RDSAP_991_1] ".
			try
			{
				// update extra fields in [991 RdSAP2009-P_Data_RDSAP_991_1]
				strSQL = "update [991 RdSAP2009-P_Data_RDSAP_991_1] ";
                // Numeric properties are appended with their default string conversion. For
                // example, an EIrating of 72 becomes ", [EIrating] = 72".
                strSQL += "set [TERrating] = " + extrafields_1.TERrating;
                strSQL += ", [TERvalue] = " + extrafields_1.TERvalue;
                strSQL += ", [DERvalue] = " + extrafields_1.DERvalue;
				// String values pass through SafeSqlLiteral and are wrapped in single quotes,
				// because they are placed inline as SQL string literals.
				strSQL += ", [EIband] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_1.EIband) + "'";
				strSQL += ", [EIrating] = " + extrafields_1.EIrating;
				strSQL += ", [EIvalue] = " + extrafields_1.EIvalue;
				strSQL += ", [SAPband] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_1.SAPband) + "'";
                strSQL += ", [SAPvalue] = " + extrafields_1.SAPvalue;
                strSQL += ", [CO2emissions] = " + extrafields_1.CO2emissions;
				strSQL += ", [SAPsystem] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_1.SAPsystem) + "'";
                // Booleans go through ConvertBooleanToBit instead of being concatenated directly,
                // so the SQL gets the helper's bit form rather than the text of bool.ToString.
                strSQL += ", [BasementPresent] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(extrafields_1.BasementPresent);
				strSQL += ", [LELpercentage] = " + extrafields_1.LELpercentage;
				// Every row whose PropertyCode matches is updated. With propertyCode 1234 the
				// clause reads " where [PropertyCode] = 1234". If no row matches, the statement
				// changes nothing and no error is raised here.
				strSQL += " where [PropertyCode] = " + propertyCode;
				strSQL += ";";

				// The three statements are separate Execute calls in this order. If one throws,
				// the statements after it are not attempted.
				server.Execute(strSQL);


                // update extra fields in [991 RdSAP2009-P_Data_RDSAP_991_2]
				strSQL = "update [991 RdSAP2009-P_Data_RDSAP_991_2] ";
                // Only the two insulation text columns are set in 991_2, both as quoted literals.
                strSQL += "set [BasementFloorInsulation] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_2.BasementFloorInsulation) + "'";
                strSQL += ", [BasementFloorInsulationEvidence] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_2.BasementFloorInsulationEvidence) + "'";
				strSQL += " where [PropertyCode] = " + propertyCode;
				strSQL += ";";
			
				// Runs after the 991_1 update has already executed, so a failure here leaves the
				// earlier call's work to whatever Execute did with it.
				server.Execute(strSQL);

                // update extra fields in [991 RdSAP2009-P_Data_RDSAP_991_3]
                strSQL = "update [991 RdSAP2009-P_Data_RDSAP_991_3] ";
                // The 991_3 statement writes every column read by ToRdSap2009DataExtraFields_3
                // except PVpresent and PVpercentage.
                strSQL += "set [BasementFloorArea] = " + extrafields_3.BasementFloorArea;
                strSQL += ", [BasementFloorHeight] = " + extrafields_3.BasementFloorHeight;
                strSQL += ", [BasementFloorPerimeter] = " + extrafields_3.BasementFloorPerimeter;
                // The three booleans in this statement (ConservatoryPresent,
                // CommunityHeatingKnown, Updated) use the same bit conversion as BasementPresent.
                strSQL += ", [ConservatoryPresent] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(extrafields_3.ConservatoryPresent);
                strSQL += ", [CHPFraction] = " + extrafields_3.CHPFraction;
                strSQL += ", [ConsultantName] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.ConsultantName) + "'";
                strSQL += ", [DoubleGlazingInstalledExtension] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.DoubleGlazingInstalledExtension) + "'";
                strSQL += ", [DoubleGlazingPercentageExtension] = " + extrafields_3.DoubleGlazingPercentageExtension;
                strSQL += ", [ImmersionType] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.ImmersionType) + "'";
                strSQL += ", [WindowAreaExtension2] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.WindowAreaExtension2) + "'";
                strSQL += ", [SurveyorName] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.SurveyorName) + "'";
                strSQL += ", [Telephone] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.Telephone) + "'";
                strSQL += ", [WindowAreaExtension] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.WindowAreaExtension) + "'";
                strSQL += ", [NoOfOpenFlues] = " + extrafields_3.NoOfOpenFlues;
                strSQL += ", [NoOfGasFires] = " + extrafields_3.NoOfGasFires;
                strSQL += ", [SolarHeatingCylinderSize] = " + extrafields_3.SolarHeatingCylinderSize;
                strSQL += ", [CommunityHeatingKnown] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(extrafields_3.CommunityHeatingKnown);
                strSQL += ", [DoubleGlazingPercentageExtension2] = " + extrafields_3.DoubleGlazingPercentageExtension2;
                strSQL += ", [DoubleGlazingInstalledExtension2] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.DoubleGlazingInstalledExtension2) + "'";
                strSQL += ", [DoubleGlazingAreaMain] = " + extrafields_3.DoubleGlazingAreaMain;
                strSQL += ", [SingleGlazingAreaMain] = " + extrafields_3.SingleGlazingAreaMain;
                strSQL += ", [DoubleGlazingAreaExtension] = " + extrafields_3.DoubleGlazingAreaExtension;
                strSQL += ", [SingleGlazingAreaExtension] = " + extrafields_3.SingleGlazingAreaExtension;
                strSQL += ", [SAPValueOld] = " + extrafields_3.SAPValueOld;
                strSQL += ", [EIValueOld] = " + extrafields_3.EIValueOld;
                strSQL += ", [CloneType] = " + extrafields_3.CloneType;
                strSQL += ", [Comments] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields_3.Comments) + "'";
                strSQL += ", [Updated] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(extrafields_3.Updated);
                strSQL += " where [PropertyCode] = " + propertyCode;
                strSQL += ";";

                // Last of the three executions. Reaching the end of the try means all three calls
                // returned without throwing.
                server.Execute(strSQL);
			}

			catch(System.Exception ex)
			{
				// The wrapped exception carries the SQL text current at the time of failure, which
				// identifies which of the three tables was involved.
				throw new Lifespan.Common.DataAccessException(strSQL, ex);
			}
		}

        /// <summary>
        /// Writes the nine S_Potential_* values of the improvements object to every improvements
        /// row with the given PropertyCode, as a single statement.
        /// </summary>
        public void UpdateExtraFields(RdSap2009ImprovementsExtraFields extrafields, long propertyCode, Lifespan.Common.SQLServer server)
        {
            // the improvements tables contains different classes of extra fields
            // class 1: S_Potential_* are provided by the improvements
            // class 2: S_SAP_* are provided by the data
            // class 3: A lot of other useful infomation is contained within these records (energy costs for potentials)
            
            // this code will only update class 1 tables
            // class 2 S_SAP_* tables require an update of the data tables, as we rely on the data 
            // tables in the reports. Entering them seperately means the values will be the same in
            // reports, but different when using the database directly - Improvements will be incorrect
            // class 3 S_Potential_* tables provide more direct costings for ratings etc, then continue
            // to point to the data only tables for any others
            string strSQL = "update [991 RdSAP2009-P_Improvements_RDSAP] ";
            // The same concatenation rules apply here as in the data overload: numbers are
            // appended as text, and band strings are quoted after passing through SafeSqlLiteral.
            strSQL += "set [S_Potential_SAPvalue] = " + extrafields.S_Potential_SAPvalue;
            strSQL += ", [S_Potential_SAPrating] = " + extrafields.S_Potential_SAPrating;
            strSQL += ", [S_Potential_SAPband] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields.S_Potential_SAPband) + "'";
            strSQL += ", [S_Potential_EIvalue] = " + extrafields.S_Potential_EIvalue;
            strSQL += ", [S_Potential_EIrating] = " + extrafields.S_Potential_EIrating;
            strSQL += ", [S_Potential_EIband] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(extrafields.S_Potential_EIband) + "'";
            strSQL += ", [S_Potential_CO2emissions] = " + extrafields.S_Potential_CO2emissions;
            strSQL += ", [S_Potential_EnergyCost] = " + extrafields.S_Potential_EnergyCost;
            strSQL += ", [S_Potential_PrimaryEnergy] = " + extrafields.S_Potential_PrimaryEnergy;
            // Unlike the data overload, the statement is built outside the try, so a null
            // extrafields throws an unwrapped NullReferenceException here rather than a
            // DataAccessException.
            strSQL += " where [PropertyCode] = " + propertyCode;
            strSQL += ";";

            // Only the Execute call is wrapped, so the try covers database errors for the fully
            // built statement.
            try
            {
                server.Execute(strSQL);
            }

            catch (System.Exception ex)
            {
                // The full statement text is passed to DataAccessException together with the
                // original exception as its cause.
                throw new Lifespan.Common.DataAccessException(strSQL, ex);
            }
        }
	}
}
