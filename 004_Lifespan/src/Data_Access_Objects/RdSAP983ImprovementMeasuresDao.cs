/*
 * Moves one improvement-measures record per property between the table [983 RdSAP2005-Surveys -
 * Energy Survey - Improvement Measures] and an RdSAP983ImprovementMeasures object, with one method
 * each to read, insert, update and delete. Each method builds a complete SQL statement as text,
 * hands it to the SQLServer object the caller passes in, and rethrows any exception as a
 * DataAccessException built from that text and the caught exception. Select and Delete find rows
 * by PropertyCode alone, Update matches on the object's PropertyCode, and Create writes every
 * column except EnergyCode. The class keeps no state, so the methods need no call order and one
 * instance can serve any number of servers. The long field list appears in the select list, the
 * mapping in Select, the insert columns and values, and the update set list, and all of them have
 * to change together.
 */
using System;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using System.Data.SqlClient;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Has no fields, so an instance holds nothing between calls. Every method takes the SQLServer
    /// to run against as its last argument rather than keeping a connection, which lets the same
    /// instance be used against different servers one call after another.
    /// </summary>
    public class RdSAP983ImprovementMeasuresDao
    {
		/// <summary>
		/// Empty constructor: there is nothing to set up, so creating an instance never touches the
		/// database and cannot fail.
		/// </summary>
		public RdSAP983ImprovementMeasuresDao()
		{
			
		}
		//Select
		public RdSAP983ImprovementMeasures SelectRdSAP982ImprovementMeasures( int PropertyCode, SQLServer server ) 
		{
			// Names every column explicitly, EnergyCode first, and appends the int argument as a
			// bare number. For PropertyCode 4210 the text ends "where [PropertyCode] = 4210;". It
			// is declared before the try so the catch can pass it on. Only groups A, B and Q have
			// an Affects column in this list, and the reads below follow that exactly. Any column
			// read below but absent from this list makes the DataRow lookup by name throw at run
			// time, so reads and this list must be kept in step.
			var strSQL = "select "
				+ "[EnergyCode],[PropertyCode],[A_RecNumber],[A_SAPvalue],[A_EIvalue],[A_SAPrating],[A_EIrating],[A_SAPband],[A_EIband],[A_CostSaving],[A_SAPchange],[A_EIchange],[A_Selected],[A_Status],[A_Cancelled],[A_Affects],[B_RecNumber],[B_SAPvalue],[B_EIvalue],[B_SAPrating],[B_EIrating],[B_SAPband],[B_EIband],[B_CostSaving],[B_SAPchange],[B_EIchange],[B_Selected],[B_Status],[B_Cancelled],[B_Affects],[C_RecNumber],[C_SAPvalue],[C_EIvalue],[C_SAPrating],[C_EIrating],[C_SAPband],[C_EIband],[C_CostSaving],[C_SAPchange],[C_EIchange],[C_Selected],[C_Status],[C_Cancelled],[D_RecNumber],[D_SAPvalue],[D_EIvalue],[D_SAPrating],[D_EIrating],[D_SAPband],[D_EIband],[D_CostSaving],[D_SAPchange],[D_EIchange],[D_Selected],[D_Status],[D_Cancelled],[E_RecNumber],[E_SAPvalue],[E_EIvalue],[E_SAPrating],[E_EIrating],[E_SAPband],[E_EIband],[E_CostSaving],[E_SAPchange],[E_EIchange],[E_Selected],[E_Status],[E_Cancelled],[F_RecNumber],[F_SAPvalue],[F_EIvalue],[F_SAPrating],[F_EIrating],[F_SAPband],[F_EIband],[F_CostSaving],[F_SAPchange],[F_EIchange],[F_Selected],[F_Status],[F_Cancelled],[G_RecNumber],[G_SAPvalue],[G_EIvalue],[G_SAPrating],[G_EIrating],[G_SAPband],[G_EIband],[G_CostSaving],[G_SAPchange],[G_EIchange],[G_Selected],[G_Status],[G_Cancelled],[H_RecNumber],[H_SAPvalue],[H_EIvalue],[H_SAPrating],[H_EIrating],[H_SAPband],[H_EIband],[H_CostSaving],[H_SAPchange],[H_EIchange],[H_Selected],[H_Status],[H_Cancelled],[I_RecNumber],[I_SAPvalue],[I_EIvalue],[I_SAPrating],[I_EIrating],[I_SAPband],[I_EIband],[I_CostSaving],[I_SAPchange],[I_EIchange],[I_Selected],[I_Status],[I_Cancelled],[J_RecNumber],[J_SAPvalue],[J_EIvalue],[J_SAPrating],[J_EIrating],[J_SAPband],[J_EIband],[J_CostSaving],[J_SAPchange],[J_EIchange],[J_Selected],[J_Status],[J_Cancelled],[K_RecNumber],[K_SAPvalue],[K_EIvalue],[K_SAPrating],[K_EIrating],[K_SAPband],[K_EIband],[K_CostSaving],[K_SAPchange],[K_EIchange],[K_Selected],[K_Status],[K_Cancelled],[L_RecNumber],[L_SAPvalue],[L_EIvalue],[L_SAPrating],[L_EIrating],[L_SAPband],[L_EIband],[L_CostSaving],[L_SAPchange],[L_EIchange],[L_Selected],[L_Status],[L_Cancelled],[M_RecNumber],[M_SAPvalue],[M_EIvalue],[M_SAPrating],[M_EIrating],[M_SAPband],[M_EIband],[M_CostSaving],[M_SAPchange],[M_EIchange],[M_Selected],[M_Status],[M_Cancelled],[N_RecNumber],[N_SAPvalue],[N_EIvalue],[N_SAPrating],[N_EIrating],[N_SAPband],[N_EIband],[N_CostSaving],[N_SAPchange],[N_EIchange],[N_Selected],[N_Status],[N_Cancelled],[O_RecNumber],[O_SAPvalue],[O_EIvalue],[O_SAPrating],[O_EIrating],[O_SAPband],[O_EIband],[O_CostSaving],[O_SAPchange],[O_EIchange],[O_Selected],[O_Status],[O_Cancelled],[P_RecNumber],[P_SAPvalue],[P_EIvalue],[P_SAPrating],[P_EIrating],[P_SAPband],[P_EIband],[P_CostSaving],[P_SAPchange],[P_EIchange],[P_Selected],[P_Status],[P_Cancelled],[Q_RecNumber],[Q_SAPvalue],[Q_EIvalue],[Q_SAPrating],[Q_EIrating],[Q_SAPband],[Q_EIband],[Q_CostSaving],[Q_SAPchange],[Q_EIchange],[Q_Selected],[Q_Status],[Q_Cancelled],[Q_Affects],[R_RecNumber],[R_SAPvalue],[R_EIvalue],[R_SAPrating],[R_EIrating],[R_SAPband],[R_EIband],[R_CostSaving],[R_SAPchange],[R_EIchange],[R_Selected],[R_Status],[R_Cancelled],[S_RecNumber],[S_SAPvalue],[S_EIvalue],[S_SAPrating],[S_EIrating],[S_SAPband],[S_EIband],[S_CostSaving],[S_SAPchange],[S_EIchange],[S_Selected],[S_Status],[S_Cancelled],[T_RecNumber],[T_SAPvalue],[T_EIvalue],[T_SAPrating],[T_EIrating],[T_SAPband],[T_EIband],[T_CostSaving],[T_SAPchange],[T_EIchange],[T_Selected],[T_Status],[T_Cancelled],[U_RecNumber],[U_SAPvalue],[U_EIvalue],[U_SAPrating],[U_EIrating],[U_SAPband],[U_EIband],[U_CostSaving],[U_SAPchange],[U_EIchange],[U_Selected],[U_Status],[U_Cancelled],[Current_SAPrating],[Current_SAPband],[Current_EIrating],[Current_EIband],[Potential_SAPrating],[Potential_SAPband],[Potential_EIrating],[Potential_EIband],[Enhanced_SAPrating],[Enhanced_SAPband],[Enhanced_EIrating],[Enhanced_EIband],[Current_SAPvalue],[Potential_SAPvalue],[Enhanced_SAPvalue],[Current_EIvalue],[Potential_EIvalue],[Enhanced_EIvalue],[V_RecNumber],[V_SAPvalue],[V_EIvalue],[V_SAPrating],[V_EIrating],[V_SAPband],[V_EIband],[V_CostSaving],[V_SAPchange],[V_EIchange],[V_Selected],[V_Status],[V_Cancelled],[S_Potential_SAPvalue],[S_Potential_SAPrating],[S_Potential_SAPband],[S_Potential_EIvalue],[S_Potential_EIrating],[S_Potential_EIband]" +
				" from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] " + "where [PropertyCode] = " + PropertyCode + ";";
		
			// The try covers the query and the whole mapping. A failure in GetDataRow, a column
			// name the result does not contain, and a value ConvertAdapter rejects therefore all
			// surface the same way, as a DataAccessException built from strSQL and the caught
			// exception.
			try
			{
				// Only the single row that GetDataRow hands back is read. If more than one row
				// shares the PropertyCode, which one is used is decided by GetDataRow, not by this
				// method.
				var dataRow = server.GetDataRow(strSQL);

				// A null row is the no-record case and becomes a null result rather than an
				// exception, so every caller has to test the return value before reading fields
				// from it.
				if (dataRow == null)
					return null;

				// The object is created only once a row is known to exist, and it is returned only
				// after every assignment below has run. A caller therefore never receives a partly
				// filled object: if any conversion throws, control goes to the catch and nothing
				// is returned.
				var rdsap982 = new RdSAP983ImprovementMeasures();
				
				// EnergyCode and PropertyCode are both read as 64-bit values, wider than this
				// method's int parameter. A record whose PropertyCode lies outside int range can
				// be inserted, updated and deleted by the other methods, but it cannot be
				// requested through this method's argument.
				rdsap982.EnergyCode = ConvertAdapter.ToInt64(dataRow["EnergyCode"]);
				// PropertyCode is taken from the row rather than copied from the argument, so the
				// result carries exactly what the table holds for the matched row.
				rdsap982.PropertyCode = ConvertAdapter.ToInt64(dataRow["PropertyCode"]);
				rdsap982.A_RecNumber = ConvertAdapter.ToInt32(dataRow["A_RecNumber"]);
				// SAPvalue is held as a Double, while SAPrating two lines down is an Int32. The
				// exact figure and the whole-number rating are stored separately, and nothing in
				// this class computes one from the other, so a caller that changes one has to keep
				// the other consistent.
				rdsap982.A_SAPvalue = ConvertAdapter.ToDouble(dataRow["A_SAPvalue"]);
				// The EI value sits beside the SAP value in every group, SAP first. The same
				// SAP-then-EI pairing holds in the select list, the insert and the update, which
				// keeps the four lists easy to compare line by line.
				rdsap982.A_EIvalue = ConvertAdapter.ToDouble(dataRow["A_EIvalue"]);
				// The rating is read as Int32, so the object never holds a fraction here even
				// where the SAP value beside it does. Create and Update write it back unquoted as
				// a plain number.
				rdsap982.A_SAPrating = ConvertAdapter.ToInt32(dataRow["A_SAPrating"]);
				rdsap982.A_EIrating = ConvertAdapter.ToInt32(dataRow["A_EIrating"]);
				// Bands are read as text and later written back between single quotes after
				// SqlHelpers.SafeSqlLiteral, so they travel as strings on both the read and the
				// write path. Their content is not checked against the ratings anywhere in this
				// class.
				rdsap982.A_SAPband = ConvertAdapter.ToString(dataRow["A_SAPband"]);
				rdsap982.A_EIband = ConvertAdapter.ToString(dataRow["A_EIband"]);
				// CostSaving is read through ToInt32 and later written back as a bare, unquoted
				// number, so on the object it is always a whole number, held in the same integer
				// type as the record number and ratings.
				rdsap982.A_CostSaving = ConvertAdapter.ToInt32(dataRow["A_CostSaving"]);
				// SAPchange and EIchange are Doubles like the values beside them. This class does
				// not derive them from any before-and-after pair; they are stored and returned
				// exactly as given.
				rdsap982.A_SAPchange = ConvertAdapter.ToDouble(dataRow["A_SAPchange"]);
				rdsap982.A_EIchange = ConvertAdapter.ToDouble(dataRow["A_EIchange"]);
				// Selected is the only Boolean in each group. Create and Update send it back
				// through SqlHelpers.ConvertBooleanToBit rather than concatenating the bool
				// directly, so its write path differs from every other field in the group.
				rdsap982.A_Selected = ConvertAdapter.ToBoolean(dataRow["A_Selected"]);
				// Status is free text on both sides: it is read through ToString and written back
				// quoted, with no check against a fixed set of values in this class.
				rdsap982.A_Status = ConvertAdapter.ToString(dataRow["A_Status"]);
				// Cancelled is read as a String, not a Boolean, and Create and Update write it
				// back quoted. Its read and write stay text on both sides, so changing it to a
				// flag would mean changing all four statements together.
				rdsap982.A_Cancelled = ConvertAdapter.ToString(dataRow["A_Cancelled"]);
				// Affects exists only for groups A, B and Q. The other groups have no such column
				// in the select list, the insert or the update, so a read added for another letter
				// would throw at the name lookup unless the column is also added to all three
				// statements.
				rdsap982.A_Affects = ConvertAdapter.ToString(dataRow["A_Affects"]);
				// Group B repeats group A field for field, Affects included. Any change to how one
				// group is converted, such as a different numeric type, has to be repeated here
				// and in every other group, or the groups drift apart.
				rdsap982.B_RecNumber = ConvertAdapter.ToInt32(dataRow["B_RecNumber"]);
				rdsap982.B_SAPvalue = ConvertAdapter.ToDouble(dataRow["B_SAPvalue"]);
				rdsap982.B_EIvalue = ConvertAdapter.ToDouble(dataRow["B_EIvalue"]);
				rdsap982.B_SAPrating = ConvertAdapter.ToInt32(dataRow["B_SAPrating"]);
				rdsap982.B_EIrating = ConvertAdapter.ToInt32(dataRow["B_EIrating"]);
				rdsap982.B_SAPband = ConvertAdapter.ToString(dataRow["B_SAPband"]);
				rdsap982.B_EIband = ConvertAdapter.ToString(dataRow["B_EIband"]);
				rdsap982.B_CostSaving = ConvertAdapter.ToInt32(dataRow["B_CostSaving"]);
				rdsap982.B_SAPchange = ConvertAdapter.ToDouble(dataRow["B_SAPchange"]);
				rdsap982.B_EIchange = ConvertAdapter.ToDouble(dataRow["B_EIchange"]);
				rdsap982.B_Selected = ConvertAdapter.ToBoolean(dataRow["B_Selected"]);
				rdsap982.B_Status = ConvertAdapter.ToString(dataRow["B_Status"]);
				rdsap982.B_Cancelled = ConvertAdapter.ToString(dataRow["B_Cancelled"]);
				// B_Affects closes group B. The next group has no Affects field, so code elsewhere
				// that walks over the groups cannot assume every letter carries one.
				rdsap982.B_Affects = ConvertAdapter.ToString(dataRow["B_Affects"]);
				// Group C opens the run of groups with no Affects column, which lasts through P.
				// Each of these groups ends at Cancelled, with thirteen columns: number, two
				// values, two ratings, two bands, cost saving, two changes, selected, status and
				// cancelled.
				rdsap982.C_RecNumber = ConvertAdapter.ToInt32(dataRow["C_RecNumber"]);
				rdsap982.C_SAPvalue = ConvertAdapter.ToDouble(dataRow["C_SAPvalue"]);
				rdsap982.C_EIvalue = ConvertAdapter.ToDouble(dataRow["C_EIvalue"]);
				rdsap982.C_SAPrating = ConvertAdapter.ToInt32(dataRow["C_SAPrating"]);
				rdsap982.C_EIrating = ConvertAdapter.ToInt32(dataRow["C_EIrating"]);
				rdsap982.C_SAPband = ConvertAdapter.ToString(dataRow["C_SAPband"]);
				rdsap982.C_EIband = ConvertAdapter.ToString(dataRow["C_EIband"]);
				rdsap982.C_CostSaving = ConvertAdapter.ToInt32(dataRow["C_CostSaving"]);
				rdsap982.C_SAPchange = ConvertAdapter.ToDouble(dataRow["C_SAPchange"]);
				rdsap982.C_EIchange = ConvertAdapter.ToDouble(dataRow["C_EIchange"]);
				rdsap982.C_Selected = ConvertAdapter.ToBoolean(dataRow["C_Selected"]);
				rdsap982.C_Status = ConvertAdapter.ToString(dataRow["C_Status"]);
				rdsap982.C_Cancelled = ConvertAdapter.ToString(dataRow["C_Cancelled"]);
				// Group D follows the C layout. Its record number goes through ToInt32 like every
				// group's, so the object field is a 32-bit integer regardless of how wide the
				// column is in the table.
				rdsap982.D_RecNumber = ConvertAdapter.ToInt32(dataRow["D_RecNumber"]);
				rdsap982.D_SAPvalue = ConvertAdapter.ToDouble(dataRow["D_SAPvalue"]);
				rdsap982.D_EIvalue = ConvertAdapter.ToDouble(dataRow["D_EIvalue"]);
				rdsap982.D_SAPrating = ConvertAdapter.ToInt32(dataRow["D_SAPrating"]);
				rdsap982.D_EIrating = ConvertAdapter.ToInt32(dataRow["D_EIrating"]);
				rdsap982.D_SAPband = ConvertAdapter.ToString(dataRow["D_SAPband"]);
				rdsap982.D_EIband = ConvertAdapter.ToString(dataRow["D_EIband"]);
				rdsap982.D_CostSaving = ConvertAdapter.ToInt32(dataRow["D_CostSaving"]);
				rdsap982.D_SAPchange = ConvertAdapter.ToDouble(dataRow["D_SAPchange"]);
				rdsap982.D_EIchange = ConvertAdapter.ToDouble(dataRow["D_EIchange"]);
				rdsap982.D_Selected = ConvertAdapter.ToBoolean(dataRow["D_Selected"]);
				rdsap982.D_Status = ConvertAdapter.ToString(dataRow["D_Status"]);
				rdsap982.D_Cancelled = ConvertAdapter.ToString(dataRow["D_Cancelled"]);
				// Group E is read in the order the select list names its columns. That order is
				// not needed for lookup by name, but it keeps the block easy to check against the
				// select list, the insert and the update.
				rdsap982.E_RecNumber = ConvertAdapter.ToInt32(dataRow["E_RecNumber"]);
				rdsap982.E_SAPvalue = ConvertAdapter.ToDouble(dataRow["E_SAPvalue"]);
				rdsap982.E_EIvalue = ConvertAdapter.ToDouble(dataRow["E_EIvalue"]);
				rdsap982.E_SAPrating = ConvertAdapter.ToInt32(dataRow["E_SAPrating"]);
				rdsap982.E_EIrating = ConvertAdapter.ToInt32(dataRow["E_EIrating"]);
				rdsap982.E_SAPband = ConvertAdapter.ToString(dataRow["E_SAPband"]);
				rdsap982.E_EIband = ConvertAdapter.ToString(dataRow["E_EIband"]);
				rdsap982.E_CostSaving = ConvertAdapter.ToInt32(dataRow["E_CostSaving"]);
				rdsap982.E_SAPchange = ConvertAdapter.ToDouble(dataRow["E_SAPchange"]);
				rdsap982.E_EIchange = ConvertAdapter.ToDouble(dataRow["E_EIchange"]);
				rdsap982.E_Selected = ConvertAdapter.ToBoolean(dataRow["E_Selected"]);
				rdsap982.E_Status = ConvertAdapter.ToString(dataRow["E_Status"]);
				rdsap982.E_Cancelled = ConvertAdapter.ToString(dataRow["E_Cancelled"]);
				// Group F: if the row holds 5 in F_RecNumber and 12.5 in F_SAPchange, the result
				// gets F_RecNumber 5 and F_SAPchange 12.5, as long as ConvertAdapter passes such
				// values through unchanged.
				rdsap982.F_RecNumber = ConvertAdapter.ToInt32(dataRow["F_RecNumber"]);
				rdsap982.F_SAPvalue = ConvertAdapter.ToDouble(dataRow["F_SAPvalue"]);
				rdsap982.F_EIvalue = ConvertAdapter.ToDouble(dataRow["F_EIvalue"]);
				rdsap982.F_SAPrating = ConvertAdapter.ToInt32(dataRow["F_SAPrating"]);
				rdsap982.F_EIrating = ConvertAdapter.ToInt32(dataRow["F_EIrating"]);
				rdsap982.F_SAPband = ConvertAdapter.ToString(dataRow["F_SAPband"]);
				rdsap982.F_EIband = ConvertAdapter.ToString(dataRow["F_EIband"]);
				rdsap982.F_CostSaving = ConvertAdapter.ToInt32(dataRow["F_CostSaving"]);
				rdsap982.F_SAPchange = ConvertAdapter.ToDouble(dataRow["F_SAPchange"]);
				rdsap982.F_EIchange = ConvertAdapter.ToDouble(dataRow["F_EIchange"]);
				rdsap982.F_Selected = ConvertAdapter.ToBoolean(dataRow["F_Selected"]);
				rdsap982.F_Status = ConvertAdapter.ToString(dataRow["F_Status"]);
				rdsap982.F_Cancelled = ConvertAdapter.ToString(dataRow["F_Cancelled"]);
				// Group G uses the same thirteen columns as C through P. Each assignment reads a
				// single column and writes a single property, so no value here depends on another
				// field being read first.
				rdsap982.G_RecNumber = ConvertAdapter.ToInt32(dataRow["G_RecNumber"]);
				rdsap982.G_SAPvalue = ConvertAdapter.ToDouble(dataRow["G_SAPvalue"]);
				rdsap982.G_EIvalue = ConvertAdapter.ToDouble(dataRow["G_EIvalue"]);
				rdsap982.G_SAPrating = ConvertAdapter.ToInt32(dataRow["G_SAPrating"]);
				rdsap982.G_EIrating = ConvertAdapter.ToInt32(dataRow["G_EIrating"]);
				rdsap982.G_SAPband = ConvertAdapter.ToString(dataRow["G_SAPband"]);
				rdsap982.G_EIband = ConvertAdapter.ToString(dataRow["G_EIband"]);
				rdsap982.G_CostSaving = ConvertAdapter.ToInt32(dataRow["G_CostSaving"]);
				rdsap982.G_SAPchange = ConvertAdapter.ToDouble(dataRow["G_SAPchange"]);
				rdsap982.G_EIchange = ConvertAdapter.ToDouble(dataRow["G_EIchange"]);
				rdsap982.G_Selected = ConvertAdapter.ToBoolean(dataRow["G_Selected"]);
				rdsap982.G_Status = ConvertAdapter.ToString(dataRow["G_Status"]);
				rdsap982.G_Cancelled = ConvertAdapter.ToString(dataRow["G_Cancelled"]);
				// Group H: a column renamed or dropped in the table surfaces here as a failed name
				// lookup, which the catch turns into a DataAccessException carrying the whole
				// select text, so the failing statement travels with the error.
				rdsap982.H_RecNumber = ConvertAdapter.ToInt32(dataRow["H_RecNumber"]);
				rdsap982.H_SAPvalue = ConvertAdapter.ToDouble(dataRow["H_SAPvalue"]);
				rdsap982.H_EIvalue = ConvertAdapter.ToDouble(dataRow["H_EIvalue"]);
				rdsap982.H_SAPrating = ConvertAdapter.ToInt32(dataRow["H_SAPrating"]);
				rdsap982.H_EIrating = ConvertAdapter.ToInt32(dataRow["H_EIrating"]);
				rdsap982.H_SAPband = ConvertAdapter.ToString(dataRow["H_SAPband"]);
				rdsap982.H_EIband = ConvertAdapter.ToString(dataRow["H_EIband"]);
				rdsap982.H_CostSaving = ConvertAdapter.ToInt32(dataRow["H_CostSaving"]);
				rdsap982.H_SAPchange = ConvertAdapter.ToDouble(dataRow["H_SAPchange"]);
				rdsap982.H_EIchange = ConvertAdapter.ToDouble(dataRow["H_EIchange"]);
				rdsap982.H_Selected = ConvertAdapter.ToBoolean(dataRow["H_Selected"]);
				rdsap982.H_Status = ConvertAdapter.ToString(dataRow["H_Status"]);
				rdsap982.H_Cancelled = ConvertAdapter.ToString(dataRow["H_Cancelled"]);
				// Group I: the assignments are independent, so reordering them changes nothing in
				// the result. What matters is that each property read here is also written by
				// Create and Update, otherwise edits a caller makes to it would never reach the
				// table.
				rdsap982.I_RecNumber = ConvertAdapter.ToInt32(dataRow["I_RecNumber"]);
				rdsap982.I_SAPvalue = ConvertAdapter.ToDouble(dataRow["I_SAPvalue"]);
				rdsap982.I_EIvalue = ConvertAdapter.ToDouble(dataRow["I_EIvalue"]);
				rdsap982.I_SAPrating = ConvertAdapter.ToInt32(dataRow["I_SAPrating"]);
				rdsap982.I_EIrating = ConvertAdapter.ToInt32(dataRow["I_EIrating"]);
				rdsap982.I_SAPband = ConvertAdapter.ToString(dataRow["I_SAPband"]);
				rdsap982.I_EIband = ConvertAdapter.ToString(dataRow["I_EIband"]);
				rdsap982.I_CostSaving = ConvertAdapter.ToInt32(dataRow["I_CostSaving"]);
				rdsap982.I_SAPchange = ConvertAdapter.ToDouble(dataRow["I_SAPchange"]);
				rdsap982.I_EIchange = ConvertAdapter.ToDouble(dataRow["I_EIchange"]);
				rdsap982.I_Selected = ConvertAdapter.ToBoolean(dataRow["I_Selected"]);
				rdsap982.I_Status = ConvertAdapter.ToString(dataRow["I_Status"]);
				rdsap982.I_Cancelled = ConvertAdapter.ToString(dataRow["I_Cancelled"]);
				// Group J: values land only on the new instance made above and on nothing shared,
				// so two calls running at once each build their own result without touching each
				// other's data.
				rdsap982.J_RecNumber = ConvertAdapter.ToInt32(dataRow["J_RecNumber"]);
				rdsap982.J_SAPvalue = ConvertAdapter.ToDouble(dataRow["J_SAPvalue"]);
				rdsap982.J_EIvalue = ConvertAdapter.ToDouble(dataRow["J_EIvalue"]);
				rdsap982.J_SAPrating = ConvertAdapter.ToInt32(dataRow["J_SAPrating"]);
				rdsap982.J_EIrating = ConvertAdapter.ToInt32(dataRow["J_EIrating"]);
				rdsap982.J_SAPband = ConvertAdapter.ToString(dataRow["J_SAPband"]);
				rdsap982.J_EIband = ConvertAdapter.ToString(dataRow["J_EIband"]);
				rdsap982.J_CostSaving = ConvertAdapter.ToInt32(dataRow["J_CostSaving"]);
				rdsap982.J_SAPchange = ConvertAdapter.ToDouble(dataRow["J_SAPchange"]);
				rdsap982.J_EIchange = ConvertAdapter.ToDouble(dataRow["J_EIchange"]);
				rdsap982.J_Selected = ConvertAdapter.ToBoolean(dataRow["J_Selected"]);
				rdsap982.J_Status = ConvertAdapter.ToString(dataRow["J_Status"]);
				rdsap982.J_Cancelled = ConvertAdapter.ToString(dataRow["J_Cancelled"]);
				rdsap982.K_RecNumber = ConvertAdapter.ToInt32(dataRow["K_RecNumber"]);
				rdsap982.K_SAPvalue = ConvertAdapter.ToDouble(dataRow["K_SAPvalue"]);
				rdsap982.K_EIvalue = ConvertAdapter.ToDouble(dataRow["K_EIvalue"]);
				rdsap982.K_SAPrating = ConvertAdapter.ToInt32(dataRow["K_SAPrating"]);
				rdsap982.K_EIrating = ConvertAdapter.ToInt32(dataRow["K_EIrating"]);
				rdsap982.K_SAPband = ConvertAdapter.ToString(dataRow["K_SAPband"]);
				rdsap982.K_EIband = ConvertAdapter.ToString(dataRow["K_EIband"]);
				rdsap982.K_CostSaving = ConvertAdapter.ToInt32(dataRow["K_CostSaving"]);
				rdsap982.K_SAPchange = ConvertAdapter.ToDouble(dataRow["K_SAPchange"]);
				rdsap982.K_EIchange = ConvertAdapter.ToDouble(dataRow["K_EIchange"]);
				rdsap982.K_Selected = ConvertAdapter.ToBoolean(dataRow["K_Selected"]);
				rdsap982.K_Status = ConvertAdapter.ToString(dataRow["K_Status"]);
				rdsap982.K_Cancelled = ConvertAdapter.ToString(dataRow["K_Cancelled"]);
				// Group L keeps the SAP band and the EI band as two separate strings. The mapping
				// never ties a band to its rating, and no band is derived from a rating anywhere
				// in this method.
				rdsap982.L_RecNumber = ConvertAdapter.ToInt32(dataRow["L_RecNumber"]);
				rdsap982.L_SAPvalue = ConvertAdapter.ToDouble(dataRow["L_SAPvalue"]);
				rdsap982.L_EIvalue = ConvertAdapter.ToDouble(dataRow["L_EIvalue"]);
				rdsap982.L_SAPrating = ConvertAdapter.ToInt32(dataRow["L_SAPrating"]);
				rdsap982.L_EIrating = ConvertAdapter.ToInt32(dataRow["L_EIrating"]);
				rdsap982.L_SAPband = ConvertAdapter.ToString(dataRow["L_SAPband"]);
				rdsap982.L_EIband = ConvertAdapter.ToString(dataRow["L_EIband"]);
				rdsap982.L_CostSaving = ConvertAdapter.ToInt32(dataRow["L_CostSaving"]);
				rdsap982.L_SAPchange = ConvertAdapter.ToDouble(dataRow["L_SAPchange"]);
				rdsap982.L_EIchange = ConvertAdapter.ToDouble(dataRow["L_EIchange"]);
				rdsap982.L_Selected = ConvertAdapter.ToBoolean(dataRow["L_Selected"]);
				rdsap982.L_Status = ConvertAdapter.ToString(dataRow["L_Status"]);
				rdsap982.L_Cancelled = ConvertAdapter.ToString(dataRow["L_Cancelled"]);
				// Group M: CostSaving sits between the bands and the changes in the select list
				// and here. The insert values keep that same position, and there the position
				// matters, because the values are matched to the columns by place and not by name.
				rdsap982.M_RecNumber = ConvertAdapter.ToInt32(dataRow["M_RecNumber"]);
				rdsap982.M_SAPvalue = ConvertAdapter.ToDouble(dataRow["M_SAPvalue"]);
				rdsap982.M_EIvalue = ConvertAdapter.ToDouble(dataRow["M_EIvalue"]);
				rdsap982.M_SAPrating = ConvertAdapter.ToInt32(dataRow["M_SAPrating"]);
				rdsap982.M_EIrating = ConvertAdapter.ToInt32(dataRow["M_EIrating"]);
				rdsap982.M_SAPband = ConvertAdapter.ToString(dataRow["M_SAPband"]);
				rdsap982.M_EIband = ConvertAdapter.ToString(dataRow["M_EIband"]);
				rdsap982.M_CostSaving = ConvertAdapter.ToInt32(dataRow["M_CostSaving"]);
				rdsap982.M_SAPchange = ConvertAdapter.ToDouble(dataRow["M_SAPchange"]);
				rdsap982.M_EIchange = ConvertAdapter.ToDouble(dataRow["M_EIchange"]);
				rdsap982.M_Selected = ConvertAdapter.ToBoolean(dataRow["M_Selected"]);
				rdsap982.M_Status = ConvertAdapter.ToString(dataRow["M_Status"]);
				rdsap982.M_Cancelled = ConvertAdapter.ToString(dataRow["M_Cancelled"]);
				// Group N: Selected is read as a Boolean here and written back unquoted through
				// ConvertBooleanToBit in both Create and Update, so whatever this read produces is
				// converted again on the way out rather than sent as the bool's own text.
				rdsap982.N_RecNumber = ConvertAdapter.ToInt32(dataRow["N_RecNumber"]);
				rdsap982.N_SAPvalue = ConvertAdapter.ToDouble(dataRow["N_SAPvalue"]);
				rdsap982.N_EIvalue = ConvertAdapter.ToDouble(dataRow["N_EIvalue"]);
				rdsap982.N_SAPrating = ConvertAdapter.ToInt32(dataRow["N_SAPrating"]);
				rdsap982.N_EIrating = ConvertAdapter.ToInt32(dataRow["N_EIrating"]);
				rdsap982.N_SAPband = ConvertAdapter.ToString(dataRow["N_SAPband"]);
				rdsap982.N_EIband = ConvertAdapter.ToString(dataRow["N_EIband"]);
				rdsap982.N_CostSaving = ConvertAdapter.ToInt32(dataRow["N_CostSaving"]);
				rdsap982.N_SAPchange = ConvertAdapter.ToDouble(dataRow["N_SAPchange"]);
				rdsap982.N_EIchange = ConvertAdapter.ToDouble(dataRow["N_EIchange"]);
				rdsap982.N_Selected = ConvertAdapter.ToBoolean(dataRow["N_Selected"]);
				rdsap982.N_Status = ConvertAdapter.ToString(dataRow["N_Status"]);
				rdsap982.N_Cancelled = ConvertAdapter.ToString(dataRow["N_Cancelled"]);
				// Group O: nothing here checks that record numbers are distinct or ordered across
				// groups. Each group is copied exactly as stored, so duplicates or gaps in the
				// table come back unchanged.
				rdsap982.O_RecNumber = ConvertAdapter.ToInt32(dataRow["O_RecNumber"]);
				rdsap982.O_SAPvalue = ConvertAdapter.ToDouble(dataRow["O_SAPvalue"]);
				rdsap982.O_EIvalue = ConvertAdapter.ToDouble(dataRow["O_EIvalue"]);
				rdsap982.O_SAPrating = ConvertAdapter.ToInt32(dataRow["O_SAPrating"]);
				rdsap982.O_EIrating = ConvertAdapter.ToInt32(dataRow["O_EIrating"]);
				rdsap982.O_SAPband = ConvertAdapter.ToString(dataRow["O_SAPband"]);
				rdsap982.O_EIband = ConvertAdapter.ToString(dataRow["O_EIband"]);
				rdsap982.O_CostSaving = ConvertAdapter.ToInt32(dataRow["O_CostSaving"]);
				rdsap982.O_SAPchange = ConvertAdapter.ToDouble(dataRow["O_SAPchange"]);
				rdsap982.O_EIchange = ConvertAdapter.ToDouble(dataRow["O_EIchange"]);
				rdsap982.O_Selected = ConvertAdapter.ToBoolean(dataRow["O_Selected"]);
				rdsap982.O_Status = ConvertAdapter.ToString(dataRow["O_Status"]);
				rdsap982.O_Cancelled = ConvertAdapter.ToString(dataRow["O_Cancelled"]);
				// Group P is the last group before Q, which brings back the Affects column, so
				// this block ends at Cancelled like C through O.
				rdsap982.P_RecNumber = ConvertAdapter.ToInt32(dataRow["P_RecNumber"]);
				rdsap982.P_SAPvalue = ConvertAdapter.ToDouble(dataRow["P_SAPvalue"]);
				rdsap982.P_EIvalue = ConvertAdapter.ToDouble(dataRow["P_EIvalue"]);
				rdsap982.P_SAPrating = ConvertAdapter.ToInt32(dataRow["P_SAPrating"]);
				rdsap982.P_EIrating = ConvertAdapter.ToInt32(dataRow["P_EIrating"]);
				rdsap982.P_SAPband = ConvertAdapter.ToString(dataRow["P_SAPband"]);
				rdsap982.P_EIband = ConvertAdapter.ToString(dataRow["P_EIband"]);
				rdsap982.P_CostSaving = ConvertAdapter.ToInt32(dataRow["P_CostSaving"]);
				rdsap982.P_SAPchange = ConvertAdapter.ToDouble(dataRow["P_SAPchange"]);
				rdsap982.P_EIchange = ConvertAdapter.ToDouble(dataRow["P_EIchange"]);
				rdsap982.P_Selected = ConvertAdapter.ToBoolean(dataRow["P_Selected"]);
				rdsap982.P_Status = ConvertAdapter.ToString(dataRow["P_Status"]);
				rdsap982.P_Cancelled = ConvertAdapter.ToString(dataRow["P_Cancelled"]);
				// Group Q is the third and last group with an Affects column, read after Cancelled
				// in the same place as in A and B. Its columns appear in that same order in the
				// select list, the insert and the update.
				rdsap982.Q_RecNumber = ConvertAdapter.ToInt32(dataRow["Q_RecNumber"]);
				rdsap982.Q_SAPvalue = ConvertAdapter.ToDouble(dataRow["Q_SAPvalue"]);
				rdsap982.Q_EIvalue = ConvertAdapter.ToDouble(dataRow["Q_EIvalue"]);
				rdsap982.Q_SAPrating = ConvertAdapter.ToInt32(dataRow["Q_SAPrating"]);
				rdsap982.Q_EIrating = ConvertAdapter.ToInt32(dataRow["Q_EIrating"]);
				rdsap982.Q_SAPband = ConvertAdapter.ToString(dataRow["Q_SAPband"]);
				rdsap982.Q_EIband = ConvertAdapter.ToString(dataRow["Q_EIband"]);
				rdsap982.Q_CostSaving = ConvertAdapter.ToInt32(dataRow["Q_CostSaving"]);
				rdsap982.Q_SAPchange = ConvertAdapter.ToDouble(dataRow["Q_SAPchange"]);
				rdsap982.Q_EIchange = ConvertAdapter.ToDouble(dataRow["Q_EIchange"]);
				rdsap982.Q_Selected = ConvertAdapter.ToBoolean(dataRow["Q_Selected"]);
				rdsap982.Q_Status = ConvertAdapter.ToString(dataRow["Q_Status"]);
				rdsap982.Q_Cancelled = ConvertAdapter.ToString(dataRow["Q_Cancelled"]);
				// Q_Affects is the last Affects field in the mapping. If another group ever needs
				// one, it must be added here, in the select list, in both the column and value
				// lists of the insert, and in the update set list.
				rdsap982.Q_Affects = ConvertAdapter.ToString(dataRow["Q_Affects"]);
				// Groups R through U return to the thirteen-column layout without Affects and are
				// read in plain letter order.
				rdsap982.R_RecNumber = ConvertAdapter.ToInt32(dataRow["R_RecNumber"]);
				rdsap982.R_SAPvalue = ConvertAdapter.ToDouble(dataRow["R_SAPvalue"]);
				rdsap982.R_EIvalue = ConvertAdapter.ToDouble(dataRow["R_EIvalue"]);
				rdsap982.R_SAPrating = ConvertAdapter.ToInt32(dataRow["R_SAPrating"]);
				rdsap982.R_EIrating = ConvertAdapter.ToInt32(dataRow["R_EIrating"]);
				rdsap982.R_SAPband = ConvertAdapter.ToString(dataRow["R_SAPband"]);
				rdsap982.R_EIband = ConvertAdapter.ToString(dataRow["R_EIband"]);
				rdsap982.R_CostSaving = ConvertAdapter.ToInt32(dataRow["R_CostSaving"]);
				rdsap982.R_SAPchange = ConvertAdapter.ToDouble(dataRow["R_SAPchange"]);
				rdsap982.R_EIchange = ConvertAdapter.ToDouble(dataRow["R_EIchange"]);
				rdsap982.R_Selected = ConvertAdapter.ToBoolean(dataRow["R_Selected"]);
				rdsap982.R_Status = ConvertAdapter.ToString(dataRow["R_Status"]);
				rdsap982.R_Cancelled = ConvertAdapter.ToString(dataRow["R_Cancelled"]);
				// Group S: its S_ prefix is shared by the S_Potential fields read near the end,
				// which are separate columns and not part of this group, so a search on the prefix
				// finds both.
				rdsap982.S_RecNumber = ConvertAdapter.ToInt32(dataRow["S_RecNumber"]);
				rdsap982.S_SAPvalue = ConvertAdapter.ToDouble(dataRow["S_SAPvalue"]);
				rdsap982.S_EIvalue = ConvertAdapter.ToDouble(dataRow["S_EIvalue"]);
				rdsap982.S_SAPrating = ConvertAdapter.ToInt32(dataRow["S_SAPrating"]);
				rdsap982.S_EIrating = ConvertAdapter.ToInt32(dataRow["S_EIrating"]);
				rdsap982.S_SAPband = ConvertAdapter.ToString(dataRow["S_SAPband"]);
				rdsap982.S_EIband = ConvertAdapter.ToString(dataRow["S_EIband"]);
				rdsap982.S_CostSaving = ConvertAdapter.ToInt32(dataRow["S_CostSaving"]);
				rdsap982.S_SAPchange = ConvertAdapter.ToDouble(dataRow["S_SAPchange"]);
				rdsap982.S_EIchange = ConvertAdapter.ToDouble(dataRow["S_EIchange"]);
				rdsap982.S_Selected = ConvertAdapter.ToBoolean(dataRow["S_Selected"]);
				rdsap982.S_Status = ConvertAdapter.ToString(dataRow["S_Status"]);
				rdsap982.S_Cancelled = ConvertAdapter.ToString(dataRow["S_Cancelled"]);
				// Group T: the two changes are Doubles on the object and are written unquoted in
				// the insert and update, so they go back to the table as numbers, not as text.
				rdsap982.T_RecNumber = ConvertAdapter.ToInt32(dataRow["T_RecNumber"]);
				rdsap982.T_SAPvalue = ConvertAdapter.ToDouble(dataRow["T_SAPvalue"]);
				rdsap982.T_EIvalue = ConvertAdapter.ToDouble(dataRow["T_EIvalue"]);
				rdsap982.T_SAPrating = ConvertAdapter.ToInt32(dataRow["T_SAPrating"]);
				rdsap982.T_EIrating = ConvertAdapter.ToInt32(dataRow["T_EIrating"]);
				rdsap982.T_SAPband = ConvertAdapter.ToString(dataRow["T_SAPband"]);
				rdsap982.T_EIband = ConvertAdapter.ToString(dataRow["T_EIband"]);
				rdsap982.T_CostSaving = ConvertAdapter.ToInt32(dataRow["T_CostSaving"]);
				rdsap982.T_SAPchange = ConvertAdapter.ToDouble(dataRow["T_SAPchange"]);
				rdsap982.T_EIchange = ConvertAdapter.ToDouble(dataRow["T_EIchange"]);
				rdsap982.T_Selected = ConvertAdapter.ToBoolean(dataRow["T_Selected"]);
				rdsap982.T_Status = ConvertAdapter.ToString(dataRow["T_Status"]);
				rdsap982.T_Cancelled = ConvertAdapter.ToString(dataRow["T_Cancelled"]);
				// Group U is the last lettered group before the summary columns. Group V is read
				// after those summary columns, because that is where the select list places it.
				rdsap982.U_RecNumber = ConvertAdapter.ToInt32(dataRow["U_RecNumber"]);
				rdsap982.U_SAPvalue = ConvertAdapter.ToDouble(dataRow["U_SAPvalue"]);
				rdsap982.U_EIvalue = ConvertAdapter.ToDouble(dataRow["U_EIvalue"]);
				rdsap982.U_SAPrating = ConvertAdapter.ToInt32(dataRow["U_SAPrating"]);
				rdsap982.U_EIrating = ConvertAdapter.ToInt32(dataRow["U_EIrating"]);
				rdsap982.U_SAPband = ConvertAdapter.ToString(dataRow["U_SAPband"]);
				rdsap982.U_EIband = ConvertAdapter.ToString(dataRow["U_EIband"]);
				rdsap982.U_CostSaving = ConvertAdapter.ToInt32(dataRow["U_CostSaving"]);
				rdsap982.U_SAPchange = ConvertAdapter.ToDouble(dataRow["U_SAPchange"]);
				rdsap982.U_EIchange = ConvertAdapter.ToDouble(dataRow["U_EIchange"]);
				rdsap982.U_Selected = ConvertAdapter.ToBoolean(dataRow["U_Selected"]);
				rdsap982.U_Status = ConvertAdapter.ToString(dataRow["U_Status"]);
				rdsap982.U_Cancelled = ConvertAdapter.ToString(dataRow["U_Cancelled"]);
				// The current, potential and enhanced summaries each hold an Int32 rating and a
				// String band for SAP and then for EI, read rating first and band second, as the
				// select list orders them. Their matching numeric values come separately, further
				// down.
				rdsap982.Current_SAPrating = ConvertAdapter.ToInt32(dataRow["Current_SAPrating"]);
				// The current band is read as text, like the lettered groups' bands. It is not
				// recomputed from Current_SAPrating here, so the two can disagree if the table
				// holds disagreeing values.
				rdsap982.Current_SAPband = ConvertAdapter.ToString(dataRow["Current_SAPband"]);
				rdsap982.Current_EIrating = ConvertAdapter.ToInt32(dataRow["Current_EIrating"]);
				rdsap982.Current_EIband = ConvertAdapter.ToString(dataRow["Current_EIband"]);
				// Potential ratings and bands are returned as stored. Nothing in this method works
				// them out from the lettered groups, so they change only when a caller sets them
				// on the object and saves it.
				rdsap982.Potential_SAPrating = ConvertAdapter.ToInt32(dataRow["Potential_SAPrating"]);
				rdsap982.Potential_SAPband = ConvertAdapter.ToString(dataRow["Potential_SAPband"]);
				rdsap982.Potential_EIrating = ConvertAdapter.ToInt32(dataRow["Potential_EIrating"]);
				rdsap982.Potential_EIband = ConvertAdapter.ToString(dataRow["Potential_EIband"]);
				// The enhanced rating and band pairs use the same Int32 and String split as the
				// current and potential pairs, and they are written back in the same
				// rating-then-band order.
				rdsap982.Enhanced_SAPrating = ConvertAdapter.ToInt32(dataRow["Enhanced_SAPrating"]);
				rdsap982.Enhanced_SAPband = ConvertAdapter.ToString(dataRow["Enhanced_SAPband"]);
				rdsap982.Enhanced_EIrating = ConvertAdapter.ToInt32(dataRow["Enhanced_EIrating"]);
				rdsap982.Enhanced_EIband = ConvertAdapter.ToString(dataRow["Enhanced_EIband"]);
				// The six summary values come after all twelve ratings and bands, SAP values first
				// and then EI values, each as a Double. Create and Update write them in exactly
				// that order, right after the enhanced EI band.
				rdsap982.Current_SAPvalue = ConvertAdapter.ToDouble(dataRow["Current_SAPvalue"]);
				rdsap982.Potential_SAPvalue = ConvertAdapter.ToDouble(dataRow["Potential_SAPvalue"]);
				rdsap982.Enhanced_SAPvalue = ConvertAdapter.ToDouble(dataRow["Enhanced_SAPvalue"]);
				rdsap982.Current_EIvalue = ConvertAdapter.ToDouble(dataRow["Current_EIvalue"]);
				rdsap982.Potential_EIvalue = ConvertAdapter.ToDouble(dataRow["Potential_EIvalue"]);
				rdsap982.Enhanced_EIvalue = ConvertAdapter.ToDouble(dataRow["Enhanced_EIvalue"]);
				// Group V has the thirteen-column layout of C through P but comes after the
				// summary columns, because both the select list and the insert put it there.
				// Moving it in one place only would shift the insert values against their columns.
				rdsap982.V_RecNumber = ConvertAdapter.ToInt32(dataRow["V_RecNumber"]);
				rdsap982.V_SAPvalue = ConvertAdapter.ToDouble(dataRow["V_SAPvalue"]);
				rdsap982.V_EIvalue = ConvertAdapter.ToDouble(dataRow["V_EIvalue"]);
				rdsap982.V_SAPrating = ConvertAdapter.ToInt32(dataRow["V_SAPrating"]);
				rdsap982.V_EIrating = ConvertAdapter.ToInt32(dataRow["V_EIrating"]);
				rdsap982.V_SAPband = ConvertAdapter.ToString(dataRow["V_SAPband"]);
				rdsap982.V_EIband = ConvertAdapter.ToString(dataRow["V_EIband"]);
				rdsap982.V_CostSaving = ConvertAdapter.ToInt32(dataRow["V_CostSaving"]);
				rdsap982.V_SAPchange = ConvertAdapter.ToDouble(dataRow["V_SAPchange"]);
				rdsap982.V_EIchange = ConvertAdapter.ToDouble(dataRow["V_EIchange"]);
				// V_Selected is read as a Boolean like every other group's Selected, and it is
				// written back through ConvertBooleanToBit in both Create and Update.
				rdsap982.V_Selected = ConvertAdapter.ToBoolean(dataRow["V_Selected"]);
				rdsap982.V_Status = ConvertAdapter.ToString(dataRow["V_Status"]);
				rdsap982.V_Cancelled = ConvertAdapter.ToString(dataRow["V_Cancelled"]);
				// The S_Potential block is its own set of value, rating and band for SAP and then
				// for EI: the value as Double, the rating as Int32 and the band as String. It is
				// not part of group S, and it is the last block in the select list, the insert and
				// the update.
				rdsap982.S_Potential_SAPvalue = ConvertAdapter.ToDouble(dataRow["S_Potential_SAPvalue"]);
				rdsap982.S_Potential_SAPrating = ConvertAdapter.ToInt32(dataRow["S_Potential_SAPrating"]);
				rdsap982.S_Potential_SAPband = ConvertAdapter.ToString(dataRow["S_Potential_SAPband"]);
				// The EI half of the S_Potential block follows the same Double, Int32, String
				// order as the SAP half above it.
				rdsap982.S_Potential_EIvalue = ConvertAdapter.ToDouble(dataRow["S_Potential_EIvalue"]);
				rdsap982.S_Potential_EIrating = ConvertAdapter.ToInt32(dataRow["S_Potential_EIrating"]);
				rdsap982.S_Potential_EIband = ConvertAdapter.ToString(dataRow["S_Potential_EIband"]);
				// Reached only after every column has been read and converted, so the returned
				// object is fully filled.
				return rdsap982;
				
			} 
			catch (Exception exp)
			{
				// Any failure inside the try, including a failed column lookup or conversion, is
				// rethrown as a DataAccessException built from the select text and the original
				// exception, so callers deal with one exception type. A record that is not found
				// never gets here, because it returns null instead.
				throw new DataAccessException(strSQL, exp);
			}
		}
		//Create
		public void CreateRdSAP982ImprovementMeasures( RdSAP983ImprovementMeasures rdsap982improvementmeasuresIn, SQLServer server ) 
		{
	  
			// Declared before the try so the catch can pass the finished statement text on.
			string strSQL;
			// Builds one insert whose column list and values list must line up place by place,
			// starting with PropertyCode. Numbers are appended as bare text, strings go through
			// SqlHelpers.SafeSqlLiteral and sit inside single quotes, and each Selected goes
			// through SqlHelpers.ConvertBooleanToBit unquoted. EnergyCode is left out, so whatever
			// the object holds there is ignored and the row gets what the table supplies. For
			// PropertyCode 1050 and A_RecNumber 2 the values begin "values (1050, 2". Dropping one
			// value shifts every later value into the wrong column.
			strSQL = "insert into [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] "
				+ "("
				+ "[PropertyCode]"
				+ "," + "[A_RecNumber]"
				+ "," + "[A_SAPvalue]"
				+ "," + "[A_EIvalue]"
				+ "," + "[A_SAPrating]"
				+ "," + "[A_EIrating]"
				+ "," + "[A_SAPband]"
				+ "," + "[A_EIband]"
				+ "," + "[A_CostSaving]"
				+ "," + "[A_SAPchange]"
				+ "," + "[A_EIchange]"
				+ "," + "[A_Selected]"
				+ "," + "[A_Status]"
				+ "," + "[A_Cancelled]"
				+ "," + "[A_Affects]"
				+ "," + "[B_RecNumber]"
				+ "," + "[B_SAPvalue]"
				+ "," + "[B_EIvalue]"
				+ "," + "[B_SAPrating]"
				+ "," + "[B_EIrating]"
				+ "," + "[B_SAPband]"
				+ "," + "[B_EIband]"
				+ "," + "[B_CostSaving]"
				+ "," + "[B_SAPchange]"
				+ "," + "[B_EIchange]"
				+ "," + "[B_Selected]"
				+ "," + "[B_Status]"
				+ "," + "[B_Cancelled]"
				+ "," + "[B_Affects]"
				+ "," + "[C_RecNumber]"
				+ "," + "[C_SAPvalue]"
				+ "," + "[C_EIvalue]"
				+ "," + "[C_SAPrating]"
				+ "," + "[C_EIrating]"
				+ "," + "[C_SAPband]"
				+ "," + "[C_EIband]"
				+ "," + "[C_CostSaving]"
				+ "," + "[C_SAPchange]"
				+ "," + "[C_EIchange]"
				+ "," + "[C_Selected]"
				+ "," + "[C_Status]"
				+ "," + "[C_Cancelled]"
				+ "," + "[D_RecNumber]"
				+ "," + "[D_SAPvalue]"
				+ "," + "[D_EIvalue]"
				+ "," + "[D_SAPrating]"
				+ "," + "[D_EIrating]"
				+ "," + "[D_SAPband]"
				+ "," + "[D_EIband]"
				+ "," + "[D_CostSaving]"
				+ "," + "[D_SAPchange]"
				+ "," + "[D_EIchange]"
				+ "," + "[D_Selected]"
				+ "," + "[D_Status]"
				+ "," + "[D_Cancelled]"
				+ "," + "[E_RecNumber]"
				+ "," + "[E_SAPvalue]"
				+ "," + "[E_EIvalue]"
				+ "," + "[E_SAPrating]"
				+ "," + "[E_EIrating]"
				+ "," + "[E_SAPband]"
				+ "," + "[E_EIband]"
				+ "," + "[E_CostSaving]"
				+ "," + "[E_SAPchange]"
				+ "," + "[E_EIchange]"
				+ "," + "[E_Selected]"
				+ "," + "[E_Status]"
				+ "," + "[E_Cancelled]"
				+ "," + "[F_RecNumber]"
				+ "," + "[F_SAPvalue]"
				+ "," + "[F_EIvalue]"
				+ "," + "[F_SAPrating]"
				+ "," + "[F_EIrating]"
				+ "," + "[F_SAPband]"
				+ "," + "[F_EIband]"
				+ "," + "[F_CostSaving]"
				+ "," + "[F_SAPchange]"
				+ "," + "[F_EIchange]"
				+ "," + "[F_Selected]"
				+ "," + "[F_Status]"
				+ "," + "[F_Cancelled]"
				+ "," + "[G_RecNumber]"
				+ "," + "[G_SAPvalue]"
				+ "," + "[G_EIvalue]"
				+ "," + "[G_SAPrating]"
				+ "," + "[G_EIrating]"
				+ "," + "[G_SAPband]"
				+ "," + "[G_EIband]"
				+ "," + "[G_CostSaving]"
				+ "," + "[G_SAPchange]"
				+ "," + "[G_EIchange]"
				+ "," + "[G_Selected]"
				+ "," + "[G_Status]"
				+ "," + "[G_Cancelled]"
				+ "," + "[H_RecNumber]"
				+ "," + "[H_SAPvalue]"
				+ "," + "[H_EIvalue]"
				+ "," + "[H_SAPrating]"
				+ "," + "[H_EIrating]"
				+ "," + "[H_SAPband]"
				+ "," + "[H_EIband]"
				+ "," + "[H_CostSaving]"
				+ "," + "[H_SAPchange]"
				+ "," + "[H_EIchange]"
				+ "," + "[H_Selected]"
				+ "," + "[H_Status]"
				+ "," + "[H_Cancelled]"
				+ "," + "[I_RecNumber]"
				+ "," + "[I_SAPvalue]"
				+ "," + "[I_EIvalue]"
				+ "," + "[I_SAPrating]"
				+ "," + "[I_EIrating]"
				+ "," + "[I_SAPband]"
				+ "," + "[I_EIband]"
				+ "," + "[I_CostSaving]"
				+ "," + "[I_SAPchange]"
				+ "," + "[I_EIchange]"
				+ "," + "[I_Selected]"
				+ "," + "[I_Status]"
				+ "," + "[I_Cancelled]"
				+ "," + "[J_RecNumber]"
				+ "," + "[J_SAPvalue]"
				+ "," + "[J_EIvalue]"
				+ "," + "[J_SAPrating]"
				+ "," + "[J_EIrating]"
				+ "," + "[J_SAPband]"
				+ "," + "[J_EIband]"
				+ "," + "[J_CostSaving]"
				+ "," + "[J_SAPchange]"
				+ "," + "[J_EIchange]"
				+ "," + "[J_Selected]"
				+ "," + "[J_Status]"
				+ "," + "[J_Cancelled]"
				+ "," + "[K_RecNumber]"
				+ "," + "[K_SAPvalue]"
				+ "," + "[K_EIvalue]"
				+ "," + "[K_SAPrating]"
				+ "," + "[K_EIrating]"
				+ "," + "[K_SAPband]"
				+ "," + "[K_EIband]"
				+ "," + "[K_CostSaving]"
				+ "," + "[K_SAPchange]"
				+ "," + "[K_EIchange]"
				+ "," + "[K_Selected]"
				+ "," + "[K_Status]"
				+ "," + "[K_Cancelled]"
				+ "," + "[L_RecNumber]"
				+ "," + "[L_SAPvalue]"
				+ "," + "[L_EIvalue]"
				+ "," + "[L_SAPrating]"
				+ "," + "[L_EIrating]"
				+ "," + "[L_SAPband]"
				+ "," + "[L_EIband]"
				+ "," + "[L_CostSaving]"
				+ "," + "[L_SAPchange]"
				+ "," + "[L_EIchange]"
				+ "," + "[L_Selected]"
				+ "," + "[L_Status]"
				+ "," + "[L_Cancelled]"
				+ "," + "[M_RecNumber]"
				+ "," + "[M_SAPvalue]"
				+ "," + "[M_EIvalue]"
				+ "," + "[M_SAPrating]"
				+ "," + "[M_EIrating]"
				+ "," + "[M_SAPband]"
				+ "," + "[M_EIband]"
				+ "," + "[M_CostSaving]"
				+ "," + "[M_SAPchange]"
				+ "," + "[M_EIchange]"
				+ "," + "[M_Selected]"
				+ "," + "[M_Status]"
				+ "," + "[M_Cancelled]"
				+ "," + "[N_RecNumber]"
				+ "," + "[N_SAPvalue]"
				+ "," + "[N_EIvalue]"
				+ "," + "[N_SAPrating]"
				+ "," + "[N_EIrating]"
				+ "," + "[N_SAPband]"
				+ "," + "[N_EIband]"
				+ "," + "[N_CostSaving]"
				+ "," + "[N_SAPchange]"
				+ "," + "[N_EIchange]"
				+ "," + "[N_Selected]"
				+ "," + "[N_Status]"
				+ "," + "[N_Cancelled]"
				+ "," + "[O_RecNumber]"
				+ "," + "[O_SAPvalue]"
				+ "," + "[O_EIvalue]"
				+ "," + "[O_SAPrating]"
				+ "," + "[O_EIrating]"
				+ "," + "[O_SAPband]"
				+ "," + "[O_EIband]"
				+ "," + "[O_CostSaving]"
				+ "," + "[O_SAPchange]"
				+ "," + "[O_EIchange]"
				+ "," + "[O_Selected]"
				+ "," + "[O_Status]"
				+ "," + "[O_Cancelled]"
				+ "," + "[P_RecNumber]"
				+ "," + "[P_SAPvalue]"
				+ "," + "[P_EIvalue]"
				+ "," + "[P_SAPrating]"
				+ "," + "[P_EIrating]"
				+ "," + "[P_SAPband]"
				+ "," + "[P_EIband]"
				+ "," + "[P_CostSaving]"
				+ "," + "[P_SAPchange]"
				+ "," + "[P_EIchange]"
				+ "," + "[P_Selected]"
				+ "," + "[P_Status]"
				+ "," + "[P_Cancelled]"
				+ "," + "[Q_RecNumber]"
				+ "," + "[Q_SAPvalue]"
				+ "," + "[Q_EIvalue]"
				+ "," + "[Q_SAPrating]"
				+ "," + "[Q_EIrating]"
				+ "," + "[Q_SAPband]"
				+ "," + "[Q_EIband]"
				+ "," + "[Q_CostSaving]"
				+ "," + "[Q_SAPchange]"
				+ "," + "[Q_EIchange]"
				+ "," + "[Q_Selected]"
				+ "," + "[Q_Status]"
				+ "," + "[Q_Cancelled]"
				+ "," + "[Q_Affects]"
				+ "," + "[R_RecNumber]"
				+ "," + "[R_SAPvalue]"
				+ "," + "[R_EIvalue]"
				+ "," + "[R_SAPrating]"
				+ "," + "[R_EIrating]"
				+ "," + "[R_SAPband]"
				+ "," + "[R_EIband]"
				+ "," + "[R_CostSaving]"
				+ "," + "[R_SAPchange]"
				+ "," + "[R_EIchange]"
				+ "," + "[R_Selected]"
				+ "," + "[R_Status]"
				+ "," + "[R_Cancelled]"
				+ "," + "[S_RecNumber]"
				+ "," + "[S_SAPvalue]"
				+ "," + "[S_EIvalue]"
				+ "," + "[S_SAPrating]"
				+ "," + "[S_EIrating]"
				+ "," + "[S_SAPband]"
				+ "," + "[S_EIband]"
				+ "," + "[S_CostSaving]"
				+ "," + "[S_SAPchange]"
				+ "," + "[S_EIchange]"
				+ "," + "[S_Selected]"
				+ "," + "[S_Status]"
				+ "," + "[S_Cancelled]"
				+ "," + "[T_RecNumber]"
				+ "," + "[T_SAPvalue]"
				+ "," + "[T_EIvalue]"
				+ "," + "[T_SAPrating]"
				+ "," + "[T_EIrating]"
				+ "," + "[T_SAPband]"
				+ "," + "[T_EIband]"
				+ "," + "[T_CostSaving]"
				+ "," + "[T_SAPchange]"
				+ "," + "[T_EIchange]"
				+ "," + "[T_Selected]"
				+ "," + "[T_Status]"
				+ "," + "[T_Cancelled]"
				+ "," + "[U_RecNumber]"
				+ "," + "[U_SAPvalue]"
				+ "," + "[U_EIvalue]"
				+ "," + "[U_SAPrating]"
				+ "," + "[U_EIrating]"
				+ "," + "[U_SAPband]"
				+ "," + "[U_EIband]"
				+ "," + "[U_CostSaving]"
				+ "," + "[U_SAPchange]"
				+ "," + "[U_EIchange]"
				+ "," + "[U_Selected]"
				+ "," + "[U_Status]"
				+ "," + "[U_Cancelled]"
				+ "," + "[Current_SAPrating]"
				+ "," + "[Current_SAPband]"
				+ "," + "[Current_EIrating]"
				+ "," + "[Current_EIband]"
				+ "," + "[Potential_SAPrating]"
				+ "," + "[Potential_SAPband]"
				+ "," + "[Potential_EIrating]"
				+ "," + "[Potential_EIband]"
				+ "," + "[Enhanced_SAPrating]"
				+ "," + "[Enhanced_SAPband]"
				+ "," + "[Enhanced_EIrating]"
				+ "," + "[Enhanced_EIband]"
				+ "," + "[Current_SAPvalue]"
				+ "," + "[Potential_SAPvalue]"
				+ "," + "[Enhanced_SAPvalue]"
				+ "," + "[Current_EIvalue]"
				+ "," + "[Potential_EIvalue]"
				+ "," + "[Enhanced_EIvalue]"
				+ "," + "[V_RecNumber]"
				+ "," + "[V_SAPvalue]"
				+ "," + "[V_EIvalue]"
				+ "," + "[V_SAPrating]"
				+ "," + "[V_EIrating]"
				+ "," + "[V_SAPband]"
				+ "," + "[V_EIband]"
				+ "," + "[V_CostSaving]"
				+ "," + "[V_SAPchange]"
				+ "," + "[V_EIchange]"
				+ "," + "[V_Selected]"
				+ "," + "[V_Status]"
				+ "," + "[V_Cancelled]"
				+ "," + "[S_Potential_SAPvalue]"
				+ "," + "[S_Potential_SAPrating]"
				+ "," + "[S_Potential_SAPband]"
				+ "," + "[S_Potential_EIvalue]"
				+ "," + "[S_Potential_EIrating]"
				+ "," + "[S_Potential_EIband]"
				+ ")"
				+ " values ("
				+ "" + rdsap982improvementmeasuresIn.PropertyCode + ""
				+ ", " + rdsap982improvementmeasuresIn.A_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.A_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.A_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.A_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.A_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.A_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.A_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.A_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.A_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_Cancelled) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_Affects) + "'"
				+ " , " + rdsap982improvementmeasuresIn.B_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.B_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.B_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.B_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.B_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.B_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.B_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.B_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.B_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_Cancelled) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_Affects) + "'"
				+ " , " + rdsap982improvementmeasuresIn.C_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.C_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.C_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.C_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.C_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.C_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.C_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.C_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.C_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.C_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.C_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.C_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.C_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.D_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.D_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.D_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.D_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.D_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.D_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.D_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.D_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.D_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.D_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.D_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.D_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.D_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.E_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.E_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.E_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.E_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.E_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.E_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.E_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.E_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.E_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.E_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.E_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.E_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.E_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.F_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.F_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.F_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.F_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.F_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.F_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.F_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.F_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.F_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.F_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.F_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.F_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.F_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.G_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.G_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.G_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.G_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.G_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.G_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.G_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.G_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.G_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.G_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.G_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.G_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.G_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.H_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.H_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.H_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.H_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.H_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.H_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.H_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.H_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.H_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.H_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.H_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.H_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.H_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.I_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.I_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.I_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.I_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.I_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.I_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.I_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.I_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.I_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.I_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.I_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.I_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.I_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.J_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.J_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.J_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.J_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.J_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.J_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.J_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.J_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.J_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.J_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.J_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.J_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.J_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.K_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.K_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.K_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.K_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.K_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.K_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.K_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.K_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.K_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.K_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.K_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.K_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.K_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.L_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.L_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.L_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.L_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.L_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.L_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.L_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.L_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.L_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.L_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.L_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.L_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.L_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.M_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.M_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.M_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.M_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.M_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.M_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.M_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.M_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.M_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.M_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.M_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.M_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.M_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.N_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.N_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.N_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.N_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.N_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.N_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.N_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.N_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.N_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.N_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.N_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.N_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.N_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.O_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.O_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.O_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.O_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.O_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.O_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.O_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.O_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.O_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.O_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.O_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.O_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.O_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.P_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.P_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.P_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.P_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.P_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.P_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.P_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.P_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.P_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.P_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.P_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.P_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.P_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Q_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.Q_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.Q_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.Q_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.Q_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Q_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.Q_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.Q_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.Q_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_Cancelled) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_Affects) + "'"
				+ " , " + rdsap982improvementmeasuresIn.R_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.R_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.R_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.R_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.R_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.R_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.R_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.R_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.R_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.R_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.R_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.R_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.R_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.S_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.S_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.S_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.S_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.S_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.S_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.S_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.S_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.S_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.T_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.T_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.T_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.T_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.T_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.T_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.T_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.T_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.T_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.T_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.T_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.T_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.T_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.U_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.U_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.U_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.U_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.U_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.U_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.U_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.U_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.U_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.U_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.U_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.U_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.U_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Current_SAPrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Current_SAPband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Current_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Current_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Potential_SAPrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Potential_SAPband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Potential_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Potential_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Enhanced_SAPrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Enhanced_SAPband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Enhanced_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Enhanced_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.Current_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.Potential_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.Enhanced_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.Current_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.Potential_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.Enhanced_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.V_RecNumber + ""
				+ ", " + rdsap982improvementmeasuresIn.V_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.V_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.V_SAPrating + ""
				+ ", " + rdsap982improvementmeasuresIn.V_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.V_SAPband) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.V_EIband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.V_CostSaving + ""
				+ ", " + rdsap982improvementmeasuresIn.V_SAPchange + ""
				+ ", " + rdsap982improvementmeasuresIn.V_EIchange + ""
				+ ", " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.V_Selected) + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.V_Status) + "'"
				+ " , '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.V_Cancelled) + "'"
				+ " , " + rdsap982improvementmeasuresIn.S_Potential_SAPvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.S_Potential_SAPrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_Potential_SAPband) + "'"
				+ " , " + rdsap982improvementmeasuresIn.S_Potential_EIvalue + ""
				+ ", " + rdsap982improvementmeasuresIn.S_Potential_EIrating + ""
				+ ", '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_Potential_EIband) + "'"
				+ " )";

			//Execute the SQL
			try
			{
				// Runs the insert on the caller's server. Nothing checks first whether the
				// property already has a row, so a second call for the same PropertyCode issues a
				// second insert, and whether that is refused depends on the table.
				server.Execute(strSQL);
			}
			catch (Exception exp)
			{
				// Failures are rethrown as a DataAccessException built from the full insert text
				// and the original exception, so the values that were sent are handed over along
				// with the error.
				throw new DataAccessException(strSQL, exp);
			}
		}

		//Update
		public void UpdateRdSAP982ImprovementMeasures( RdSAP983ImprovementMeasures rdsap982improvementmeasuresIn, SQLServer server ) 
		{
	

			// Declared before the try for the same reason as in Create: the catch needs the
			// finished statement.
			string strSQL;
			// Rewrites every column, EnergyCode included, on all rows whose PropertyCode equals
			// the object's. Because PropertyCode is both set and matched from the same property,
			// this method cannot move a record to another property. Quoting follows the insert.
			// For PropertyCode 1050 the text ends "where [PropertyCode] = 1050;". If no row
			// matches, nothing changes; if several match, all of them get the same values,
			// including the same EnergyCode.
			strSQL = "update [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] set "
				+ "[EnergyCode] = " + rdsap982improvementmeasuresIn.EnergyCode + ""
				+ ", [PropertyCode] = " + rdsap982improvementmeasuresIn.PropertyCode + ""
				+ ", [A_RecNumber] = " + rdsap982improvementmeasuresIn.A_RecNumber + ""
				+ ", [A_SAPvalue] = " + rdsap982improvementmeasuresIn.A_SAPvalue + ""
				+ ", [A_EIvalue] = " + rdsap982improvementmeasuresIn.A_EIvalue + ""
				+ ", [A_SAPrating] = " + rdsap982improvementmeasuresIn.A_SAPrating + ""
				+ ", [A_EIrating] = " + rdsap982improvementmeasuresIn.A_EIrating + ""
				+ ", [A_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_SAPband) + "'"
				+ " , [A_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_EIband) + "'"
				+ " , [A_CostSaving] = " + rdsap982improvementmeasuresIn.A_CostSaving + ""
				+ ", [A_SAPchange] = " + rdsap982improvementmeasuresIn.A_SAPchange + ""
				+ ", [A_EIchange] = " + rdsap982improvementmeasuresIn.A_EIchange + ""
				+ ", [A_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.A_Selected) + ""
				+ ", [A_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_Status) + "'"
				+ " , [A_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_Cancelled) + "'"
				+ " , [A_Affects] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.A_Affects) + "'"
				+ " , [B_RecNumber] = " + rdsap982improvementmeasuresIn.B_RecNumber + ""
				+ ", [B_SAPvalue] = " + rdsap982improvementmeasuresIn.B_SAPvalue + ""
				+ ", [B_EIvalue] = " + rdsap982improvementmeasuresIn.B_EIvalue + ""
				+ ", [B_SAPrating] = " + rdsap982improvementmeasuresIn.B_SAPrating + ""
				+ ", [B_EIrating] = " + rdsap982improvementmeasuresIn.B_EIrating + ""
				+ ", [B_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_SAPband) + "'"
				+ " , [B_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_EIband) + "'"
				+ " , [B_CostSaving] = " + rdsap982improvementmeasuresIn.B_CostSaving + ""
				+ ", [B_SAPchange] = " + rdsap982improvementmeasuresIn.B_SAPchange + ""
				+ ", [B_EIchange] = " + rdsap982improvementmeasuresIn.B_EIchange + ""
				+ ", [B_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.B_Selected) + ""
				+ ", [B_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_Status) + "'"
				+ " , [B_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_Cancelled) + "'"
				+ " , [B_Affects] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.B_Affects) + "'"
				+ " , [C_RecNumber] = " + rdsap982improvementmeasuresIn.C_RecNumber + ""
				+ ", [C_SAPvalue] = " + rdsap982improvementmeasuresIn.C_SAPvalue + ""
				+ ", [C_EIvalue] = " + rdsap982improvementmeasuresIn.C_EIvalue + ""
				+ ", [C_SAPrating] = " + rdsap982improvementmeasuresIn.C_SAPrating + ""
				+ ", [C_EIrating] = " + rdsap982improvementmeasuresIn.C_EIrating + ""
				+ ", [C_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.C_SAPband) + "'"
				+ " , [C_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.C_EIband) + "'"
				+ " , [C_CostSaving] = " + rdsap982improvementmeasuresIn.C_CostSaving + ""
				+ ", [C_SAPchange] = " + rdsap982improvementmeasuresIn.C_SAPchange + ""
				+ ", [C_EIchange] = " + rdsap982improvementmeasuresIn.C_EIchange + ""
				+ ", [C_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.C_Selected) + ""
				+ ", [C_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.C_Status) + "'"
				+ " , [C_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.C_Cancelled) + "'"
				+ " , [D_RecNumber] = " + rdsap982improvementmeasuresIn.D_RecNumber + ""
				+ ", [D_SAPvalue] = " + rdsap982improvementmeasuresIn.D_SAPvalue + ""
				+ ", [D_EIvalue] = " + rdsap982improvementmeasuresIn.D_EIvalue + ""
				+ ", [D_SAPrating] = " + rdsap982improvementmeasuresIn.D_SAPrating + ""
				+ ", [D_EIrating] = " + rdsap982improvementmeasuresIn.D_EIrating + ""
				+ ", [D_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.D_SAPband) + "'"
				+ " , [D_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.D_EIband) + "'"
				+ " , [D_CostSaving] = " + rdsap982improvementmeasuresIn.D_CostSaving + ""
				+ ", [D_SAPchange] = " + rdsap982improvementmeasuresIn.D_SAPchange + ""
				+ ", [D_EIchange] = " + rdsap982improvementmeasuresIn.D_EIchange + ""
				+ ", [D_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.D_Selected) + ""
				+ ", [D_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.D_Status) + "'"
				+ " , [D_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.D_Cancelled) + "'"
				+ " , [E_RecNumber] = " + rdsap982improvementmeasuresIn.E_RecNumber + ""
				+ ", [E_SAPvalue] = " + rdsap982improvementmeasuresIn.E_SAPvalue + ""
				+ ", [E_EIvalue] = " + rdsap982improvementmeasuresIn.E_EIvalue + ""
				+ ", [E_SAPrating] = " + rdsap982improvementmeasuresIn.E_SAPrating + ""
				+ ", [E_EIrating] = " + rdsap982improvementmeasuresIn.E_EIrating + ""
				+ ", [E_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.E_SAPband) + "'"
				+ " , [E_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.E_EIband) + "'"
				+ " , [E_CostSaving] = " + rdsap982improvementmeasuresIn.E_CostSaving + ""
				+ ", [E_SAPchange] = " + rdsap982improvementmeasuresIn.E_SAPchange + ""
				+ ", [E_EIchange] = " + rdsap982improvementmeasuresIn.E_EIchange + ""
				+ ", [E_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.E_Selected) + ""
				+ ", [E_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.E_Status) + "'"
				+ " , [E_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.E_Cancelled) + "'"
				+ " , [F_RecNumber] = " + rdsap982improvementmeasuresIn.F_RecNumber + ""
				+ ", [F_SAPvalue] = " + rdsap982improvementmeasuresIn.F_SAPvalue + ""
				+ ", [F_EIvalue] = " + rdsap982improvementmeasuresIn.F_EIvalue + ""
				+ ", [F_SAPrating] = " + rdsap982improvementmeasuresIn.F_SAPrating + ""
				+ ", [F_EIrating] = " + rdsap982improvementmeasuresIn.F_EIrating + ""
				+ ", [F_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.F_SAPband) + "'"
				+ " , [F_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.F_EIband) + "'"
				+ " , [F_CostSaving] = " + rdsap982improvementmeasuresIn.F_CostSaving + ""
				+ ", [F_SAPchange] = " + rdsap982improvementmeasuresIn.F_SAPchange + ""
				+ ", [F_EIchange] = " + rdsap982improvementmeasuresIn.F_EIchange + ""
				+ ", [F_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.F_Selected) + ""
				+ ", [F_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.F_Status) + "'"
				+ " , [F_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.F_Cancelled) + "'"
				+ " , [G_RecNumber] = " + rdsap982improvementmeasuresIn.G_RecNumber + ""
				+ ", [G_SAPvalue] = " + rdsap982improvementmeasuresIn.G_SAPvalue + ""
				+ ", [G_EIvalue] = " + rdsap982improvementmeasuresIn.G_EIvalue + ""
				+ ", [G_SAPrating] = " + rdsap982improvementmeasuresIn.G_SAPrating + ""
				+ ", [G_EIrating] = " + rdsap982improvementmeasuresIn.G_EIrating + ""
				+ ", [G_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.G_SAPband) + "'"
				+ " , [G_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.G_EIband) + "'"
				+ " , [G_CostSaving] = " + rdsap982improvementmeasuresIn.G_CostSaving + ""
				+ ", [G_SAPchange] = " + rdsap982improvementmeasuresIn.G_SAPchange + ""
				+ ", [G_EIchange] = " + rdsap982improvementmeasuresIn.G_EIchange + ""
				+ ", [G_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.G_Selected) + ""
				+ ", [G_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.G_Status) + "'"
				+ " , [G_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.G_Cancelled) + "'"
				+ " , [H_RecNumber] = " + rdsap982improvementmeasuresIn.H_RecNumber + ""
				+ ", [H_SAPvalue] = " + rdsap982improvementmeasuresIn.H_SAPvalue + ""
				+ ", [H_EIvalue] = " + rdsap982improvementmeasuresIn.H_EIvalue + ""
				+ ", [H_SAPrating] = " + rdsap982improvementmeasuresIn.H_SAPrating + ""
				+ ", [H_EIrating] = " + rdsap982improvementmeasuresIn.H_EIrating + ""
				+ ", [H_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.H_SAPband) + "'"
				+ " , [H_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.H_EIband) + "'"
				+ " , [H_CostSaving] = " + rdsap982improvementmeasuresIn.H_CostSaving + ""
				+ ", [H_SAPchange] = " + rdsap982improvementmeasuresIn.H_SAPchange + ""
				+ ", [H_EIchange] = " + rdsap982improvementmeasuresIn.H_EIchange + ""
				+ ", [H_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.H_Selected) + ""
				+ ", [H_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.H_Status) + "'"
				+ " , [H_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.H_Cancelled) + "'"
				+ " , [I_RecNumber] = " + rdsap982improvementmeasuresIn.I_RecNumber + ""
				+ ", [I_SAPvalue] = " + rdsap982improvementmeasuresIn.I_SAPvalue + ""
				+ ", [I_EIvalue] = " + rdsap982improvementmeasuresIn.I_EIvalue + ""
				+ ", [I_SAPrating] = " + rdsap982improvementmeasuresIn.I_SAPrating + ""
				+ ", [I_EIrating] = " + rdsap982improvementmeasuresIn.I_EIrating + ""
				+ ", [I_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.I_SAPband) + "'"
				+ " , [I_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.I_EIband) + "'"
				+ " , [I_CostSaving] = " + rdsap982improvementmeasuresIn.I_CostSaving + ""
				+ ", [I_SAPchange] = " + rdsap982improvementmeasuresIn.I_SAPchange + ""
				+ ", [I_EIchange] = " + rdsap982improvementmeasuresIn.I_EIchange + ""
				+ ", [I_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.I_Selected) + ""
				+ ", [I_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.I_Status) + "'"
				+ " , [I_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.I_Cancelled) + "'"
				+ " , [J_RecNumber] = " + rdsap982improvementmeasuresIn.J_RecNumber + ""
				+ ", [J_SAPvalue] = " + rdsap982improvementmeasuresIn.J_SAPvalue + ""
				+ ", [J_EIvalue] = " + rdsap982improvementmeasuresIn.J_EIvalue + ""
				+ ", [J_SAPrating] = " + rdsap982improvementmeasuresIn.J_SAPrating + ""
				+ ", [J_EIrating] = " + rdsap982improvementmeasuresIn.J_EIrating + ""
				+ ", [J_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.J_SAPband) + "'"
				+ " , [J_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.J_EIband) + "'"
				+ " , [J_CostSaving] = " + rdsap982improvementmeasuresIn.J_CostSaving + ""
				+ ", [J_SAPchange] = " + rdsap982improvementmeasuresIn.J_SAPchange + ""
				+ ", [J_EIchange] = " + rdsap982improvementmeasuresIn.J_EIchange + ""
				+ ", [J_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.J_Selected) + ""
				+ ", [J_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.J_Status) + "'"
				+ " , [J_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.J_Cancelled) + "'"
				+ " , [K_RecNumber] = " + rdsap982improvementmeasuresIn.K_RecNumber + ""
				+ ", [K_SAPvalue] = " + rdsap982improvementmeasuresIn.K_SAPvalue + ""
				+ ", [K_EIvalue] = " + rdsap982improvementmeasuresIn.K_EIvalue + ""
				+ ", [K_SAPrating] = " + rdsap982improvementmeasuresIn.K_SAPrating + ""
				+ ", [K_EIrating] = " + rdsap982improvementmeasuresIn.K_EIrating + ""
				+ ", [K_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.K_SAPband) + "'"
				+ " , [K_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.K_EIband) + "'"
				+ " , [K_CostSaving] = " + rdsap982improvementmeasuresIn.K_CostSaving + ""
				+ ", [K_SAPchange] = " + rdsap982improvementmeasuresIn.K_SAPchange + ""
				+ ", [K_EIchange] = " + rdsap982improvementmeasuresIn.K_EIchange + ""
				+ ", [K_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.K_Selected) + ""
				+ ", [K_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.K_Status) + "'"
				+ " , [K_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.K_Cancelled) + "'"
				+ " , [L_RecNumber] = " + rdsap982improvementmeasuresIn.L_RecNumber + ""
				+ ", [L_SAPvalue] = " + rdsap982improvementmeasuresIn.L_SAPvalue + ""
				+ ", [L_EIvalue] = " + rdsap982improvementmeasuresIn.L_EIvalue + ""
				+ ", [L_SAPrating] = " + rdsap982improvementmeasuresIn.L_SAPrating + ""
				+ ", [L_EIrating] = " + rdsap982improvementmeasuresIn.L_EIrating + ""
				+ ", [L_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.L_SAPband) + "'"
				+ " , [L_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.L_EIband) + "'"
				+ " , [L_CostSaving] = " + rdsap982improvementmeasuresIn.L_CostSaving + ""
				+ ", [L_SAPchange] = " + rdsap982improvementmeasuresIn.L_SAPchange + ""
				+ ", [L_EIchange] = " + rdsap982improvementmeasuresIn.L_EIchange + ""
				+ ", [L_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.L_Selected) + ""
				+ ", [L_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.L_Status) + "'"
				+ " , [L_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.L_Cancelled) + "'"
				+ " , [M_RecNumber] = " + rdsap982improvementmeasuresIn.M_RecNumber + ""
				+ ", [M_SAPvalue] = " + rdsap982improvementmeasuresIn.M_SAPvalue + ""
				+ ", [M_EIvalue] = " + rdsap982improvementmeasuresIn.M_EIvalue + ""
				+ ", [M_SAPrating] = " + rdsap982improvementmeasuresIn.M_SAPrating + ""
				+ ", [M_EIrating] = " + rdsap982improvementmeasuresIn.M_EIrating + ""
				+ ", [M_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.M_SAPband) + "'"
				+ " , [M_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.M_EIband) + "'"
				+ " , [M_CostSaving] = " + rdsap982improvementmeasuresIn.M_CostSaving + ""
				+ ", [M_SAPchange] = " + rdsap982improvementmeasuresIn.M_SAPchange + ""
				+ ", [M_EIchange] = " + rdsap982improvementmeasuresIn.M_EIchange + ""
				+ ", [M_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.M_Selected) + ""
				+ ", [M_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.M_Status) + "'"
				+ " , [M_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.M_Cancelled) + "'"
				+ " , [N_RecNumber] = " + rdsap982improvementmeasuresIn.N_RecNumber + ""
				+ ", [N_SAPvalue] = " + rdsap982improvementmeasuresIn.N_SAPvalue + ""
				+ ", [N_EIvalue] = " + rdsap982improvementmeasuresIn.N_EIvalue + ""
				+ ", [N_SAPrating] = " + rdsap982improvementmeasuresIn.N_SAPrating + ""
				+ ", [N_EIrating] = " + rdsap982improvementmeasuresIn.N_EIrating + ""
				+ ", [N_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.N_SAPband) + "'"
				+ " , [N_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.N_EIband) + "'"
				+ " , [N_CostSaving] = " + rdsap982improvementmeasuresIn.N_CostSaving + ""
				+ ", [N_SAPchange] = " + rdsap982improvementmeasuresIn.N_SAPchange + ""
				+ ", [N_EIchange] = " + rdsap982improvementmeasuresIn.N_EIchange + ""
				+ ", [N_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.N_Selected) + ""
				+ ", [N_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.N_Status) + "'"
				+ " , [N_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.N_Cancelled) + "'"
				+ " , [O_RecNumber] = " + rdsap982improvementmeasuresIn.O_RecNumber + ""
				+ ", [O_SAPvalue] = " + rdsap982improvementmeasuresIn.O_SAPvalue + ""
				+ ", [O_EIvalue] = " + rdsap982improvementmeasuresIn.O_EIvalue + ""
				+ ", [O_SAPrating] = " + rdsap982improvementmeasuresIn.O_SAPrating + ""
				+ ", [O_EIrating] = " + rdsap982improvementmeasuresIn.O_EIrating + ""
				+ ", [O_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.O_SAPband) + "'"
				+ " , [O_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.O_EIband) + "'"
				+ " , [O_CostSaving] = " + rdsap982improvementmeasuresIn.O_CostSaving + ""
				+ ", [O_SAPchange] = " + rdsap982improvementmeasuresIn.O_SAPchange + ""
				+ ", [O_EIchange] = " + rdsap982improvementmeasuresIn.O_EIchange + ""
				+ ", [O_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.O_Selected) + ""
				+ ", [O_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.O_Status) + "'"
				+ " , [O_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.O_Cancelled) + "'"
				+ " , [P_RecNumber] = " + rdsap982improvementmeasuresIn.P_RecNumber + ""
				+ ", [P_SAPvalue] = " + rdsap982improvementmeasuresIn.P_SAPvalue + ""
				+ ", [P_EIvalue] = " + rdsap982improvementmeasuresIn.P_EIvalue + ""
				+ ", [P_SAPrating] = " + rdsap982improvementmeasuresIn.P_SAPrating + ""
				+ ", [P_EIrating] = " + rdsap982improvementmeasuresIn.P_EIrating + ""
				+ ", [P_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.P_SAPband) + "'"
				+ " , [P_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.P_EIband) + "'"
				+ " , [P_CostSaving] = " + rdsap982improvementmeasuresIn.P_CostSaving + ""
				+ ", [P_SAPchange] = " + rdsap982improvementmeasuresIn.P_SAPchange + ""
				+ ", [P_EIchange] = " + rdsap982improvementmeasuresIn.P_EIchange + ""
				+ ", [P_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.P_Selected) + ""
				+ ", [P_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.P_Status) + "'"
				+ " , [P_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.P_Cancelled) + "'"
				+ " , [Q_RecNumber] = " + rdsap982improvementmeasuresIn.Q_RecNumber + ""
				+ ", [Q_SAPvalue] = " + rdsap982improvementmeasuresIn.Q_SAPvalue + ""
				+ ", [Q_EIvalue] = " + rdsap982improvementmeasuresIn.Q_EIvalue + ""
				+ ", [Q_SAPrating] = " + rdsap982improvementmeasuresIn.Q_SAPrating + ""
				+ ", [Q_EIrating] = " + rdsap982improvementmeasuresIn.Q_EIrating + ""
				+ ", [Q_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_SAPband) + "'"
				+ " , [Q_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_EIband) + "'"
				+ " , [Q_CostSaving] = " + rdsap982improvementmeasuresIn.Q_CostSaving + ""
				+ ", [Q_SAPchange] = " + rdsap982improvementmeasuresIn.Q_SAPchange + ""
				+ ", [Q_EIchange] = " + rdsap982improvementmeasuresIn.Q_EIchange + ""
				+ ", [Q_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.Q_Selected) + ""
				+ ", [Q_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_Status) + "'"
				+ " , [Q_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_Cancelled) + "'"
				+ " , [Q_Affects] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Q_Affects) + "'"
				+ " , [R_RecNumber] = " + rdsap982improvementmeasuresIn.R_RecNumber + ""
				+ ", [R_SAPvalue] = " + rdsap982improvementmeasuresIn.R_SAPvalue + ""
				+ ", [R_EIvalue] = " + rdsap982improvementmeasuresIn.R_EIvalue + ""
				+ ", [R_SAPrating] = " + rdsap982improvementmeasuresIn.R_SAPrating + ""
				+ ", [R_EIrating] = " + rdsap982improvementmeasuresIn.R_EIrating + ""
				+ ", [R_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.R_SAPband) + "'"
				+ " , [R_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.R_EIband) + "'"
				+ " , [R_CostSaving] = " + rdsap982improvementmeasuresIn.R_CostSaving + ""
				+ ", [R_SAPchange] = " + rdsap982improvementmeasuresIn.R_SAPchange + ""
				+ ", [R_EIchange] = " + rdsap982improvementmeasuresIn.R_EIchange + ""
				+ ", [R_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.R_Selected) + ""
				+ ", [R_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.R_Status) + "'"
				+ " , [R_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.R_Cancelled) + "'"
				+ " , [S_RecNumber] = " + rdsap982improvementmeasuresIn.S_RecNumber + ""
				+ ", [S_SAPvalue] = " + rdsap982improvementmeasuresIn.S_SAPvalue + ""
				+ ", [S_EIvalue] = " + rdsap982improvementmeasuresIn.S_EIvalue + ""
				+ ", [S_SAPrating] = " + rdsap982improvementmeasuresIn.S_SAPrating + ""
				+ ", [S_EIrating] = " + rdsap982improvementmeasuresIn.S_EIrating + ""
				+ ", [S_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_SAPband) + "'"
				+ " , [S_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_EIband) + "'"
				+ " , [S_CostSaving] = " + rdsap982improvementmeasuresIn.S_CostSaving + ""
				+ ", [S_SAPchange] = " + rdsap982improvementmeasuresIn.S_SAPchange + ""
				+ ", [S_EIchange] = " + rdsap982improvementmeasuresIn.S_EIchange + ""
				+ ", [S_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.S_Selected) + ""
				+ ", [S_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_Status) + "'"
				+ " , [S_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_Cancelled) + "'"
				+ " , [T_RecNumber] = " + rdsap982improvementmeasuresIn.T_RecNumber + ""
				+ ", [T_SAPvalue] = " + rdsap982improvementmeasuresIn.T_SAPvalue + ""
				+ ", [T_EIvalue] = " + rdsap982improvementmeasuresIn.T_EIvalue + ""
				+ ", [T_SAPrating] = " + rdsap982improvementmeasuresIn.T_SAPrating + ""
				+ ", [T_EIrating] = " + rdsap982improvementmeasuresIn.T_EIrating + ""
				+ ", [T_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.T_SAPband) + "'"
				+ " , [T_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.T_EIband) + "'"
				+ " , [T_CostSaving] = " + rdsap982improvementmeasuresIn.T_CostSaving + ""
				+ ", [T_SAPchange] = " + rdsap982improvementmeasuresIn.T_SAPchange + ""
				+ ", [T_EIchange] = " + rdsap982improvementmeasuresIn.T_EIchange + ""
				+ ", [T_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.T_Selected) + ""
				+ ", [T_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.T_Status) + "'"
				+ " , [T_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.T_Cancelled) + "'"
				+ " , [U_RecNumber] = " + rdsap982improvementmeasuresIn.U_RecNumber + ""
				+ ", [U_SAPvalue] = " + rdsap982improvementmeasuresIn.U_SAPvalue + ""
				+ ", [U_EIvalue] = " + rdsap982improvementmeasuresIn.U_EIvalue + ""
				+ ", [U_SAPrating] = " + rdsap982improvementmeasuresIn.U_SAPrating + ""
				+ ", [U_EIrating] = " + rdsap982improvementmeasuresIn.U_EIrating + ""
				+ ", [U_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.U_SAPband) + "'"
				+ " , [U_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.U_EIband) + "'"
				+ " , [U_CostSaving] = " + rdsap982improvementmeasuresIn.U_CostSaving + ""
				+ ", [U_SAPchange] = " + rdsap982improvementmeasuresIn.U_SAPchange + ""
				+ ", [U_EIchange] = " + rdsap982improvementmeasuresIn.U_EIchange + ""
				+ ", [U_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.U_Selected) + ""
				+ ", [U_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.U_Status) + "'"
				+ " , [U_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.U_Cancelled) + "'"
				+ " , [Current_SAPrating] = " + rdsap982improvementmeasuresIn.Current_SAPrating + ""
				+ ", [Current_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Current_SAPband) + "'"
				+ " , [Current_EIrating] = " + rdsap982improvementmeasuresIn.Current_EIrating + ""
				+ ", [Current_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Current_EIband) + "'"
				+ " , [Potential_SAPrating] = " + rdsap982improvementmeasuresIn.Potential_SAPrating + ""
				+ ", [Potential_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Potential_SAPband) + "'"
				+ " , [Potential_EIrating] = " + rdsap982improvementmeasuresIn.Potential_EIrating + ""
				+ ", [Potential_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Potential_EIband) + "'"
				+ " , [Enhanced_SAPrating] = " + rdsap982improvementmeasuresIn.Enhanced_SAPrating + ""
				+ ", [Enhanced_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Enhanced_SAPband) + "'"
				+ " , [Enhanced_EIrating] = " + rdsap982improvementmeasuresIn.Enhanced_EIrating + ""
				+ ", [Enhanced_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.Enhanced_EIband) + "'"
				+ " , [Current_SAPvalue] = " + rdsap982improvementmeasuresIn.Current_SAPvalue + ""
				+ ", [Potential_SAPvalue] = " + rdsap982improvementmeasuresIn.Potential_SAPvalue + ""
				+ ", [Enhanced_SAPvalue] = " + rdsap982improvementmeasuresIn.Enhanced_SAPvalue + ""
				+ ", [Current_EIvalue] = " + rdsap982improvementmeasuresIn.Current_EIvalue + ""
				+ ", [Potential_EIvalue] = " + rdsap982improvementmeasuresIn.Potential_EIvalue + ""
				+ ", [Enhanced_EIvalue] = " + rdsap982improvementmeasuresIn.Enhanced_EIvalue + ""
				+ ", [V_RecNumber] = " + rdsap982improvementmeasuresIn.V_RecNumber + ""
				+ ", [V_SAPvalue] = " + rdsap982improvementmeasuresIn.V_SAPvalue + ""
				+ ", [V_EIvalue] = " + rdsap982improvementmeasuresIn.V_EIvalue + ""
				+ ", [V_SAPrating] = " + rdsap982improvementmeasuresIn.V_SAPrating + ""
				+ ", [V_EIrating] = " + rdsap982improvementmeasuresIn.V_EIrating + ""
				+ ", [V_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.V_SAPband) + "'"
				+ " , [V_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.V_EIband) + "'"
				+ " , [V_CostSaving] = " + rdsap982improvementmeasuresIn.V_CostSaving + ""
				+ ", [V_SAPchange] = " + rdsap982improvementmeasuresIn.V_SAPchange + ""
				+ ", [V_EIchange] = " + rdsap982improvementmeasuresIn.V_EIchange + ""
				+ ", [V_Selected] = " + SqlHelpers.ConvertBooleanToBit(rdsap982improvementmeasuresIn.V_Selected) + ""
				+ ", [V_Status] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.V_Status) + "'"
				+ " , [V_Cancelled] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.V_Cancelled) + "'"
				+ " , [S_Potential_SAPvalue] = " + rdsap982improvementmeasuresIn.S_Potential_SAPvalue + ""
				+ ", [S_Potential_SAPrating] = " + rdsap982improvementmeasuresIn.S_Potential_SAPrating + ""
				+ ", [S_Potential_SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_Potential_SAPband) + "'"
				+ " , [S_Potential_EIvalue] = " + rdsap982improvementmeasuresIn.S_Potential_EIvalue + ""
				+ ", [S_Potential_EIrating] = " + rdsap982improvementmeasuresIn.S_Potential_EIrating + ""
				+ ", [S_Potential_EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap982improvementmeasuresIn.S_Potential_EIband) + "'"
				+ "  where [PropertyCode] = " + rdsap982improvementmeasuresIn.PropertyCode + ";";

			//Execute the SQL
			try
			{
				// Runs the update on the caller's server. This method reads no count back from
				// Execute, so it does not itself tell an update that changed a row from one that
				// matched nothing.
				server.Execute(strSQL);
			}
			catch (Exception exp)
			{
				// Wrapped the same way as in Create, with the update text handed to
				// DataAccessException together with the caught exception.
				throw new DataAccessException(strSQL, exp);
			}
		}
		
		//Delete
		public void DeleteRdSAP982ImprovementMeasures( long PropertyCode, SQLServer server )
		{
		
			// Declared before the try so the catch can include the statement text.
			string strSQL;
			// Removes every row for the property, not just one. For PropertyCode 77 the text is
			// "delete from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where
			// [PropertyCode] = 77;". The parameter is a long, unlike Select's int, so any code the
			// object's PropertyCode can hold can be passed here.
			strSQL = "delete from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [PropertyCode] = " + PropertyCode + ";";
			// Only the execution sits inside the try, because building the string from a long does
			// not throw.
			try
			{
				// Deleting for a property that has no row is not treated as an error by this
				// method, since it reads nothing back from Execute.
				server.Execute( strSQL);
			}
			catch (Exception exp)
			{
				// Any failure comes back as a DataAccessException built from the delete text, the
				// same pattern Select, Create and Update use, so callers handle all four methods'
				// errors alike.
				throw new DataAccessException(strSQL, exp);
			}
		}
	}
}
