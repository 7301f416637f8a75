/*
 * Reads, inserts, updates and deletes the single row of the P_Improvements_RDSAP table that
 * belongs to one PropertyCode, and moves it to or from a flat RdSap2009ImprovementsLh object whose
 * properties match the columns by name. Each operation builds its SQL statement as one string,
 * passes it to the SQLServer object the caller supplies, and rethrows any failure from that server
 * as a DataAccessException that carries the statement text. The insert and update methods switch
 * the calling thread to the invariant culture while they format numbers and restore the previous
 * culture before the statement runs. The class keeps no state between calls. Callers must keep the
 * order themselves: a row is inserted before it can be read or updated, and an update or delete of
 * a missing PropertyCode finds nothing to change.
 */
using System;
using System.Globalization;
using System.Threading;

using Lifespan.Common;

namespace Lifespan

{
	/// <summary>
	/// Has no fields, so nothing is shared between calls and one instance can serve any number of
	/// servers or threads. Every method takes the SQLServer to use as an argument and does not keep
	/// it. The columns are grouped into lettered improvement slots A through V. Each slot has the
	/// same seventeen fields, from RecNumber through Cancelled, and some slots have an extra
	/// Affects field. After the slots come four summary blocks named Current, S_Potential,
	/// Potential and Enhanced. Any column added to the table has to be added by hand to the select
	/// list, the object initializer, the insert column list, the insert value list and the update
	/// set list.
	/// </summary>
	public class RdSap2009ImprovementsLhDao
	{				
        /// <summary>
        /// Does nothing. The class needs no setup because all inputs, including the database
        /// connection wrapper, arrive as arguments on each call. Creating a new instance for every
        /// operation costs the same as reusing one.
        /// </summary>
        public RdSap2009ImprovementsLhDao()
		{
		}		
			
		/// <summary>
		/// Returns the row for PropertyCode as a new RdSap2009ImprovementsLh, or null when the
		/// server finds no row. It runs one SELECT, asks the server for one DataRow, and copies
		/// every named column into the property of the same name through ConvertAdapter, which
		/// picks the target type: Int32, Double, String or Boolean. Any exception thrown while
		/// fetching or converting, including a column name the row does not contain, comes out as a
		/// DataAccessException holding the query. A null result does not count as an error, so
		/// callers must check for it before they use the object.
		/// </summary>
		public RdSap2009ImprovementsLh SelectRdSap2009ImprovementsLh(int PropertyCode, SQLServer server) 
        {
            // The key is joined into the text as a bare number, so PropertyCode 42 yields "...
            // where [PropertyCode] = 42;". Unlike the insert and update methods, this one does not
            // switch the culture first, because only an int is formatted here. Every column the
            // initializer below reads must appear in this list. If a name is dropped here, the row
            // indexer below fails with a missing-column exception, which the catch wraps like any
            // other. The select also brings back EnergyCode, and the insert and update methods
            // never write that column.
            string query = "select [PropertyCode],[EnergyCode],[A_RecNumber],[A_SAPvalue],[A_EIvalue],[A_SAPrating],[A_EIrating],[A_SAPband],[A_EIband],[A_CO2emissions],[A_EnergyCost],[A_IndicativeCost],[A_CostSaving],[A_CO2reduction],[A_SAPchange],[A_EIchange],[A_Selected],[A_Status],[A_Cancelled],[A_Affects],[B_RecNumber],[B_SAPvalue],[B_EIvalue],[B_SAPrating],[B_EIrating],[B_SAPband],[B_EIband],[B_CO2emissions],[B_EnergyCost],[B_IndicativeCost],[B_CostSaving],[B_CO2reduction],[B_SAPchange],[B_EIchange],[B_Selected],[B_Status],[B_Cancelled],[B_Affects],[C_RecNumber],[C_SAPvalue],[C_EIvalue],[C_SAPrating],[C_EIrating],[C_SAPband],[C_EIband],[C_CO2emissions],[C_EnergyCost],[C_IndicativeCost],[C_CostSaving],[C_CO2reduction],[C_SAPchange],[C_EIchange],[C_Selected],[C_Status],[C_Cancelled],[D_RecNumber],[D_SAPvalue],[D_EIvalue],[D_SAPrating],[D_EIrating],[D_SAPband],[D_EIband],[D_CO2emissions],[D_EnergyCost],[D_IndicativeCost],[D_CostSaving],[D_CO2reduction],[D_SAPchange],[D_EIchange],[D_Selected],[D_Status],[D_Cancelled],[E_RecNumber],[E_SAPvalue],[E_EIvalue],[E_SAPrating],[E_EIrating],[E_SAPband],[E_EIband],[E_CO2emissions],[E_EnergyCost],[E_IndicativeCost],[E_CostSaving],[E_CO2reduction],[E_SAPchange],[E_EIchange],[E_Selected],[E_Status],[E_Cancelled],[F_RecNumber],[F_SAPvalue],[F_EIvalue],[F_SAPrating],[F_EIrating],[F_SAPband],[F_EIband],[F_CO2emissions],[F_EnergyCost],[F_IndicativeCost],[F_CostSaving],[F_CO2reduction],[F_SAPchange],[F_EIchange],[F_Selected],[F_Status],[F_Cancelled],[G_RecNumber],[G_SAPvalue],[G_EIvalue],[G_SAPrating],[G_EIrating],[G_SAPband],[G_EIband],[G_CO2emissions],[G_EnergyCost],[G_IndicativeCost],[G_CostSaving],[G_CO2reduction],[G_SAPchange],[G_EIchange],[G_Selected],[G_Status],[G_Cancelled],[H_RecNumber],[H_SAPvalue],[H_EIvalue],[H_SAPrating],[H_EIrating],[H_SAPband],[H_EIband],[H_CO2emissions],[H_EnergyCost],[H_IndicativeCost],[H_CostSaving],[H_CO2reduction],[H_SAPchange],[H_EIchange],[H_Selected],[H_Status],[H_Cancelled],[I_RecNumber],[I_SAPvalue],[I_EIvalue],[I_SAPrating],[I_EIrating],[I_SAPband],[I_EIband],[I_CO2emissions],[I_EnergyCost],[I_IndicativeCost],[I_CostSaving],[I_CO2reduction],[I_SAPchange],[I_EIchange],[I_Selected],[I_Status],[I_Cancelled],[J_RecNumber],[J_SAPvalue],[J_EIvalue],[J_SAPrating],[J_EIrating],[J_SAPband],[J_EIband],[J_CO2emissions],[J_EnergyCost],[J_IndicativeCost],[J_CostSaving],[J_CO2reduction],[J_SAPchange],[J_EIchange],[J_Selected],[J_Status],[J_Cancelled],[K_RecNumber],[K_SAPvalue],[K_EIvalue],[K_SAPrating],[K_EIrating],[K_SAPband],[K_EIband],[K_CO2emissions],[K_EnergyCost],[K_IndicativeCost],[K_CostSaving],[K_CO2reduction],[K_SAPchange],[K_EIchange],[K_Selected],[K_Status],[K_Cancelled],[L_RecNumber],[L_SAPvalue],[L_EIvalue],[L_SAPrating],[L_EIrating],[L_SAPband],[L_EIband],[L_CO2emissions],[L_EnergyCost],[L_IndicativeCost],[L_CostSaving],[L_CO2reduction],[L_SAPchange],[L_EIchange],[L_Selected],[L_Status],[L_Cancelled],[M_RecNumber],[M_SAPvalue],[M_EIvalue],[M_SAPrating],[M_EIrating],[M_SAPband],[M_EIband],[M_CO2emissions],[M_EnergyCost],[M_IndicativeCost],[M_CostSaving],[M_CO2reduction],[M_SAPchange],[M_EIchange],[M_Selected],[M_Status],[M_Cancelled],[N_RecNumber],[N_SAPvalue],[N_EIvalue],[N_SAPrating],[N_EIrating],[N_SAPband],[N_EIband],[N_CO2emissions],[N_EnergyCost],[N_IndicativeCost],[N_CostSaving],[N_CO2reduction],[N_SAPchange],[N_EIchange],[N_Selected],[N_Status],[N_Cancelled],[O_RecNumber],[O_SAPvalue],[O_EIvalue],[O_SAPrating],[O_EIrating],[O_SAPband],[O_EIband],[O_CO2emissions],[O_EnergyCost],[O_IndicativeCost],[O_CostSaving],[O_CO2reduction],[O_SAPchange],[O_EIchange],[O_Selected],[O_Status],[O_Cancelled],[P_RecNumber],[P_SAPvalue],[P_EIvalue],[P_SAPrating],[P_EIrating],[P_SAPband],[P_EIband],[P_CO2emissions],[P_EnergyCost],[P_IndicativeCost],[P_CostSaving],[P_CO2reduction],[P_SAPchange],[P_EIchange],[P_Selected],[P_Status],[P_Cancelled],[Q_RecNumber],[Q_SAPvalue],[Q_EIvalue],[Q_SAPrating],[Q_EIrating],[Q_SAPband],[Q_EIband],[Q_CO2emissions],[Q_EnergyCost],[Q_IndicativeCost],[Q_CostSaving],[Q_CO2reduction],[Q_SAPchange],[Q_EIchange],[Q_Selected],[Q_Status],[Q_Cancelled],[Q_Affects],[R_RecNumber],[R_SAPvalue],[R_EIvalue],[R_SAPrating],[R_EIrating],[R_SAPband],[R_EIband],[R_CO2emissions],[R_EnergyCost],[R_IndicativeCost],[R_CostSaving],[R_CO2reduction],[R_SAPchange],[R_EIchange],[R_Selected],[R_Status],[R_Cancelled],[S_RecNumber],[S_SAPvalue],[S_EIvalue],[S_SAPrating],[S_EIrating],[S_SAPband],[S_EIband],[S_CO2emissions],[S_EnergyCost],[S_IndicativeCost],[S_CostSaving],[S_CO2reduction],[S_SAPchange],[S_EIchange],[S_Selected],[S_Status],[S_Cancelled],[T_RecNumber],[T_SAPvalue],[T_EIvalue],[T_SAPrating],[T_EIrating],[T_SAPband],[T_EIband],[T_CO2emissions],[T_EnergyCost],[T_IndicativeCost],[T_CostSaving],[T_CO2reduction],[T_SAPchange],[T_EIchange],[T_Selected],[T_Status],[T_Cancelled],[U_RecNumber],[U_SAPvalue],[U_EIvalue],[U_SAPrating],[U_EIrating],[U_SAPband],[U_EIband],[U_CO2emissions],[U_EnergyCost],[U_IndicativeCost],[U_CostSaving],[U_CO2reduction],[U_SAPchange],[U_EIchange],[U_Selected],[U_Status],[U_Cancelled],[V_RecNumber],[V_SAPvalue],[V_EIvalue],[V_SAPrating],[V_EIrating],[V_SAPband],[V_EIband],[V_CO2emissions],[V_EnergyCost],[V_IndicativeCost],[V_CostSaving],[V_CO2reduction],[V_SAPchange],[V_EIchange],[V_Selected],[V_Status],[V_Cancelled],[Current_SAPvalue],[Current_SAPrating],[Current_SAPband],[Current_EIvalue],[Current_EIrating],[Current_EIband],[Current_CO2emissions],[Current_EnergyCost],[S_Potential_SAPvalue],[S_Potential_SAPrating],[S_Potential_SAPband],[S_Potential_EIvalue],[S_Potential_EIrating],[S_Potential_EIband],[S_Potential_CO2emissions],[S_Potential_EnergyCost],[Potential_SAPvalue],[Potential_SAPrating],[Potential_SAPband],[Potential_EIvalue],[Potential_EIrating],[Potential_EIband],[Potential_CO2emissions],[Potential_EnergyCost],[Enhanced_SAPvalue],[Enhanced_SAPrating],[Enhanced_SAPband],[Enhanced_EIvalue],[Enhanced_EIrating],[Enhanced_EIband],[Enhanced_CO2emissions],[Enhanced_EnergyCost] from [P_Improvements_RDSAP] where [PropertyCode] = " + PropertyCode + ";";				
						
			// Covers both the server call and the whole property mapping. A failure in either one
			// therefore reaches the caller as a single DataAccessException type, not as a raw
			// database or conversion exception. The early return of null also takes place inside
			// this block and is not caught, because returning does not throw.
			try {
												
							// GetDataRow is handed the full query text and is expected to give
							// back one row or null. This method does not show which row is used if
							// several rows share the PropertyCode. What happens to the connection
							// is up to the SQLServer object, since this method neither opens nor
							// closes anything.
							System.Data.DataRow row = server.GetDataRow( query );				
							// A null row is the only "not found" signal this method looks at. Any
							// other outcome goes on to the mapping, so a row with empty or NULL
							// columns is still turned into an object, with its values set by
							// whatever ConvertAdapter returns for such input.
							if( row == null ){							
								// Hands the null straight back to the caller without wrapping it.
								// Code that loads improvements for a property with no stored row
								// has to treat null as "nothing saved yet" and must not
								// dereference the result.
								return null;
							}else{
								return new RdSap2009ImprovementsLh { 
							PropertyCode = ConvertAdapter.					ToInt32( row[ "PropertyCode" ] ), 
							EnergyCode = ConvertAdapter.					ToInt32( row[ "EnergyCode" ] ), 
							A_RecNumber = ConvertAdapter.					ToInt32( row[ "A_RecNumber" ] ), 
							A_SAPvalue = ConvertAdapter.					ToDouble( row[ "A_SAPvalue" ] ), 
							A_EIvalue = ConvertAdapter.					ToDouble( row[ "A_EIvalue" ] ), 
							A_SAPrating = ConvertAdapter.					ToInt32( row[ "A_SAPrating" ] ), 
							A_EIrating = ConvertAdapter.					ToInt32( row[ "A_EIrating" ] ), 
							A_SAPband = ConvertAdapter.					ToString( row[ "A_SAPband" ] ), 
							A_EIband = ConvertAdapter.					ToString( row[ "A_EIband" ] ), 
							A_CO2emissions = ConvertAdapter.					ToDouble( row[ "A_CO2emissions" ] ), 
							A_EnergyCost = ConvertAdapter.					ToDouble( row[ "A_EnergyCost" ] ), 
							A_IndicativeCost = ConvertAdapter.					ToString( row[ "A_IndicativeCost" ] ), 
							A_CostSaving = ConvertAdapter.					ToInt32( row[ "A_CostSaving" ] ), 
							A_CO2reduction = ConvertAdapter.					ToDouble( row[ "A_CO2reduction" ] ), 
							A_SAPchange = ConvertAdapter.					ToDouble( row[ "A_SAPchange" ] ), 
							A_EIchange = ConvertAdapter.					ToDouble( row[ "A_EIchange" ] ), 
							A_Selected = ConvertAdapter.					ToBoolean( row[ "A_Selected" ] ), 
							A_Status = ConvertAdapter.					ToString( row[ "A_Status" ] ), 
							A_Cancelled = ConvertAdapter.					ToString( row[ "A_Cancelled" ] ), 
							A_Affects = ConvertAdapter.					ToString( row[ "A_Affects" ] ), 
							B_RecNumber = ConvertAdapter.					ToInt32( row[ "B_RecNumber" ] ), 
							B_SAPvalue = ConvertAdapter.					ToDouble( row[ "B_SAPvalue" ] ), 
							B_EIvalue = ConvertAdapter.					ToDouble( row[ "B_EIvalue" ] ), 
							B_SAPrating = ConvertAdapter.					ToInt32( row[ "B_SAPrating" ] ), 
							B_EIrating = ConvertAdapter.					ToInt32( row[ "B_EIrating" ] ), 
							B_SAPband = ConvertAdapter.					ToString( row[ "B_SAPband" ] ), 
							B_EIband = ConvertAdapter.					ToString( row[ "B_EIband" ] ), 
							B_CO2emissions = ConvertAdapter.					ToDouble( row[ "B_CO2emissions" ] ), 
							B_EnergyCost = ConvertAdapter.					ToDouble( row[ "B_EnergyCost" ] ), 
							B_IndicativeCost = ConvertAdapter.					ToString( row[ "B_IndicativeCost" ] ), 
							B_CostSaving = ConvertAdapter.					ToInt32( row[ "B_CostSaving" ] ), 
							B_CO2reduction = ConvertAdapter.					ToDouble( row[ "B_CO2reduction" ] ), 
							B_SAPchange = ConvertAdapter.					ToDouble( row[ "B_SAPchange" ] ), 
							B_EIchange = ConvertAdapter.					ToDouble( row[ "B_EIchange" ] ), 
							B_Selected = ConvertAdapter.					ToBoolean( row[ "B_Selected" ] ), 
							B_Status = ConvertAdapter.					ToString( row[ "B_Status" ] ), 
							B_Cancelled = ConvertAdapter.					ToString( row[ "B_Cancelled" ] ), 
							B_Affects = ConvertAdapter.					ToString( row[ "B_Affects" ] ), 
							C_RecNumber = ConvertAdapter.					ToInt32( row[ "C_RecNumber" ] ), 
							C_SAPvalue = ConvertAdapter.					ToDouble( row[ "C_SAPvalue" ] ), 
							C_EIvalue = ConvertAdapter.					ToDouble( row[ "C_EIvalue" ] ), 
							C_SAPrating = ConvertAdapter.					ToInt32( row[ "C_SAPrating" ] ), 
							C_EIrating = ConvertAdapter.					ToInt32( row[ "C_EIrating" ] ), 
							C_SAPband = ConvertAdapter.					ToString( row[ "C_SAPband" ] ), 
							C_EIband = ConvertAdapter.					ToString( row[ "C_EIband" ] ), 
							C_CO2emissions = ConvertAdapter.					ToDouble( row[ "C_CO2emissions" ] ), 
							C_EnergyCost = ConvertAdapter.					ToDouble( row[ "C_EnergyCost" ] ), 
							C_IndicativeCost = ConvertAdapter.					ToString( row[ "C_IndicativeCost" ] ), 
							C_CostSaving = ConvertAdapter.					ToInt32( row[ "C_CostSaving" ] ), 
							C_CO2reduction = ConvertAdapter.					ToDouble( row[ "C_CO2reduction" ] ), 
							C_SAPchange = ConvertAdapter.					ToDouble( row[ "C_SAPchange" ] ), 
							C_EIchange = ConvertAdapter.					ToDouble( row[ "C_EIchange" ] ), 
							C_Selected = ConvertAdapter.					ToBoolean( row[ "C_Selected" ] ), 
							C_Status = ConvertAdapter.					ToString( row[ "C_Status" ] ), 
							C_Cancelled = ConvertAdapter.					ToString( row[ "C_Cancelled" ] ), 
							D_RecNumber = ConvertAdapter.					ToInt32( row[ "D_RecNumber" ] ), 
							D_SAPvalue = ConvertAdapter.					ToDouble( row[ "D_SAPvalue" ] ), 
							D_EIvalue = ConvertAdapter.					ToDouble( row[ "D_EIvalue" ] ), 
							D_SAPrating = ConvertAdapter.					ToInt32( row[ "D_SAPrating" ] ), 
							D_EIrating = ConvertAdapter.					ToInt32( row[ "D_EIrating" ] ), 
							D_SAPband = ConvertAdapter.					ToString( row[ "D_SAPband" ] ), 
							D_EIband = ConvertAdapter.					ToString( row[ "D_EIband" ] ), 
							D_CO2emissions = ConvertAdapter.					ToDouble( row[ "D_CO2emissions" ] ), 
							D_EnergyCost = ConvertAdapter.					ToDouble( row[ "D_EnergyCost" ] ), 
							D_IndicativeCost = ConvertAdapter.					ToString( row[ "D_IndicativeCost" ] ), 
							D_CostSaving = ConvertAdapter.					ToInt32( row[ "D_CostSaving" ] ), 
							D_CO2reduction = ConvertAdapter.					ToDouble( row[ "D_CO2reduction" ] ), 
							D_SAPchange = ConvertAdapter.					ToDouble( row[ "D_SAPchange" ] ), 
							D_EIchange = ConvertAdapter.					ToDouble( row[ "D_EIchange" ] ), 
							D_Selected = ConvertAdapter.					ToBoolean( row[ "D_Selected" ] ), 
							D_Status = ConvertAdapter.					ToString( row[ "D_Status" ] ), 
							D_Cancelled = ConvertAdapter.					ToString( row[ "D_Cancelled" ] ), 
							E_RecNumber = ConvertAdapter.					ToInt32( row[ "E_RecNumber" ] ), 
							E_SAPvalue = ConvertAdapter.					ToDouble( row[ "E_SAPvalue" ] ), 
							E_EIvalue = ConvertAdapter.					ToDouble( row[ "E_EIvalue" ] ), 
							E_SAPrating = ConvertAdapter.					ToInt32( row[ "E_SAPrating" ] ), 
							E_EIrating = ConvertAdapter.					ToInt32( row[ "E_EIrating" ] ), 
							E_SAPband = ConvertAdapter.					ToString( row[ "E_SAPband" ] ), 
							E_EIband = ConvertAdapter.					ToString( row[ "E_EIband" ] ), 
							E_CO2emissions = ConvertAdapter.					ToDouble( row[ "E_CO2emissions" ] ), 
							E_EnergyCost = ConvertAdapter.					ToDouble( row[ "E_EnergyCost" ] ), 
							E_IndicativeCost = ConvertAdapter.					ToString( row[ "E_IndicativeCost" ] ), 
							E_CostSaving = ConvertAdapter.					ToInt32( row[ "E_CostSaving" ] ), 
							E_CO2reduction = ConvertAdapter.					ToDouble( row[ "E_CO2reduction" ] ), 
							E_SAPchange = ConvertAdapter.					ToDouble( row[ "E_SAPchange" ] ), 
							E_EIchange = ConvertAdapter.					ToDouble( row[ "E_EIchange" ] ), 
							E_Selected = ConvertAdapter.					ToBoolean( row[ "E_Selected" ] ), 
							E_Status = ConvertAdapter.					ToString( row[ "E_Status" ] ), 
							E_Cancelled = ConvertAdapter.					ToString( row[ "E_Cancelled" ] ), 
							F_RecNumber = ConvertAdapter.					ToInt32( row[ "F_RecNumber" ] ), 
							F_SAPvalue = ConvertAdapter.					ToDouble( row[ "F_SAPvalue" ] ), 
							F_EIvalue = ConvertAdapter.					ToDouble( row[ "F_EIvalue" ] ), 
							F_SAPrating = ConvertAdapter.					ToInt32( row[ "F_SAPrating" ] ), 
							F_EIrating = ConvertAdapter.					ToInt32( row[ "F_EIrating" ] ), 
							F_SAPband = ConvertAdapter.					ToString( row[ "F_SAPband" ] ), 
							F_EIband = ConvertAdapter.					ToString( row[ "F_EIband" ] ), 
							F_CO2emissions = ConvertAdapter.					ToDouble( row[ "F_CO2emissions" ] ), 
							F_EnergyCost = ConvertAdapter.					ToDouble( row[ "F_EnergyCost" ] ), 
							F_IndicativeCost = ConvertAdapter.					ToString( row[ "F_IndicativeCost" ] ), 
							F_CostSaving = ConvertAdapter.					ToInt32( row[ "F_CostSaving" ] ), 
							F_CO2reduction = ConvertAdapter.					ToDouble( row[ "F_CO2reduction" ] ), 
							F_SAPchange = ConvertAdapter.					ToDouble( row[ "F_SAPchange" ] ), 
							F_EIchange = ConvertAdapter.					ToDouble( row[ "F_EIchange" ] ), 
							F_Selected = ConvertAdapter.					ToBoolean( row[ "F_Selected" ] ), 
							F_Status = ConvertAdapter.					ToString( row[ "F_Status" ] ), 
							F_Cancelled = ConvertAdapter.					ToString( row[ "F_Cancelled" ] ), 
							G_RecNumber = ConvertAdapter.					ToInt32( row[ "G_RecNumber" ] ), 
							G_SAPvalue = ConvertAdapter.					ToDouble( row[ "G_SAPvalue" ] ), 
							G_EIvalue = ConvertAdapter.					ToDouble( row[ "G_EIvalue" ] ), 
							G_SAPrating = ConvertAdapter.					ToInt32( row[ "G_SAPrating" ] ), 
							G_EIrating = ConvertAdapter.					ToInt32( row[ "G_EIrating" ] ), 
							G_SAPband = ConvertAdapter.					ToString( row[ "G_SAPband" ] ), 
							G_EIband = ConvertAdapter.					ToString( row[ "G_EIband" ] ), 
							G_CO2emissions = ConvertAdapter.					ToDouble( row[ "G_CO2emissions" ] ), 
							G_EnergyCost = ConvertAdapter.					ToDouble( row[ "G_EnergyCost" ] ), 
							G_IndicativeCost = ConvertAdapter.					ToString( row[ "G_IndicativeCost" ] ), 
							G_CostSaving = ConvertAdapter.					ToInt32( row[ "G_CostSaving" ] ), 
							G_CO2reduction = ConvertAdapter.					ToDouble( row[ "G_CO2reduction" ] ), 
							G_SAPchange = ConvertAdapter.					ToDouble( row[ "G_SAPchange" ] ), 
							G_EIchange = ConvertAdapter.					ToDouble( row[ "G_EIchange" ] ), 
							G_Selected = ConvertAdapter.					ToBoolean( row[ "G_Selected" ] ), 
							G_Status = ConvertAdapter.					ToString( row[ "G_Status" ] ), 
							G_Cancelled = ConvertAdapter.					ToString( row[ "G_Cancelled" ] ), 
							H_RecNumber = ConvertAdapter.					ToInt32( row[ "H_RecNumber" ] ), 
							H_SAPvalue = ConvertAdapter.					ToDouble( row[ "H_SAPvalue" ] ), 
							H_EIvalue = ConvertAdapter.					ToDouble( row[ "H_EIvalue" ] ), 
							H_SAPrating = ConvertAdapter.					ToInt32( row[ "H_SAPrating" ] ), 
							H_EIrating = ConvertAdapter.					ToInt32( row[ "H_EIrating" ] ), 
							H_SAPband = ConvertAdapter.					ToString( row[ "H_SAPband" ] ), 
							H_EIband = ConvertAdapter.					ToString( row[ "H_EIband" ] ), 
							H_CO2emissions = ConvertAdapter.					ToDouble( row[ "H_CO2emissions" ] ), 
							H_EnergyCost = ConvertAdapter.					ToDouble( row[ "H_EnergyCost" ] ), 
							H_IndicativeCost = ConvertAdapter.					ToString( row[ "H_IndicativeCost" ] ), 
							H_CostSaving = ConvertAdapter.					ToInt32( row[ "H_CostSaving" ] ), 
							H_CO2reduction = ConvertAdapter.					ToDouble( row[ "H_CO2reduction" ] ), 
							H_SAPchange = ConvertAdapter.					ToDouble( row[ "H_SAPchange" ] ), 
							H_EIchange = ConvertAdapter.					ToDouble( row[ "H_EIchange" ] ), 
							H_Selected = ConvertAdapter.					ToBoolean( row[ "H_Selected" ] ), 
							H_Status = ConvertAdapter.					ToString( row[ "H_Status" ] ), 
							H_Cancelled = ConvertAdapter.					ToString( row[ "H_Cancelled" ] ), 
							I_RecNumber = ConvertAdapter.					ToInt32( row[ "I_RecNumber" ] ), 
							I_SAPvalue = ConvertAdapter.					ToDouble( row[ "I_SAPvalue" ] ), 
							I_EIvalue = ConvertAdapter.					ToDouble( row[ "I_EIvalue" ] ), 
							I_SAPrating = ConvertAdapter.					ToInt32( row[ "I_SAPrating" ] ), 
							I_EIrating = ConvertAdapter.					ToInt32( row[ "I_EIrating" ] ), 
							I_SAPband = ConvertAdapter.					ToString( row[ "I_SAPband" ] ), 
							I_EIband = ConvertAdapter.					ToString( row[ "I_EIband" ] ), 
							I_CO2emissions = ConvertAdapter.					ToDouble( row[ "I_CO2emissions" ] ), 
							I_EnergyCost = ConvertAdapter.					ToDouble( row[ "I_EnergyCost" ] ), 
							I_IndicativeCost = ConvertAdapter.					ToString( row[ "I_IndicativeCost" ] ), 
							I_CostSaving = ConvertAdapter.					ToInt32( row[ "I_CostSaving" ] ), 
							I_CO2reduction = ConvertAdapter.					ToDouble( row[ "I_CO2reduction" ] ), 
							I_SAPchange = ConvertAdapter.					ToDouble( row[ "I_SAPchange" ] ), 
							I_EIchange = ConvertAdapter.					ToDouble( row[ "I_EIchange" ] ), 
							I_Selected = ConvertAdapter.					ToBoolean( row[ "I_Selected" ] ), 
							I_Status = ConvertAdapter.					ToString( row[ "I_Status" ] ), 
							I_Cancelled = ConvertAdapter.					ToString( row[ "I_Cancelled" ] ), 
							J_RecNumber = ConvertAdapter.					ToInt32( row[ "J_RecNumber" ] ), 
							J_SAPvalue = ConvertAdapter.					ToDouble( row[ "J_SAPvalue" ] ), 
							J_EIvalue = ConvertAdapter.					ToDouble( row[ "J_EIvalue" ] ), 
							J_SAPrating = ConvertAdapter.					ToInt32( row[ "J_SAPrating" ] ), 
							J_EIrating = ConvertAdapter.					ToInt32( row[ "J_EIrating" ] ), 
							J_SAPband = ConvertAdapter.					ToString( row[ "J_SAPband" ] ), 
							J_EIband = ConvertAdapter.					ToString( row[ "J_EIband" ] ), 
							J_CO2emissions = ConvertAdapter.					ToDouble( row[ "J_CO2emissions" ] ), 
							J_EnergyCost = ConvertAdapter.					ToDouble( row[ "J_EnergyCost" ] ), 
							J_IndicativeCost = ConvertAdapter.					ToString( row[ "J_IndicativeCost" ] ), 
							J_CostSaving = ConvertAdapter.					ToInt32( row[ "J_CostSaving" ] ), 
							J_CO2reduction = ConvertAdapter.					ToDouble( row[ "J_CO2reduction" ] ), 
							J_SAPchange = ConvertAdapter.					ToDouble( row[ "J_SAPchange" ] ), 
							J_EIchange = ConvertAdapter.					ToDouble( row[ "J_EIchange" ] ), 
							J_Selected = ConvertAdapter.					ToBoolean( row[ "J_Selected" ] ), 
							J_Status = ConvertAdapter.					ToString( row[ "J_Status" ] ), 
							J_Cancelled = ConvertAdapter.					ToString( row[ "J_Cancelled" ] ), 
							K_RecNumber = ConvertAdapter.					ToInt32( row[ "K_RecNumber" ] ), 
							K_SAPvalue = ConvertAdapter.					ToDouble( row[ "K_SAPvalue" ] ), 
							K_EIvalue = ConvertAdapter.					ToDouble( row[ "K_EIvalue" ] ), 
							K_SAPrating = ConvertAdapter.					ToInt32( row[ "K_SAPrating" ] ), 
							K_EIrating = ConvertAdapter.					ToInt32( row[ "K_EIrating" ] ), 
							K_SAPband = ConvertAdapter.					ToString( row[ "K_SAPband" ] ), 
							K_EIband = ConvertAdapter.					ToString( row[ "K_EIband" ] ), 
							K_CO2emissions = ConvertAdapter.					ToDouble( row[ "K_CO2emissions" ] ), 
							K_EnergyCost = ConvertAdapter.					ToDouble( row[ "K_EnergyCost" ] ), 
							K_IndicativeCost = ConvertAdapter.					ToString( row[ "K_IndicativeCost" ] ), 
							K_CostSaving = ConvertAdapter.					ToInt32( row[ "K_CostSaving" ] ), 
							K_CO2reduction = ConvertAdapter.					ToDouble( row[ "K_CO2reduction" ] ), 
							K_SAPchange = ConvertAdapter.					ToDouble( row[ "K_SAPchange" ] ), 
							K_EIchange = ConvertAdapter.					ToDouble( row[ "K_EIchange" ] ), 
							K_Selected = ConvertAdapter.					ToBoolean( row[ "K_Selected" ] ), 
							K_Status = ConvertAdapter.					ToString( row[ "K_Status" ] ), 
							K_Cancelled = ConvertAdapter.					ToString( row[ "K_Cancelled" ] ), 
							L_RecNumber = ConvertAdapter.					ToInt32( row[ "L_RecNumber" ] ), 
							L_SAPvalue = ConvertAdapter.					ToDouble( row[ "L_SAPvalue" ] ), 
							L_EIvalue = ConvertAdapter.					ToDouble( row[ "L_EIvalue" ] ), 
							L_SAPrating = ConvertAdapter.					ToInt32( row[ "L_SAPrating" ] ), 
							L_EIrating = ConvertAdapter.					ToInt32( row[ "L_EIrating" ] ), 
							L_SAPband = ConvertAdapter.					ToString( row[ "L_SAPband" ] ), 
							L_EIband = ConvertAdapter.					ToString( row[ "L_EIband" ] ), 
							L_CO2emissions = ConvertAdapter.					ToDouble( row[ "L_CO2emissions" ] ), 
							L_EnergyCost = ConvertAdapter.					ToDouble( row[ "L_EnergyCost" ] ), 
							L_IndicativeCost = ConvertAdapter.					ToString( row[ "L_IndicativeCost" ] ), 
							L_CostSaving = ConvertAdapter.					ToInt32( row[ "L_CostSaving" ] ), 
							L_CO2reduction = ConvertAdapter.					ToDouble( row[ "L_CO2reduction" ] ), 
							L_SAPchange = ConvertAdapter.					ToDouble( row[ "L_SAPchange" ] ), 
							L_EIchange = ConvertAdapter.					ToDouble( row[ "L_EIchange" ] ), 
							L_Selected = ConvertAdapter.					ToBoolean( row[ "L_Selected" ] ), 
							L_Status = ConvertAdapter.					ToString( row[ "L_Status" ] ), 
							L_Cancelled = ConvertAdapter.					ToString( row[ "L_Cancelled" ] ), 
							M_RecNumber = ConvertAdapter.					ToInt32( row[ "M_RecNumber" ] ), 
							M_SAPvalue = ConvertAdapter.					ToDouble( row[ "M_SAPvalue" ] ), 
							M_EIvalue = ConvertAdapter.					ToDouble( row[ "M_EIvalue" ] ), 
							M_SAPrating = ConvertAdapter.					ToInt32( row[ "M_SAPrating" ] ), 
							M_EIrating = ConvertAdapter.					ToInt32( row[ "M_EIrating" ] ), 
							M_SAPband = ConvertAdapter.					ToString( row[ "M_SAPband" ] ), 
							M_EIband = ConvertAdapter.					ToString( row[ "M_EIband" ] ), 
							M_CO2emissions = ConvertAdapter.					ToDouble( row[ "M_CO2emissions" ] ), 
							M_EnergyCost = ConvertAdapter.					ToDouble( row[ "M_EnergyCost" ] ), 
							M_IndicativeCost = ConvertAdapter.					ToString( row[ "M_IndicativeCost" ] ), 
							M_CostSaving = ConvertAdapter.					ToInt32( row[ "M_CostSaving" ] ), 
							M_CO2reduction = ConvertAdapter.					ToDouble( row[ "M_CO2reduction" ] ), 
							M_SAPchange = ConvertAdapter.					ToDouble( row[ "M_SAPchange" ] ), 
							M_EIchange = ConvertAdapter.					ToDouble( row[ "M_EIchange" ] ), 
							M_Selected = ConvertAdapter.					ToBoolean( row[ "M_Selected" ] ), 
							M_Status = ConvertAdapter.					ToString( row[ "M_Status" ] ), 
							M_Cancelled = ConvertAdapter.					ToString( row[ "M_Cancelled" ] ), 
							N_RecNumber = ConvertAdapter.					ToInt32( row[ "N_RecNumber" ] ), 
							N_SAPvalue = ConvertAdapter.					ToDouble( row[ "N_SAPvalue" ] ), 
							N_EIvalue = ConvertAdapter.					ToDouble( row[ "N_EIvalue" ] ), 
							N_SAPrating = ConvertAdapter.					ToInt32( row[ "N_SAPrating" ] ), 
							N_EIrating = ConvertAdapter.					ToInt32( row[ "N_EIrating" ] ), 
							N_SAPband = ConvertAdapter.					ToString( row[ "N_SAPband" ] ), 
							N_EIband = ConvertAdapter.					ToString( row[ "N_EIband" ] ), 
							N_CO2emissions = ConvertAdapter.					ToDouble( row[ "N_CO2emissions" ] ), 
							N_EnergyCost = ConvertAdapter.					ToDouble( row[ "N_EnergyCost" ] ), 
							N_IndicativeCost = ConvertAdapter.					ToString( row[ "N_IndicativeCost" ] ), 
							N_CostSaving = ConvertAdapter.					ToInt32( row[ "N_CostSaving" ] ), 
							N_CO2reduction = ConvertAdapter.					ToDouble( row[ "N_CO2reduction" ] ), 
							N_SAPchange = ConvertAdapter.					ToDouble( row[ "N_SAPchange" ] ), 
							N_EIchange = ConvertAdapter.					ToDouble( row[ "N_EIchange" ] ), 
							N_Selected = ConvertAdapter.					ToBoolean( row[ "N_Selected" ] ), 
							N_Status = ConvertAdapter.					ToString( row[ "N_Status" ] ), 
							N_Cancelled = ConvertAdapter.					ToString( row[ "N_Cancelled" ] ), 
							O_RecNumber = ConvertAdapter.					ToInt32( row[ "O_RecNumber" ] ), 
							O_SAPvalue = ConvertAdapter.					ToDouble( row[ "O_SAPvalue" ] ), 
							O_EIvalue = ConvertAdapter.					ToDouble( row[ "O_EIvalue" ] ), 
							O_SAPrating = ConvertAdapter.					ToInt32( row[ "O_SAPrating" ] ), 
							O_EIrating = ConvertAdapter.					ToInt32( row[ "O_EIrating" ] ), 
							O_SAPband = ConvertAdapter.					ToString( row[ "O_SAPband" ] ), 
							O_EIband = ConvertAdapter.					ToString( row[ "O_EIband" ] ), 
							O_CO2emissions = ConvertAdapter.					ToDouble( row[ "O_CO2emissions" ] ), 
							O_EnergyCost = ConvertAdapter.					ToDouble( row[ "O_EnergyCost" ] ), 
							O_IndicativeCost = ConvertAdapter.					ToString( row[ "O_IndicativeCost" ] ), 
							O_CostSaving = ConvertAdapter.					ToInt32( row[ "O_CostSaving" ] ), 
							O_CO2reduction = ConvertAdapter.					ToDouble( row[ "O_CO2reduction" ] ), 
							O_SAPchange = ConvertAdapter.					ToDouble( row[ "O_SAPchange" ] ), 
							O_EIchange = ConvertAdapter.					ToDouble( row[ "O_EIchange" ] ), 
							O_Selected = ConvertAdapter.					ToBoolean( row[ "O_Selected" ] ), 
							O_Status = ConvertAdapter.					ToString( row[ "O_Status" ] ), 
							O_Cancelled = ConvertAdapter.					ToString( row[ "O_Cancelled" ] ), 
							P_RecNumber = ConvertAdapter.					ToInt32( row[ "P_RecNumber" ] ), 
							P_SAPvalue = ConvertAdapter.					ToDouble( row[ "P_SAPvalue" ] ), 
							P_EIvalue = ConvertAdapter.					ToDouble( row[ "P_EIvalue" ] ), 
							P_SAPrating = ConvertAdapter.					ToInt32( row[ "P_SAPrating" ] ), 
							P_EIrating = ConvertAdapter.					ToInt32( row[ "P_EIrating" ] ), 
							P_SAPband = ConvertAdapter.					ToString( row[ "P_SAPband" ] ), 
							P_EIband = ConvertAdapter.					ToString( row[ "P_EIband" ] ), 
							P_CO2emissions = ConvertAdapter.					ToDouble( row[ "P_CO2emissions" ] ), 
							P_EnergyCost = ConvertAdapter.					ToDouble( row[ "P_EnergyCost" ] ), 
							P_IndicativeCost = ConvertAdapter.					ToString( row[ "P_IndicativeCost" ] ), 
							P_CostSaving = ConvertAdapter.					ToInt32( row[ "P_CostSaving" ] ), 
							P_CO2reduction = ConvertAdapter.					ToDouble( row[ "P_CO2reduction" ] ), 
							P_SAPchange = ConvertAdapter.					ToDouble( row[ "P_SAPchange" ] ), 
							P_EIchange = ConvertAdapter.					ToDouble( row[ "P_EIchange" ] ), 
							P_Selected = ConvertAdapter.					ToBoolean( row[ "P_Selected" ] ), 
							P_Status = ConvertAdapter.					ToString( row[ "P_Status" ] ), 
							P_Cancelled = ConvertAdapter.					ToString( row[ "P_Cancelled" ] ), 
							Q_RecNumber = ConvertAdapter.					ToInt32( row[ "Q_RecNumber" ] ), 
							Q_SAPvalue = ConvertAdapter.					ToDouble( row[ "Q_SAPvalue" ] ), 
							Q_EIvalue = ConvertAdapter.					ToDouble( row[ "Q_EIvalue" ] ), 
							Q_SAPrating = ConvertAdapter.					ToInt32( row[ "Q_SAPrating" ] ), 
							Q_EIrating = ConvertAdapter.					ToInt32( row[ "Q_EIrating" ] ), 
							Q_SAPband = ConvertAdapter.					ToString( row[ "Q_SAPband" ] ), 
							Q_EIband = ConvertAdapter.					ToString( row[ "Q_EIband" ] ), 
							Q_CO2emissions = ConvertAdapter.					ToDouble( row[ "Q_CO2emissions" ] ), 
							Q_EnergyCost = ConvertAdapter.					ToDouble( row[ "Q_EnergyCost" ] ), 
							Q_IndicativeCost = ConvertAdapter.					ToString( row[ "Q_IndicativeCost" ] ), 
							Q_CostSaving = ConvertAdapter.					ToInt32( row[ "Q_CostSaving" ] ), 
							Q_CO2reduction = ConvertAdapter.					ToDouble( row[ "Q_CO2reduction" ] ), 
							Q_SAPchange = ConvertAdapter.					ToDouble( row[ "Q_SAPchange" ] ), 
							Q_EIchange = ConvertAdapter.					ToDouble( row[ "Q_EIchange" ] ), 
							Q_Selected = ConvertAdapter.					ToBoolean( row[ "Q_Selected" ] ), 
							Q_Status = ConvertAdapter.					ToString( row[ "Q_Status" ] ), 
							Q_Cancelled = ConvertAdapter.					ToString( row[ "Q_Cancelled" ] ), 
							Q_Affects = ConvertAdapter.					ToString( row[ "Q_Affects" ] ), 
							R_RecNumber = ConvertAdapter.					ToInt32( row[ "R_RecNumber" ] ), 
							R_SAPvalue = ConvertAdapter.					ToDouble( row[ "R_SAPvalue" ] ), 
							R_EIvalue = ConvertAdapter.					ToDouble( row[ "R_EIvalue" ] ), 
							R_SAPrating = ConvertAdapter.					ToInt32( row[ "R_SAPrating" ] ), 
							R_EIrating = ConvertAdapter.					ToInt32( row[ "R_EIrating" ] ), 
							R_SAPband = ConvertAdapter.					ToString( row[ "R_SAPband" ] ), 
							R_EIband = ConvertAdapter.					ToString( row[ "R_EIband" ] ), 
							R_CO2emissions = ConvertAdapter.					ToDouble( row[ "R_CO2emissions" ] ), 
							R_EnergyCost = ConvertAdapter.					ToDouble( row[ "R_EnergyCost" ] ), 
							R_IndicativeCost = ConvertAdapter.					ToString( row[ "R_IndicativeCost" ] ), 
							R_CostSaving = ConvertAdapter.					ToInt32( row[ "R_CostSaving" ] ), 
							R_CO2reduction = ConvertAdapter.					ToDouble( row[ "R_CO2reduction" ] ), 
							R_SAPchange = ConvertAdapter.					ToDouble( row[ "R_SAPchange" ] ), 
							R_EIchange = ConvertAdapter.					ToDouble( row[ "R_EIchange" ] ), 
							R_Selected = ConvertAdapter.					ToBoolean( row[ "R_Selected" ] ), 
							R_Status = ConvertAdapter.					ToString( row[ "R_Status" ] ), 
							R_Cancelled = ConvertAdapter.					ToString( row[ "R_Cancelled" ] ), 
							S_RecNumber = ConvertAdapter.					ToInt32( row[ "S_RecNumber" ] ), 
							S_SAPvalue = ConvertAdapter.					ToDouble( row[ "S_SAPvalue" ] ), 
							S_EIvalue = ConvertAdapter.					ToDouble( row[ "S_EIvalue" ] ), 
							S_SAPrating = ConvertAdapter.					ToInt32( row[ "S_SAPrating" ] ), 
							S_EIrating = ConvertAdapter.					ToInt32( row[ "S_EIrating" ] ), 
							S_SAPband = ConvertAdapter.					ToString( row[ "S_SAPband" ] ), 
							S_EIband = ConvertAdapter.					ToString( row[ "S_EIband" ] ), 
							S_CO2emissions = ConvertAdapter.					ToDouble( row[ "S_CO2emissions" ] ), 
							S_EnergyCost = ConvertAdapter.					ToDouble( row[ "S_EnergyCost" ] ), 
							S_IndicativeCost = ConvertAdapter.					ToString( row[ "S_IndicativeCost" ] ), 
							S_CostSaving = ConvertAdapter.					ToInt32( row[ "S_CostSaving" ] ), 
							S_CO2reduction = ConvertAdapter.					ToDouble( row[ "S_CO2reduction" ] ), 
							S_SAPchange = ConvertAdapter.					ToDouble( row[ "S_SAPchange" ] ), 
							S_EIchange = ConvertAdapter.					ToDouble( row[ "S_EIchange" ] ), 
							S_Selected = ConvertAdapter.					ToBoolean( row[ "S_Selected" ] ), 
							S_Status = ConvertAdapter.					ToString( row[ "S_Status" ] ), 
							S_Cancelled = ConvertAdapter.					ToString( row[ "S_Cancelled" ] ), 
							T_RecNumber = ConvertAdapter.					ToInt32( row[ "T_RecNumber" ] ), 
							T_SAPvalue = ConvertAdapter.					ToDouble( row[ "T_SAPvalue" ] ), 
							T_EIvalue = ConvertAdapter.					ToDouble( row[ "T_EIvalue" ] ), 
							T_SAPrating = ConvertAdapter.					ToInt32( row[ "T_SAPrating" ] ), 
							T_EIrating = ConvertAdapter.					ToInt32( row[ "T_EIrating" ] ), 
							T_SAPband = ConvertAdapter.					ToString( row[ "T_SAPband" ] ), 
							T_EIband = ConvertAdapter.					ToString( row[ "T_EIband" ] ), 
							T_CO2emissions = ConvertAdapter.					ToDouble( row[ "T_CO2emissions" ] ), 
							T_EnergyCost = ConvertAdapter.					ToDouble( row[ "T_EnergyCost" ] ), 
							T_IndicativeCost = ConvertAdapter.					ToString( row[ "T_IndicativeCost" ] ), 
							T_CostSaving = ConvertAdapter.					ToInt32( row[ "T_CostSaving" ] ), 
							T_CO2reduction = ConvertAdapter.					ToDouble( row[ "T_CO2reduction" ] ), 
							T_SAPchange = ConvertAdapter.					ToDouble( row[ "T_SAPchange" ] ), 
							T_EIchange = ConvertAdapter.					ToDouble( row[ "T_EIchange" ] ), 
							T_Selected = ConvertAdapter.					ToBoolean( row[ "T_Selected" ] ), 
							T_Status = ConvertAdapter.					ToString( row[ "T_Status" ] ), 
							T_Cancelled = ConvertAdapter.					ToString( row[ "T_Cancelled" ] ), 
							U_RecNumber = ConvertAdapter.					ToInt32( row[ "U_RecNumber" ] ), 
							U_SAPvalue = ConvertAdapter.					ToDouble( row[ "U_SAPvalue" ] ), 
							U_EIvalue = ConvertAdapter.					ToDouble( row[ "U_EIvalue" ] ), 
							U_SAPrating = ConvertAdapter.					ToInt32( row[ "U_SAPrating" ] ), 
							U_EIrating = ConvertAdapter.					ToInt32( row[ "U_EIrating" ] ), 
							U_SAPband = ConvertAdapter.					ToString( row[ "U_SAPband" ] ), 
							U_EIband = ConvertAdapter.					ToString( row[ "U_EIband" ] ), 
							U_CO2emissions = ConvertAdapter.					ToDouble( row[ "U_CO2emissions" ] ), 
							U_EnergyCost = ConvertAdapter.					ToDouble( row[ "U_EnergyCost" ] ), 
							U_IndicativeCost = ConvertAdapter.					ToString( row[ "U_IndicativeCost" ] ), 
							U_CostSaving = ConvertAdapter.					ToInt32( row[ "U_CostSaving" ] ), 
							U_CO2reduction = ConvertAdapter.					ToDouble( row[ "U_CO2reduction" ] ), 
							U_SAPchange = ConvertAdapter.					ToDouble( row[ "U_SAPchange" ] ), 
							U_EIchange = ConvertAdapter.					ToDouble( row[ "U_EIchange" ] ), 
							U_Selected = ConvertAdapter.					ToBoolean( row[ "U_Selected" ] ), 
							U_Status = ConvertAdapter.					ToString( row[ "U_Status" ] ), 
							U_Cancelled = ConvertAdapter.					ToString( row[ "U_Cancelled" ] ), 
							V_RecNumber = ConvertAdapter.					ToInt32( row[ "V_RecNumber" ] ), 
							V_SAPvalue = ConvertAdapter.					ToDouble( row[ "V_SAPvalue" ] ), 
							V_EIvalue = ConvertAdapter.					ToDouble( row[ "V_EIvalue" ] ), 
							V_SAPrating = ConvertAdapter.					ToInt32( row[ "V_SAPrating" ] ), 
							V_EIrating = ConvertAdapter.					ToInt32( row[ "V_EIrating" ] ), 
							V_SAPband = ConvertAdapter.					ToString( row[ "V_SAPband" ] ), 
							V_EIband = ConvertAdapter.					ToString( row[ "V_EIband" ] ), 
							V_CO2emissions = ConvertAdapter.					ToDouble( row[ "V_CO2emissions" ] ), 
							V_EnergyCost = ConvertAdapter.					ToDouble( row[ "V_EnergyCost" ] ), 
							V_IndicativeCost = ConvertAdapter.					ToString( row[ "V_IndicativeCost" ] ), 
							V_CostSaving = ConvertAdapter.					ToInt32( row[ "V_CostSaving" ] ), 
							V_CO2reduction = ConvertAdapter.					ToDouble( row[ "V_CO2reduction" ] ), 
							V_SAPchange = ConvertAdapter.					ToDouble( row[ "V_SAPchange" ] ), 
							V_EIchange = ConvertAdapter.					ToDouble( row[ "V_EIchange" ] ), 
							V_Selected = ConvertAdapter.					ToBoolean( row[ "V_Selected" ] ), 
							V_Status = ConvertAdapter.					ToString( row[ "V_Status" ] ), 
							V_Cancelled = ConvertAdapter.					ToString( row[ "V_Cancelled" ] ), 
							Current_SAPvalue = ConvertAdapter.					ToDouble( row[ "Current_SAPvalue" ] ), 
							Current_SAPrating = ConvertAdapter.					ToInt32( row[ "Current_SAPrating" ] ), 
							Current_SAPband = ConvertAdapter.					ToString( row[ "Current_SAPband" ] ), 
							Current_EIvalue = ConvertAdapter.					ToDouble( row[ "Current_EIvalue" ] ), 
							Current_EIrating = ConvertAdapter.					ToInt32( row[ "Current_EIrating" ] ), 
							Current_EIband = ConvertAdapter.					ToString( row[ "Current_EIband" ] ), 
							Current_CO2emissions = ConvertAdapter.					ToDouble( row[ "Current_CO2emissions" ] ), 
							Current_EnergyCost = ConvertAdapter.					ToDouble( row[ "Current_EnergyCost" ] ), 
							S_Potential_SAPvalue = ConvertAdapter.					ToDouble( row[ "S_Potential_SAPvalue" ] ), 
							S_Potential_SAPrating = ConvertAdapter.					ToInt32( row[ "S_Potential_SAPrating" ] ), 
							S_Potential_SAPband = ConvertAdapter.					ToString( row[ "S_Potential_SAPband" ] ), 
							S_Potential_EIvalue = ConvertAdapter.					ToDouble( row[ "S_Potential_EIvalue" ] ), 
							S_Potential_EIrating = ConvertAdapter.					ToInt32( row[ "S_Potential_EIrating" ] ), 
							S_Potential_EIband = ConvertAdapter.					ToString( row[ "S_Potential_EIband" ] ), 
							S_Potential_CO2emissions = ConvertAdapter.					ToDouble( row[ "S_Potential_CO2emissions" ] ), 
							S_Potential_EnergyCost = ConvertAdapter.					ToDouble( row[ "S_Potential_EnergyCost" ] ), 
							Potential_SAPvalue = ConvertAdapter.					ToDouble( row[ "Potential_SAPvalue" ] ), 
							Potential_SAPrating = ConvertAdapter.					ToInt32( row[ "Potential_SAPrating" ] ), 
							Potential_SAPband = ConvertAdapter.					ToString( row[ "Potential_SAPband" ] ), 
							Potential_EIvalue = ConvertAdapter.					ToDouble( row[ "Potential_EIvalue" ] ), 
							Potential_EIrating = ConvertAdapter.					ToInt32( row[ "Potential_EIrating" ] ), 
							Potential_EIband = ConvertAdapter.					ToString( row[ "Potential_EIband" ] ), 
							Potential_CO2emissions = ConvertAdapter.					ToDouble( row[ "Potential_CO2emissions" ] ), 
							Potential_EnergyCost = ConvertAdapter.					ToDouble( row[ "Potential_EnergyCost" ] ), 
							Enhanced_SAPvalue = ConvertAdapter.					ToDouble( row[ "Enhanced_SAPvalue" ] ), 
							Enhanced_SAPrating = ConvertAdapter.					ToInt32( row[ "Enhanced_SAPrating" ] ), 
							Enhanced_SAPband = ConvertAdapter.					ToString( row[ "Enhanced_SAPband" ] ), 
							Enhanced_EIvalue = ConvertAdapter.					ToDouble( row[ "Enhanced_EIvalue" ] ), 
							Enhanced_EIrating = ConvertAdapter.					ToInt32( row[ "Enhanced_EIrating" ] ), 
							Enhanced_EIband = ConvertAdapter.					ToString( row[ "Enhanced_EIband" ] ), 
							Enhanced_CO2emissions = ConvertAdapter.					ToDouble( row[ "Enhanced_CO2emissions" ] ), 
							Enhanced_EnergyCost = ConvertAdapter.					ToDouble( row[ "Enhanced_EnergyCost" ] )
								};							
							}
			
			} catch( Exception e ){
					// Wraps the original exception together with the exact query text, so the
					// statement that failed can be read from the exception and the first cause
					// stays reachable as its inner exception. Every failure path in this method
					// ends here, whether it comes from the server, the row indexer or a
					// ConvertAdapter call, so callers only need to catch DataAccessException.
					throw new DataAccessException( query, e );
				}
		}
				
	
		/// <summary>
		/// Adds a new row built from every written property of the object in one INSERT statement.
		/// It works in two phases. In the first, it builds the text under the invariant culture and
		/// restores the caller's culture in a finally block. In the second, it runs the text
		/// through the server and wraps any error. Because building the text sits outside the
		/// second try, an exception raised while building it, such as from a null argument, reaches
		/// the caller unwrapped, not as a DataAccessException. The method does not check whether a
		/// row for the PropertyCode already exists. What happens on a duplicate depends on the
		/// table's own constraints.
		/// </summary>
		public void CreateRdSap2009ImprovementsLh ( RdSap2009ImprovementsLh rdsap2009improvementslhIn, SQLServer server)
        {
            // The column list and the value list are matched by position only. Each "+ ," line
            // below must stay in the same order as the bracketed names here, or values land in the
            // wrong columns without any error as long as the types still convert. As in the
            // select, only the A, B and Q slots include _Affects. The four summary blocks come
            // last, each in the order value, rating, band, EI value, EI rating, EI band, CO2
            // emissions, energy cost. Numeric values are turned into text by C# string
            // concatenation under the invariant culture, so a double such as 12.5 is written as
            // 12.5 on any host. Booleans go through ConvertBooleanToBit so the statement receives
            // a bit value rather than the words True or False.
            CultureInfo previousCulture = Thread.CurrentThread.CurrentCulture;
            // CurrentCulture belongs to the running thread alone, so this switch changes number
            // formatting only for the code below and does not touch other threads. Without it, a
            // host whose culture uses a comma as the decimal separator would turn an energy cost
            // of 12.5 into 12,5. In a comma-separated value list that becomes two numbers, so the
            // value count no longer matches the column list and the statement fails.
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
            // Declared outside the try so that it is still in scope for the execution step after
            // the finally block. The compiler accepts its use there because, if building the text
            // throws, control never reaches that step, so whenever it is reached query has been
            // assigned.
            string query;
            // Only the string building is guarded here. The finally below has to run even if the
            // concatenation throws part way through, or the thread would be left in the invariant
            // culture for whatever code runs on it next.
            try
            {
            // PropertyCode opens both the column list and the value list, and then the slots
            // follow letter by letter. Numbers are written bare while text fields are wrapped in
            // single quotes after passing through SafeSqlLiteral, so a band of C is written as 'C'
            // followed by a space, which SQL ignores. EnergyCode is not one of the columns
            // written. The value the database stores for it on insert is set by the table, not by
            // this object. If a double such as an EI value is NaN or infinity, the invariant
            // culture turns it into a word rather than a number, and the statement fails when it
            // runs.
            query = ("insert into [P_Improvements_RDSAP] ([PropertyCode],[A_RecNumber],[A_SAPvalue],[A_EIvalue],[A_SAPrating],[A_EIrating],[A_SAPband],[A_EIband],[A_CO2emissions],[A_EnergyCost],[A_IndicativeCost],[A_CostSaving],[A_CO2reduction],[A_SAPchange],[A_EIchange],[A_Selected],[A_Status],[A_Cancelled],[A_Affects],[B_RecNumber],[B_SAPvalue],[B_EIvalue],[B_SAPrating],[B_EIrating],[B_SAPband],[B_EIband],[B_CO2emissions],[B_EnergyCost],[B_IndicativeCost],[B_CostSaving],[B_CO2reduction],[B_SAPchange],[B_EIchange],[B_Selected],[B_Status],[B_Cancelled],[B_Affects],[C_RecNumber],[C_SAPvalue],[C_EIvalue],[C_SAPrating],[C_EIrating],[C_SAPband],[C_EIband],[C_CO2emissions],[C_EnergyCost],[C_IndicativeCost],[C_CostSaving],[C_CO2reduction],[C_SAPchange],[C_EIchange],[C_Selected],[C_Status],[C_Cancelled],[D_RecNumber],[D_SAPvalue],[D_EIvalue],[D_SAPrating],[D_EIrating],[D_SAPband],[D_EIband],[D_CO2emissions],[D_EnergyCost],[D_IndicativeCost],[D_CostSaving],[D_CO2reduction],[D_SAPchange],[D_EIchange],[D_Selected],[D_Status],[D_Cancelled],[E_RecNumber],[E_SAPvalue],[E_EIvalue],[E_SAPrating],[E_EIrating],[E_SAPband],[E_EIband],[E_CO2emissions],[E_EnergyCost],[E_IndicativeCost],[E_CostSaving],[E_CO2reduction],[E_SAPchange],[E_EIchange],[E_Selected],[E_Status],[E_Cancelled],[F_RecNumber],[F_SAPvalue],[F_EIvalue],[F_SAPrating],[F_EIrating],[F_SAPband],[F_EIband],[F_CO2emissions],[F_EnergyCost],[F_IndicativeCost],[F_CostSaving],[F_CO2reduction],[F_SAPchange],[F_EIchange],[F_Selected],[F_Status],[F_Cancelled],[G_RecNumber],[G_SAPvalue],[G_EIvalue],[G_SAPrating],[G_EIrating],[G_SAPband],[G_EIband],[G_CO2emissions],[G_EnergyCost],[G_IndicativeCost],[G_CostSaving],[G_CO2reduction],[G_SAPchange],[G_EIchange],[G_Selected],[G_Status],[G_Cancelled],[H_RecNumber],[H_SAPvalue],[H_EIvalue],[H_SAPrating],[H_EIrating],[H_SAPband],[H_EIband],[H_CO2emissions],[H_EnergyCost],[H_IndicativeCost],[H_CostSaving],[H_CO2reduction],[H_SAPchange],[H_EIchange],[H_Selected],[H_Status],[H_Cancelled],[I_RecNumber],[I_SAPvalue],[I_EIvalue],[I_SAPrating],[I_EIrating],[I_SAPband],[I_EIband],[I_CO2emissions],[I_EnergyCost],[I_IndicativeCost],[I_CostSaving],[I_CO2reduction],[I_SAPchange],[I_EIchange],[I_Selected],[I_Status],[I_Cancelled],[J_RecNumber],[J_SAPvalue],[J_EIvalue],[J_SAPrating],[J_EIrating],[J_SAPband],[J_EIband],[J_CO2emissions],[J_EnergyCost],[J_IndicativeCost],[J_CostSaving],[J_CO2reduction],[J_SAPchange],[J_EIchange],[J_Selected],[J_Status],[J_Cancelled],[K_RecNumber],[K_SAPvalue],[K_EIvalue],[K_SAPrating],[K_EIrating],[K_SAPband],[K_EIband],[K_CO2emissions],[K_EnergyCost],[K_IndicativeCost],[K_CostSaving],[K_CO2reduction],[K_SAPchange],[K_EIchange],[K_Selected],[K_Status],[K_Cancelled],[L_RecNumber],[L_SAPvalue],[L_EIvalue],[L_SAPrating],[L_EIrating],[L_SAPband],[L_EIband],[L_CO2emissions],[L_EnergyCost],[L_IndicativeCost],[L_CostSaving],[L_CO2reduction],[L_SAPchange],[L_EIchange],[L_Selected],[L_Status],[L_Cancelled],[M_RecNumber],[M_SAPvalue],[M_EIvalue],[M_SAPrating],[M_EIrating],[M_SAPband],[M_EIband],[M_CO2emissions],[M_EnergyCost],[M_IndicativeCost],[M_CostSaving],[M_CO2reduction],[M_SAPchange],[M_EIchange],[M_Selected],[M_Status],[M_Cancelled],[N_RecNumber],[N_SAPvalue],[N_EIvalue],[N_SAPrating],[N_EIrating],[N_SAPband],[N_EIband],[N_CO2emissions],[N_EnergyCost],[N_IndicativeCost],[N_CostSaving],[N_CO2reduction],[N_SAPchange],[N_EIchange],[N_Selected],[N_Status],[N_Cancelled],[O_RecNumber],[O_SAPvalue],[O_EIvalue],[O_SAPrating],[O_EIrating],[O_SAPband],[O_EIband],[O_CO2emissions],[O_EnergyCost],[O_IndicativeCost],[O_CostSaving],[O_CO2reduction],[O_SAPchange],[O_EIchange],[O_Selected],[O_Status],[O_Cancelled],[P_RecNumber],[P_SAPvalue],[P_EIvalue],[P_SAPrating],[P_EIrating],[P_SAPband],[P_EIband],[P_CO2emissions],[P_EnergyCost],[P_IndicativeCost],[P_CostSaving],[P_CO2reduction],[P_SAPchange],[P_EIchange],[P_Selected],[P_Status],[P_Cancelled],[Q_RecNumber],[Q_SAPvalue],[Q_EIvalue],[Q_SAPrating],[Q_EIrating],[Q_SAPband],[Q_EIband],[Q_CO2emissions],[Q_EnergyCost],[Q_IndicativeCost],[Q_CostSaving],[Q_CO2reduction],[Q_SAPchange],[Q_EIchange],[Q_Selected],[Q_Status],[Q_Cancelled],[Q_Affects],[R_RecNumber],[R_SAPvalue],[R_EIvalue],[R_SAPrating],[R_EIrating],[R_SAPband],[R_EIband],[R_CO2emissions],[R_EnergyCost],[R_IndicativeCost],[R_CostSaving],[R_CO2reduction],[R_SAPchange],[R_EIchange],[R_Selected],[R_Status],[R_Cancelled],[S_RecNumber],[S_SAPvalue],[S_EIvalue],[S_SAPrating],[S_EIrating],[S_SAPband],[S_EIband],[S_CO2emissions],[S_EnergyCost],[S_IndicativeCost],[S_CostSaving],[S_CO2reduction],[S_SAPchange],[S_EIchange],[S_Selected],[S_Status],[S_Cancelled],[T_RecNumber],[T_SAPvalue],[T_EIvalue],[T_SAPrating],[T_EIrating],[T_SAPband],[T_EIband],[T_CO2emissions],[T_EnergyCost],[T_IndicativeCost],[T_CostSaving],[T_CO2reduction],[T_SAPchange],[T_EIchange],[T_Selected],[T_Status],[T_Cancelled],[U_RecNumber],[U_SAPvalue],[U_EIvalue],[U_SAPrating],[U_EIrating],[U_SAPband],[U_EIband],[U_CO2emissions],[U_EnergyCost],[U_IndicativeCost],[U_CostSaving],[U_CO2reduction],[U_SAPchange],[U_EIchange],[U_Selected],[U_Status],[U_Cancelled],[V_RecNumber],[V_SAPvalue],[V_EIvalue],[V_SAPrating],[V_EIrating],[V_SAPband],[V_EIband],[V_CO2emissions],[V_EnergyCost],[V_IndicativeCost],[V_CostSaving],[V_CO2reduction],[V_SAPchange],[V_EIchange],[V_Selected],[V_Status],[V_Cancelled],[Current_SAPvalue],[Current_SAPrating],[Current_SAPband],[Current_EIvalue],[Current_EIrating],[Current_EIband],[Current_CO2emissions],[Current_EnergyCost],[S_Potential_SAPvalue],[S_Potential_SAPrating],[S_Potential_SAPband],[S_Potential_EIvalue],[S_Potential_EIrating],[S_Potential_EIband],[S_Potential_CO2emissions],[S_Potential_EnergyCost],[Potential_SAPvalue],[Potential_SAPrating],[Potential_SAPband],[Potential_EIvalue],[Potential_EIrating],[Potential_EIband],[Potential_CO2emissions],[Potential_EnergyCost],[Enhanced_SAPvalue],[Enhanced_SAPrating],[Enhanced_SAPband],[Enhanced_EIvalue],[Enhanced_EIrating],[Enhanced_EIband],[Enhanced_CO2emissions],[Enhanced_EnergyCost]) values ("  + rdsap2009improvementslhIn.PropertyCode
+ ", "  + rdsap2009improvementslhIn.A_RecNumber
+ ", "  + rdsap2009improvementslhIn.A_SAPvalue
+ ", "  + rdsap2009improvementslhIn.A_EIvalue
+ ", "  + rdsap2009improvementslhIn.A_SAPrating
+ ", "  + rdsap2009improvementslhIn.A_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.A_CO2emissions
+ ", "  + rdsap2009improvementslhIn.A_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.A_CostSaving
+ ", "  + rdsap2009improvementslhIn.A_CO2reduction
+ ", "  + rdsap2009improvementslhIn.A_SAPchange
+ ", "  + rdsap2009improvementslhIn.A_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.A_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_Cancelled) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_Affects) + "' " 
+ ", "  + rdsap2009improvementslhIn.B_RecNumber
+ ", "  + rdsap2009improvementslhIn.B_SAPvalue
+ ", "  + rdsap2009improvementslhIn.B_EIvalue
+ ", "  + rdsap2009improvementslhIn.B_SAPrating
+ ", "  + rdsap2009improvementslhIn.B_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.B_CO2emissions
+ ", "  + rdsap2009improvementslhIn.B_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.B_CostSaving
+ ", "  + rdsap2009improvementslhIn.B_CO2reduction
+ ", "  + rdsap2009improvementslhIn.B_SAPchange
+ ", "  + rdsap2009improvementslhIn.B_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.B_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_Cancelled) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_Affects) + "' " 
+ ", "  + rdsap2009improvementslhIn.C_RecNumber
+ ", "  + rdsap2009improvementslhIn.C_SAPvalue
+ ", "  + rdsap2009improvementslhIn.C_EIvalue
+ ", "  + rdsap2009improvementslhIn.C_SAPrating
+ ", "  + rdsap2009improvementslhIn.C_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.C_CO2emissions
+ ", "  + rdsap2009improvementslhIn.C_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.C_CostSaving
+ ", "  + rdsap2009improvementslhIn.C_CO2reduction
+ ", "  + rdsap2009improvementslhIn.C_SAPchange
+ ", "  + rdsap2009improvementslhIn.C_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.C_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.D_RecNumber
+ ", "  + rdsap2009improvementslhIn.D_SAPvalue
+ ", "  + rdsap2009improvementslhIn.D_EIvalue
+ ", "  + rdsap2009improvementslhIn.D_SAPrating
+ ", "  + rdsap2009improvementslhIn.D_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.D_CO2emissions
+ ", "  + rdsap2009improvementslhIn.D_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.D_CostSaving
+ ", "  + rdsap2009improvementslhIn.D_CO2reduction
+ ", "  + rdsap2009improvementslhIn.D_SAPchange
+ ", "  + rdsap2009improvementslhIn.D_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.D_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.E_RecNumber
+ ", "  + rdsap2009improvementslhIn.E_SAPvalue
+ ", "  + rdsap2009improvementslhIn.E_EIvalue
+ ", "  + rdsap2009improvementslhIn.E_SAPrating
+ ", "  + rdsap2009improvementslhIn.E_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.E_CO2emissions
+ ", "  + rdsap2009improvementslhIn.E_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.E_CostSaving
+ ", "  + rdsap2009improvementslhIn.E_CO2reduction
+ ", "  + rdsap2009improvementslhIn.E_SAPchange
+ ", "  + rdsap2009improvementslhIn.E_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.E_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.F_RecNumber
+ ", "  + rdsap2009improvementslhIn.F_SAPvalue
+ ", "  + rdsap2009improvementslhIn.F_EIvalue
+ ", "  + rdsap2009improvementslhIn.F_SAPrating
+ ", "  + rdsap2009improvementslhIn.F_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.F_CO2emissions
+ ", "  + rdsap2009improvementslhIn.F_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.F_CostSaving
+ ", "  + rdsap2009improvementslhIn.F_CO2reduction
+ ", "  + rdsap2009improvementslhIn.F_SAPchange
+ ", "  + rdsap2009improvementslhIn.F_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.F_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.G_RecNumber
+ ", "  + rdsap2009improvementslhIn.G_SAPvalue
+ ", "  + rdsap2009improvementslhIn.G_EIvalue
+ ", "  + rdsap2009improvementslhIn.G_SAPrating
+ ", "  + rdsap2009improvementslhIn.G_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.G_CO2emissions
+ ", "  + rdsap2009improvementslhIn.G_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.G_CostSaving
+ ", "  + rdsap2009improvementslhIn.G_CO2reduction
+ ", "  + rdsap2009improvementslhIn.G_SAPchange
+ ", "  + rdsap2009improvementslhIn.G_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.G_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.H_RecNumber
+ ", "  + rdsap2009improvementslhIn.H_SAPvalue
+ ", "  + rdsap2009improvementslhIn.H_EIvalue
+ ", "  + rdsap2009improvementslhIn.H_SAPrating
+ ", "  + rdsap2009improvementslhIn.H_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.H_CO2emissions
+ ", "  + rdsap2009improvementslhIn.H_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.H_CostSaving
+ ", "  + rdsap2009improvementslhIn.H_CO2reduction
+ ", "  + rdsap2009improvementslhIn.H_SAPchange
+ ", "  + rdsap2009improvementslhIn.H_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.H_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.I_RecNumber
+ ", "  + rdsap2009improvementslhIn.I_SAPvalue
+ ", "  + rdsap2009improvementslhIn.I_EIvalue
+ ", "  + rdsap2009improvementslhIn.I_SAPrating
+ ", "  + rdsap2009improvementslhIn.I_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.I_CO2emissions
+ ", "  + rdsap2009improvementslhIn.I_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.I_CostSaving
+ ", "  + rdsap2009improvementslhIn.I_CO2reduction
+ ", "  + rdsap2009improvementslhIn.I_SAPchange
+ ", "  + rdsap2009improvementslhIn.I_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.I_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.J_RecNumber
+ ", "  + rdsap2009improvementslhIn.J_SAPvalue
+ ", "  + rdsap2009improvementslhIn.J_EIvalue
+ ", "  + rdsap2009improvementslhIn.J_SAPrating
+ ", "  + rdsap2009improvementslhIn.J_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.J_CO2emissions
+ ", "  + rdsap2009improvementslhIn.J_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.J_CostSaving
+ ", "  + rdsap2009improvementslhIn.J_CO2reduction
+ ", "  + rdsap2009improvementslhIn.J_SAPchange
+ ", "  + rdsap2009improvementslhIn.J_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.J_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.K_RecNumber
+ ", "  + rdsap2009improvementslhIn.K_SAPvalue
+ ", "  + rdsap2009improvementslhIn.K_EIvalue
+ ", "  + rdsap2009improvementslhIn.K_SAPrating
+ ", "  + rdsap2009improvementslhIn.K_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.K_CO2emissions
+ ", "  + rdsap2009improvementslhIn.K_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.K_CostSaving
+ ", "  + rdsap2009improvementslhIn.K_CO2reduction
+ ", "  + rdsap2009improvementslhIn.K_SAPchange
+ ", "  + rdsap2009improvementslhIn.K_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.K_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.L_RecNumber
+ ", "  + rdsap2009improvementslhIn.L_SAPvalue
+ ", "  + rdsap2009improvementslhIn.L_EIvalue
+ ", "  + rdsap2009improvementslhIn.L_SAPrating
+ ", "  + rdsap2009improvementslhIn.L_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.L_CO2emissions
+ ", "  + rdsap2009improvementslhIn.L_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.L_CostSaving
+ ", "  + rdsap2009improvementslhIn.L_CO2reduction
+ ", "  + rdsap2009improvementslhIn.L_SAPchange
+ ", "  + rdsap2009improvementslhIn.L_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.L_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.M_RecNumber
+ ", "  + rdsap2009improvementslhIn.M_SAPvalue
+ ", "  + rdsap2009improvementslhIn.M_EIvalue
+ ", "  + rdsap2009improvementslhIn.M_SAPrating
+ ", "  + rdsap2009improvementslhIn.M_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.M_CO2emissions
+ ", "  + rdsap2009improvementslhIn.M_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.M_CostSaving
+ ", "  + rdsap2009improvementslhIn.M_CO2reduction
+ ", "  + rdsap2009improvementslhIn.M_SAPchange
+ ", "  + rdsap2009improvementslhIn.M_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.M_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.N_RecNumber
+ ", "  + rdsap2009improvementslhIn.N_SAPvalue
+ ", "  + rdsap2009improvementslhIn.N_EIvalue
+ ", "  + rdsap2009improvementslhIn.N_SAPrating
+ ", "  + rdsap2009improvementslhIn.N_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.N_CO2emissions
+ ", "  + rdsap2009improvementslhIn.N_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.N_CostSaving
+ ", "  + rdsap2009improvementslhIn.N_CO2reduction
+ ", "  + rdsap2009improvementslhIn.N_SAPchange
+ ", "  + rdsap2009improvementslhIn.N_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.N_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.O_RecNumber
+ ", "  + rdsap2009improvementslhIn.O_SAPvalue
+ ", "  + rdsap2009improvementslhIn.O_EIvalue
+ ", "  + rdsap2009improvementslhIn.O_SAPrating
+ ", "  + rdsap2009improvementslhIn.O_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.O_CO2emissions
+ ", "  + rdsap2009improvementslhIn.O_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.O_CostSaving
+ ", "  + rdsap2009improvementslhIn.O_CO2reduction
+ ", "  + rdsap2009improvementslhIn.O_SAPchange
+ ", "  + rdsap2009improvementslhIn.O_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.O_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.P_RecNumber
+ ", "  + rdsap2009improvementslhIn.P_SAPvalue
+ ", "  + rdsap2009improvementslhIn.P_EIvalue
+ ", "  + rdsap2009improvementslhIn.P_SAPrating
+ ", "  + rdsap2009improvementslhIn.P_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.P_CO2emissions
+ ", "  + rdsap2009improvementslhIn.P_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.P_CostSaving
+ ", "  + rdsap2009improvementslhIn.P_CO2reduction
+ ", "  + rdsap2009improvementslhIn.P_SAPchange
+ ", "  + rdsap2009improvementslhIn.P_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.P_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.Q_RecNumber
+ ", "  + rdsap2009improvementslhIn.Q_SAPvalue
+ ", "  + rdsap2009improvementslhIn.Q_EIvalue
+ ", "  + rdsap2009improvementslhIn.Q_SAPrating
+ ", "  + rdsap2009improvementslhIn.Q_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.Q_CO2emissions
+ ", "  + rdsap2009improvementslhIn.Q_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.Q_CostSaving
+ ", "  + rdsap2009improvementslhIn.Q_CO2reduction
+ ", "  + rdsap2009improvementslhIn.Q_SAPchange
+ ", "  + rdsap2009improvementslhIn.Q_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.Q_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_Cancelled) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_Affects) + "' " 
+ ", "  + rdsap2009improvementslhIn.R_RecNumber
+ ", "  + rdsap2009improvementslhIn.R_SAPvalue
+ ", "  + rdsap2009improvementslhIn.R_EIvalue
+ ", "  + rdsap2009improvementslhIn.R_SAPrating
+ ", "  + rdsap2009improvementslhIn.R_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.R_CO2emissions
+ ", "  + rdsap2009improvementslhIn.R_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.R_CostSaving
+ ", "  + rdsap2009improvementslhIn.R_CO2reduction
+ ", "  + rdsap2009improvementslhIn.R_SAPchange
+ ", "  + rdsap2009improvementslhIn.R_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.R_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.S_RecNumber
+ ", "  + rdsap2009improvementslhIn.S_SAPvalue
+ ", "  + rdsap2009improvementslhIn.S_EIvalue
+ ", "  + rdsap2009improvementslhIn.S_SAPrating
+ ", "  + rdsap2009improvementslhIn.S_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.S_CO2emissions
+ ", "  + rdsap2009improvementslhIn.S_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.S_CostSaving
+ ", "  + rdsap2009improvementslhIn.S_CO2reduction
+ ", "  + rdsap2009improvementslhIn.S_SAPchange
+ ", "  + rdsap2009improvementslhIn.S_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.S_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.T_RecNumber
+ ", "  + rdsap2009improvementslhIn.T_SAPvalue
+ ", "  + rdsap2009improvementslhIn.T_EIvalue
+ ", "  + rdsap2009improvementslhIn.T_SAPrating
+ ", "  + rdsap2009improvementslhIn.T_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.T_CO2emissions
+ ", "  + rdsap2009improvementslhIn.T_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.T_CostSaving
+ ", "  + rdsap2009improvementslhIn.T_CO2reduction
+ ", "  + rdsap2009improvementslhIn.T_SAPchange
+ ", "  + rdsap2009improvementslhIn.T_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.T_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.U_RecNumber
+ ", "  + rdsap2009improvementslhIn.U_SAPvalue
+ ", "  + rdsap2009improvementslhIn.U_EIvalue
+ ", "  + rdsap2009improvementslhIn.U_SAPrating
+ ", "  + rdsap2009improvementslhIn.U_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.U_CO2emissions
+ ", "  + rdsap2009improvementslhIn.U_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.U_CostSaving
+ ", "  + rdsap2009improvementslhIn.U_CO2reduction
+ ", "  + rdsap2009improvementslhIn.U_SAPchange
+ ", "  + rdsap2009improvementslhIn.U_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.U_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.V_RecNumber
+ ", "  + rdsap2009improvementslhIn.V_SAPvalue
+ ", "  + rdsap2009improvementslhIn.V_EIvalue
+ ", "  + rdsap2009improvementslhIn.V_SAPrating
+ ", "  + rdsap2009improvementslhIn.V_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_SAPband) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.V_CO2emissions
+ ", "  + rdsap2009improvementslhIn.V_EnergyCost
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_IndicativeCost) + "' " 
+ ", "  + rdsap2009improvementslhIn.V_CostSaving
+ ", "  + rdsap2009improvementslhIn.V_CO2reduction
+ ", "  + rdsap2009improvementslhIn.V_SAPchange
+ ", "  + rdsap2009improvementslhIn.V_EIchange
+ ", "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.V_Selected) 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_Status) + "' " 
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_Cancelled) + "' " 
+ ", "  + rdsap2009improvementslhIn.Current_SAPvalue
+ ", "  + rdsap2009improvementslhIn.Current_SAPrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Current_SAPband) + "' " 
+ ", "  + rdsap2009improvementslhIn.Current_EIvalue
+ ", "  + rdsap2009improvementslhIn.Current_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Current_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.Current_CO2emissions
+ ", "  + rdsap2009improvementslhIn.Current_EnergyCost
+ ", "  + rdsap2009improvementslhIn.S_Potential_SAPvalue
+ ", "  + rdsap2009improvementslhIn.S_Potential_SAPrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_Potential_SAPband) + "' " 
+ ", "  + rdsap2009improvementslhIn.S_Potential_EIvalue
+ ", "  + rdsap2009improvementslhIn.S_Potential_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_Potential_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.S_Potential_CO2emissions
+ ", "  + rdsap2009improvementslhIn.S_Potential_EnergyCost
+ ", "  + rdsap2009improvementslhIn.Potential_SAPvalue
+ ", "  + rdsap2009improvementslhIn.Potential_SAPrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Potential_SAPband) + "' " 
+ ", "  + rdsap2009improvementslhIn.Potential_EIvalue
+ ", "  + rdsap2009improvementslhIn.Potential_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Potential_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.Potential_CO2emissions
+ ", "  + rdsap2009improvementslhIn.Potential_EnergyCost
+ ", "  + rdsap2009improvementslhIn.Enhanced_SAPvalue
+ ", "  + rdsap2009improvementslhIn.Enhanced_SAPrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Enhanced_SAPband) + "' " 
+ ", "  + rdsap2009improvementslhIn.Enhanced_EIvalue
+ ", "  + rdsap2009improvementslhIn.Enhanced_EIrating
+ ", '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Enhanced_EIband) + "' " 
+ ", "  + rdsap2009improvementslhIn.Enhanced_CO2emissions
+ ", "  + rdsap2009improvementslhIn.Enhanced_EnergyCost
+ ")");		
            } finally
            {
                // Puts back the culture saved before the switch. It runs on success and on failure
                // alike. Because it runs before Execute, the database call and any exception
                // handling above this method run under the caller's own culture. This means the
                // invariant formatting applies only to building the text, which is the only step
                // that formats numbers.
                Thread.CurrentThread.CurrentCulture = previousCulture;
            }
				
						
				// A separate try from the culture block, so only failures of the database call
				// itself are turned into DataAccessException here. Errors in building the text
				// have already escaped by this point without being wrapped.
				try
				{
					// Sends the finished INSERT text as one statement. Whether it runs inside a
					// transaction, and what it does with any row count, is up to the SQLServer
					// object. This method expects no result and returns nothing to show whether a
					// row was added, beyond not throwing.
					server.Execute( query );
				}catch (Exception e){				
					// Attaches the full INSERT text to the exception, which makes a column-count
					// or type mismatch easy to trace to the value that shifted. Because the text
					// holds every value of the object, the exception message or log entry may be
					// very long.
					throw new DataAccessException( query, e );
				}				
		}
		
		/// <summary>
		/// Overwrites every written column of the existing row whose PropertyCode matches the
		/// object's PropertyCode, using the same two phases as the insert: build the text under the
		/// invariant culture, restore the culture, then run it and wrap any error. Unlike the
		/// insert, each value is tied to its column by name in a "[Column] = value" pair, so
		/// reordering the pairs here does no harm. If no row has that PropertyCode, the UPDATE
		/// matches nothing and leaves the table unchanged, and nothing in this method checks for
		/// that case. EnergyCode, as with the insert, is not among the columns written.
		/// </summary>
		public void UpdateRdSap2009ImprovementsLh ( RdSap2009ImprovementsLh rdsap2009improvementslhIn, SQLServer server)
        {
            // Saved so the finally block can put the thread back exactly as the caller had it,
            // whatever culture that was, instead of resetting it to some fixed default.
            CultureInfo previousCulture = Thread.CurrentThread.CurrentCulture;
            // Needed for the same reason as in the insert: a comma decimal separator inside a
            // "[Column] = value" pair would make SQL read the digits after the comma as the start
            // of the next assignment, giving a syntax error or a wrong value. For example, 3,7 for
            // A_SAPchange leaves 3 in the pair and a stray 7 after it, which breaks the statement.
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
            // Declared before the try so that it is still in scope for Execute after the culture
            // has been restored. It is always assigned by the time it is used, because a failure
            // while building it ends the method early.
            string query;
            // The finally below must run even if building the text throws, for example when the
            // argument is null or a string helper raises an exception. Otherwise the calling
            // thread would keep the invariant culture afterwards.
            try
            {
            // The set list begins by assigning PropertyCode its own current value, and the where
            // clause at the end uses that same value. The key therefore never changes, and a row
            // cannot be moved to another property by this method. With PropertyCode 42, the
            // statement ends "... where [PropertyCode] = 42;". Text fields are quoted after
            // SafeSqlLiteral, numbers are bare and Selected flags go through ConvertBooleanToBit,
            // exactly as in the insert. Every matching row receives the same values, which matters
            // only if more than one row shares the key.
            query = ("update [P_Improvements_RDSAP] set [PropertyCode] = "  + rdsap2009improvementslhIn.PropertyCode
+ ", [A_RecNumber] = "  + rdsap2009improvementslhIn.A_RecNumber
+ ", [A_SAPvalue] = "  + rdsap2009improvementslhIn.A_SAPvalue
+ ", [A_EIvalue] = "  + rdsap2009improvementslhIn.A_EIvalue
+ ", [A_SAPrating] = "  + rdsap2009improvementslhIn.A_SAPrating
+ ", [A_EIrating] = "  + rdsap2009improvementslhIn.A_EIrating
+ ", [A_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_SAPband) + "' " 
+ ", [A_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_EIband) + "' " 
+ ", [A_CO2emissions] = "  + rdsap2009improvementslhIn.A_CO2emissions
+ ", [A_EnergyCost] = "  + rdsap2009improvementslhIn.A_EnergyCost
+ ", [A_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_IndicativeCost) + "' " 
+ ", [A_CostSaving] = "  + rdsap2009improvementslhIn.A_CostSaving
+ ", [A_CO2reduction] = "  + rdsap2009improvementslhIn.A_CO2reduction
+ ", [A_SAPchange] = "  + rdsap2009improvementslhIn.A_SAPchange
+ ", [A_EIchange] = "  + rdsap2009improvementslhIn.A_EIchange
+ ", [A_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.A_Selected) 
+ ", [A_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_Status) + "' " 
+ ", [A_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_Cancelled) + "' " 
+ ", [A_Affects] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.A_Affects) + "' " 
+ ", [B_RecNumber] = "  + rdsap2009improvementslhIn.B_RecNumber
+ ", [B_SAPvalue] = "  + rdsap2009improvementslhIn.B_SAPvalue
+ ", [B_EIvalue] = "  + rdsap2009improvementslhIn.B_EIvalue
+ ", [B_SAPrating] = "  + rdsap2009improvementslhIn.B_SAPrating
+ ", [B_EIrating] = "  + rdsap2009improvementslhIn.B_EIrating
+ ", [B_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_SAPband) + "' " 
+ ", [B_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_EIband) + "' " 
+ ", [B_CO2emissions] = "  + rdsap2009improvementslhIn.B_CO2emissions
+ ", [B_EnergyCost] = "  + rdsap2009improvementslhIn.B_EnergyCost
+ ", [B_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_IndicativeCost) + "' " 
+ ", [B_CostSaving] = "  + rdsap2009improvementslhIn.B_CostSaving
+ ", [B_CO2reduction] = "  + rdsap2009improvementslhIn.B_CO2reduction
+ ", [B_SAPchange] = "  + rdsap2009improvementslhIn.B_SAPchange
+ ", [B_EIchange] = "  + rdsap2009improvementslhIn.B_EIchange
+ ", [B_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.B_Selected) 
+ ", [B_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_Status) + "' " 
+ ", [B_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_Cancelled) + "' " 
+ ", [B_Affects] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.B_Affects) + "' " 
+ ", [C_RecNumber] = "  + rdsap2009improvementslhIn.C_RecNumber
+ ", [C_SAPvalue] = "  + rdsap2009improvementslhIn.C_SAPvalue
+ ", [C_EIvalue] = "  + rdsap2009improvementslhIn.C_EIvalue
+ ", [C_SAPrating] = "  + rdsap2009improvementslhIn.C_SAPrating
+ ", [C_EIrating] = "  + rdsap2009improvementslhIn.C_EIrating
+ ", [C_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_SAPband) + "' " 
+ ", [C_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_EIband) + "' " 
+ ", [C_CO2emissions] = "  + rdsap2009improvementslhIn.C_CO2emissions
+ ", [C_EnergyCost] = "  + rdsap2009improvementslhIn.C_EnergyCost
+ ", [C_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_IndicativeCost) + "' " 
+ ", [C_CostSaving] = "  + rdsap2009improvementslhIn.C_CostSaving
+ ", [C_CO2reduction] = "  + rdsap2009improvementslhIn.C_CO2reduction
+ ", [C_SAPchange] = "  + rdsap2009improvementslhIn.C_SAPchange
+ ", [C_EIchange] = "  + rdsap2009improvementslhIn.C_EIchange
+ ", [C_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.C_Selected) 
+ ", [C_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_Status) + "' " 
+ ", [C_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.C_Cancelled) + "' " 
+ ", [D_RecNumber] = "  + rdsap2009improvementslhIn.D_RecNumber
+ ", [D_SAPvalue] = "  + rdsap2009improvementslhIn.D_SAPvalue
+ ", [D_EIvalue] = "  + rdsap2009improvementslhIn.D_EIvalue
+ ", [D_SAPrating] = "  + rdsap2009improvementslhIn.D_SAPrating
+ ", [D_EIrating] = "  + rdsap2009improvementslhIn.D_EIrating
+ ", [D_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_SAPband) + "' " 
+ ", [D_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_EIband) + "' " 
+ ", [D_CO2emissions] = "  + rdsap2009improvementslhIn.D_CO2emissions
+ ", [D_EnergyCost] = "  + rdsap2009improvementslhIn.D_EnergyCost
+ ", [D_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_IndicativeCost) + "' " 
+ ", [D_CostSaving] = "  + rdsap2009improvementslhIn.D_CostSaving
+ ", [D_CO2reduction] = "  + rdsap2009improvementslhIn.D_CO2reduction
+ ", [D_SAPchange] = "  + rdsap2009improvementslhIn.D_SAPchange
+ ", [D_EIchange] = "  + rdsap2009improvementslhIn.D_EIchange
+ ", [D_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.D_Selected) 
+ ", [D_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_Status) + "' " 
+ ", [D_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.D_Cancelled) + "' " 
+ ", [E_RecNumber] = "  + rdsap2009improvementslhIn.E_RecNumber
+ ", [E_SAPvalue] = "  + rdsap2009improvementslhIn.E_SAPvalue
+ ", [E_EIvalue] = "  + rdsap2009improvementslhIn.E_EIvalue
+ ", [E_SAPrating] = "  + rdsap2009improvementslhIn.E_SAPrating
+ ", [E_EIrating] = "  + rdsap2009improvementslhIn.E_EIrating
+ ", [E_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_SAPband) + "' " 
+ ", [E_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_EIband) + "' " 
+ ", [E_CO2emissions] = "  + rdsap2009improvementslhIn.E_CO2emissions
+ ", [E_EnergyCost] = "  + rdsap2009improvementslhIn.E_EnergyCost
+ ", [E_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_IndicativeCost) + "' " 
+ ", [E_CostSaving] = "  + rdsap2009improvementslhIn.E_CostSaving
+ ", [E_CO2reduction] = "  + rdsap2009improvementslhIn.E_CO2reduction
+ ", [E_SAPchange] = "  + rdsap2009improvementslhIn.E_SAPchange
+ ", [E_EIchange] = "  + rdsap2009improvementslhIn.E_EIchange
+ ", [E_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.E_Selected) 
+ ", [E_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_Status) + "' " 
+ ", [E_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.E_Cancelled) + "' " 
+ ", [F_RecNumber] = "  + rdsap2009improvementslhIn.F_RecNumber
+ ", [F_SAPvalue] = "  + rdsap2009improvementslhIn.F_SAPvalue
+ ", [F_EIvalue] = "  + rdsap2009improvementslhIn.F_EIvalue
+ ", [F_SAPrating] = "  + rdsap2009improvementslhIn.F_SAPrating
+ ", [F_EIrating] = "  + rdsap2009improvementslhIn.F_EIrating
+ ", [F_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_SAPband) + "' " 
+ ", [F_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_EIband) + "' " 
+ ", [F_CO2emissions] = "  + rdsap2009improvementslhIn.F_CO2emissions
+ ", [F_EnergyCost] = "  + rdsap2009improvementslhIn.F_EnergyCost
+ ", [F_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_IndicativeCost) + "' " 
+ ", [F_CostSaving] = "  + rdsap2009improvementslhIn.F_CostSaving
+ ", [F_CO2reduction] = "  + rdsap2009improvementslhIn.F_CO2reduction
+ ", [F_SAPchange] = "  + rdsap2009improvementslhIn.F_SAPchange
+ ", [F_EIchange] = "  + rdsap2009improvementslhIn.F_EIchange
+ ", [F_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.F_Selected) 
+ ", [F_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_Status) + "' " 
+ ", [F_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.F_Cancelled) + "' " 
+ ", [G_RecNumber] = "  + rdsap2009improvementslhIn.G_RecNumber
+ ", [G_SAPvalue] = "  + rdsap2009improvementslhIn.G_SAPvalue
+ ", [G_EIvalue] = "  + rdsap2009improvementslhIn.G_EIvalue
+ ", [G_SAPrating] = "  + rdsap2009improvementslhIn.G_SAPrating
+ ", [G_EIrating] = "  + rdsap2009improvementslhIn.G_EIrating
+ ", [G_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_SAPband) + "' " 
+ ", [G_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_EIband) + "' " 
+ ", [G_CO2emissions] = "  + rdsap2009improvementslhIn.G_CO2emissions
+ ", [G_EnergyCost] = "  + rdsap2009improvementslhIn.G_EnergyCost
+ ", [G_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_IndicativeCost) + "' " 
+ ", [G_CostSaving] = "  + rdsap2009improvementslhIn.G_CostSaving
+ ", [G_CO2reduction] = "  + rdsap2009improvementslhIn.G_CO2reduction
+ ", [G_SAPchange] = "  + rdsap2009improvementslhIn.G_SAPchange
+ ", [G_EIchange] = "  + rdsap2009improvementslhIn.G_EIchange
+ ", [G_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.G_Selected) 
+ ", [G_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_Status) + "' " 
+ ", [G_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.G_Cancelled) + "' " 
+ ", [H_RecNumber] = "  + rdsap2009improvementslhIn.H_RecNumber
+ ", [H_SAPvalue] = "  + rdsap2009improvementslhIn.H_SAPvalue
+ ", [H_EIvalue] = "  + rdsap2009improvementslhIn.H_EIvalue
+ ", [H_SAPrating] = "  + rdsap2009improvementslhIn.H_SAPrating
+ ", [H_EIrating] = "  + rdsap2009improvementslhIn.H_EIrating
+ ", [H_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_SAPband) + "' " 
+ ", [H_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_EIband) + "' " 
+ ", [H_CO2emissions] = "  + rdsap2009improvementslhIn.H_CO2emissions
+ ", [H_EnergyCost] = "  + rdsap2009improvementslhIn.H_EnergyCost
+ ", [H_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_IndicativeCost) + "' " 
+ ", [H_CostSaving] = "  + rdsap2009improvementslhIn.H_CostSaving
+ ", [H_CO2reduction] = "  + rdsap2009improvementslhIn.H_CO2reduction
+ ", [H_SAPchange] = "  + rdsap2009improvementslhIn.H_SAPchange
+ ", [H_EIchange] = "  + rdsap2009improvementslhIn.H_EIchange
+ ", [H_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.H_Selected) 
+ ", [H_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_Status) + "' " 
+ ", [H_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.H_Cancelled) + "' " 
+ ", [I_RecNumber] = "  + rdsap2009improvementslhIn.I_RecNumber
+ ", [I_SAPvalue] = "  + rdsap2009improvementslhIn.I_SAPvalue
+ ", [I_EIvalue] = "  + rdsap2009improvementslhIn.I_EIvalue
+ ", [I_SAPrating] = "  + rdsap2009improvementslhIn.I_SAPrating
+ ", [I_EIrating] = "  + rdsap2009improvementslhIn.I_EIrating
+ ", [I_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_SAPband) + "' " 
+ ", [I_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_EIband) + "' " 
+ ", [I_CO2emissions] = "  + rdsap2009improvementslhIn.I_CO2emissions
+ ", [I_EnergyCost] = "  + rdsap2009improvementslhIn.I_EnergyCost
+ ", [I_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_IndicativeCost) + "' " 
+ ", [I_CostSaving] = "  + rdsap2009improvementslhIn.I_CostSaving
+ ", [I_CO2reduction] = "  + rdsap2009improvementslhIn.I_CO2reduction
+ ", [I_SAPchange] = "  + rdsap2009improvementslhIn.I_SAPchange
+ ", [I_EIchange] = "  + rdsap2009improvementslhIn.I_EIchange
+ ", [I_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.I_Selected) 
+ ", [I_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_Status) + "' " 
+ ", [I_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.I_Cancelled) + "' " 
+ ", [J_RecNumber] = "  + rdsap2009improvementslhIn.J_RecNumber
+ ", [J_SAPvalue] = "  + rdsap2009improvementslhIn.J_SAPvalue
+ ", [J_EIvalue] = "  + rdsap2009improvementslhIn.J_EIvalue
+ ", [J_SAPrating] = "  + rdsap2009improvementslhIn.J_SAPrating
+ ", [J_EIrating] = "  + rdsap2009improvementslhIn.J_EIrating
+ ", [J_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_SAPband) + "' " 
+ ", [J_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_EIband) + "' " 
+ ", [J_CO2emissions] = "  + rdsap2009improvementslhIn.J_CO2emissions
+ ", [J_EnergyCost] = "  + rdsap2009improvementslhIn.J_EnergyCost
+ ", [J_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_IndicativeCost) + "' " 
+ ", [J_CostSaving] = "  + rdsap2009improvementslhIn.J_CostSaving
+ ", [J_CO2reduction] = "  + rdsap2009improvementslhIn.J_CO2reduction
+ ", [J_SAPchange] = "  + rdsap2009improvementslhIn.J_SAPchange
+ ", [J_EIchange] = "  + rdsap2009improvementslhIn.J_EIchange
+ ", [J_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.J_Selected) 
+ ", [J_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_Status) + "' " 
+ ", [J_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.J_Cancelled) + "' " 
+ ", [K_RecNumber] = "  + rdsap2009improvementslhIn.K_RecNumber
+ ", [K_SAPvalue] = "  + rdsap2009improvementslhIn.K_SAPvalue
+ ", [K_EIvalue] = "  + rdsap2009improvementslhIn.K_EIvalue
+ ", [K_SAPrating] = "  + rdsap2009improvementslhIn.K_SAPrating
+ ", [K_EIrating] = "  + rdsap2009improvementslhIn.K_EIrating
+ ", [K_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_SAPband) + "' " 
+ ", [K_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_EIband) + "' " 
+ ", [K_CO2emissions] = "  + rdsap2009improvementslhIn.K_CO2emissions
+ ", [K_EnergyCost] = "  + rdsap2009improvementslhIn.K_EnergyCost
+ ", [K_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_IndicativeCost) + "' " 
+ ", [K_CostSaving] = "  + rdsap2009improvementslhIn.K_CostSaving
+ ", [K_CO2reduction] = "  + rdsap2009improvementslhIn.K_CO2reduction
+ ", [K_SAPchange] = "  + rdsap2009improvementslhIn.K_SAPchange
+ ", [K_EIchange] = "  + rdsap2009improvementslhIn.K_EIchange
+ ", [K_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.K_Selected) 
+ ", [K_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_Status) + "' " 
+ ", [K_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.K_Cancelled) + "' " 
+ ", [L_RecNumber] = "  + rdsap2009improvementslhIn.L_RecNumber
+ ", [L_SAPvalue] = "  + rdsap2009improvementslhIn.L_SAPvalue
+ ", [L_EIvalue] = "  + rdsap2009improvementslhIn.L_EIvalue
+ ", [L_SAPrating] = "  + rdsap2009improvementslhIn.L_SAPrating
+ ", [L_EIrating] = "  + rdsap2009improvementslhIn.L_EIrating
+ ", [L_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_SAPband) + "' " 
+ ", [L_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_EIband) + "' " 
+ ", [L_CO2emissions] = "  + rdsap2009improvementslhIn.L_CO2emissions
+ ", [L_EnergyCost] = "  + rdsap2009improvementslhIn.L_EnergyCost
+ ", [L_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_IndicativeCost) + "' " 
+ ", [L_CostSaving] = "  + rdsap2009improvementslhIn.L_CostSaving
+ ", [L_CO2reduction] = "  + rdsap2009improvementslhIn.L_CO2reduction
+ ", [L_SAPchange] = "  + rdsap2009improvementslhIn.L_SAPchange
+ ", [L_EIchange] = "  + rdsap2009improvementslhIn.L_EIchange
+ ", [L_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.L_Selected) 
+ ", [L_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_Status) + "' " 
+ ", [L_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.L_Cancelled) + "' " 
+ ", [M_RecNumber] = "  + rdsap2009improvementslhIn.M_RecNumber
+ ", [M_SAPvalue] = "  + rdsap2009improvementslhIn.M_SAPvalue
+ ", [M_EIvalue] = "  + rdsap2009improvementslhIn.M_EIvalue
+ ", [M_SAPrating] = "  + rdsap2009improvementslhIn.M_SAPrating
+ ", [M_EIrating] = "  + rdsap2009improvementslhIn.M_EIrating
+ ", [M_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_SAPband) + "' " 
+ ", [M_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_EIband) + "' " 
+ ", [M_CO2emissions] = "  + rdsap2009improvementslhIn.M_CO2emissions
+ ", [M_EnergyCost] = "  + rdsap2009improvementslhIn.M_EnergyCost
+ ", [M_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_IndicativeCost) + "' " 
+ ", [M_CostSaving] = "  + rdsap2009improvementslhIn.M_CostSaving
+ ", [M_CO2reduction] = "  + rdsap2009improvementslhIn.M_CO2reduction
+ ", [M_SAPchange] = "  + rdsap2009improvementslhIn.M_SAPchange
+ ", [M_EIchange] = "  + rdsap2009improvementslhIn.M_EIchange
+ ", [M_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.M_Selected) 
+ ", [M_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_Status) + "' " 
+ ", [M_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.M_Cancelled) + "' " 
+ ", [N_RecNumber] = "  + rdsap2009improvementslhIn.N_RecNumber
+ ", [N_SAPvalue] = "  + rdsap2009improvementslhIn.N_SAPvalue
+ ", [N_EIvalue] = "  + rdsap2009improvementslhIn.N_EIvalue
+ ", [N_SAPrating] = "  + rdsap2009improvementslhIn.N_SAPrating
+ ", [N_EIrating] = "  + rdsap2009improvementslhIn.N_EIrating
+ ", [N_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_SAPband) + "' " 
+ ", [N_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_EIband) + "' " 
+ ", [N_CO2emissions] = "  + rdsap2009improvementslhIn.N_CO2emissions
+ ", [N_EnergyCost] = "  + rdsap2009improvementslhIn.N_EnergyCost
+ ", [N_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_IndicativeCost) + "' " 
+ ", [N_CostSaving] = "  + rdsap2009improvementslhIn.N_CostSaving
+ ", [N_CO2reduction] = "  + rdsap2009improvementslhIn.N_CO2reduction
+ ", [N_SAPchange] = "  + rdsap2009improvementslhIn.N_SAPchange
+ ", [N_EIchange] = "  + rdsap2009improvementslhIn.N_EIchange
+ ", [N_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.N_Selected) 
+ ", [N_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_Status) + "' " 
+ ", [N_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.N_Cancelled) + "' " 
+ ", [O_RecNumber] = "  + rdsap2009improvementslhIn.O_RecNumber
+ ", [O_SAPvalue] = "  + rdsap2009improvementslhIn.O_SAPvalue
+ ", [O_EIvalue] = "  + rdsap2009improvementslhIn.O_EIvalue
+ ", [O_SAPrating] = "  + rdsap2009improvementslhIn.O_SAPrating
+ ", [O_EIrating] = "  + rdsap2009improvementslhIn.O_EIrating
+ ", [O_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_SAPband) + "' " 
+ ", [O_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_EIband) + "' " 
+ ", [O_CO2emissions] = "  + rdsap2009improvementslhIn.O_CO2emissions
+ ", [O_EnergyCost] = "  + rdsap2009improvementslhIn.O_EnergyCost
+ ", [O_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_IndicativeCost) + "' " 
+ ", [O_CostSaving] = "  + rdsap2009improvementslhIn.O_CostSaving
+ ", [O_CO2reduction] = "  + rdsap2009improvementslhIn.O_CO2reduction
+ ", [O_SAPchange] = "  + rdsap2009improvementslhIn.O_SAPchange
+ ", [O_EIchange] = "  + rdsap2009improvementslhIn.O_EIchange
+ ", [O_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.O_Selected) 
+ ", [O_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_Status) + "' " 
+ ", [O_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.O_Cancelled) + "' " 
+ ", [P_RecNumber] = "  + rdsap2009improvementslhIn.P_RecNumber
+ ", [P_SAPvalue] = "  + rdsap2009improvementslhIn.P_SAPvalue
+ ", [P_EIvalue] = "  + rdsap2009improvementslhIn.P_EIvalue
+ ", [P_SAPrating] = "  + rdsap2009improvementslhIn.P_SAPrating
+ ", [P_EIrating] = "  + rdsap2009improvementslhIn.P_EIrating
+ ", [P_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_SAPband) + "' " 
+ ", [P_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_EIband) + "' " 
+ ", [P_CO2emissions] = "  + rdsap2009improvementslhIn.P_CO2emissions
+ ", [P_EnergyCost] = "  + rdsap2009improvementslhIn.P_EnergyCost
+ ", [P_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_IndicativeCost) + "' " 
+ ", [P_CostSaving] = "  + rdsap2009improvementslhIn.P_CostSaving
+ ", [P_CO2reduction] = "  + rdsap2009improvementslhIn.P_CO2reduction
+ ", [P_SAPchange] = "  + rdsap2009improvementslhIn.P_SAPchange
+ ", [P_EIchange] = "  + rdsap2009improvementslhIn.P_EIchange
+ ", [P_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.P_Selected) 
+ ", [P_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_Status) + "' " 
+ ", [P_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.P_Cancelled) + "' " 
+ ", [Q_RecNumber] = "  + rdsap2009improvementslhIn.Q_RecNumber
+ ", [Q_SAPvalue] = "  + rdsap2009improvementslhIn.Q_SAPvalue
+ ", [Q_EIvalue] = "  + rdsap2009improvementslhIn.Q_EIvalue
+ ", [Q_SAPrating] = "  + rdsap2009improvementslhIn.Q_SAPrating
+ ", [Q_EIrating] = "  + rdsap2009improvementslhIn.Q_EIrating
+ ", [Q_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_SAPband) + "' " 
+ ", [Q_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_EIband) + "' " 
+ ", [Q_CO2emissions] = "  + rdsap2009improvementslhIn.Q_CO2emissions
+ ", [Q_EnergyCost] = "  + rdsap2009improvementslhIn.Q_EnergyCost
+ ", [Q_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_IndicativeCost) + "' " 
+ ", [Q_CostSaving] = "  + rdsap2009improvementslhIn.Q_CostSaving
+ ", [Q_CO2reduction] = "  + rdsap2009improvementslhIn.Q_CO2reduction
+ ", [Q_SAPchange] = "  + rdsap2009improvementslhIn.Q_SAPchange
+ ", [Q_EIchange] = "  + rdsap2009improvementslhIn.Q_EIchange
+ ", [Q_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.Q_Selected) 
+ ", [Q_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_Status) + "' " 
+ ", [Q_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_Cancelled) + "' " 
+ ", [Q_Affects] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Q_Affects) + "' " 
+ ", [R_RecNumber] = "  + rdsap2009improvementslhIn.R_RecNumber
+ ", [R_SAPvalue] = "  + rdsap2009improvementslhIn.R_SAPvalue
+ ", [R_EIvalue] = "  + rdsap2009improvementslhIn.R_EIvalue
+ ", [R_SAPrating] = "  + rdsap2009improvementslhIn.R_SAPrating
+ ", [R_EIrating] = "  + rdsap2009improvementslhIn.R_EIrating
+ ", [R_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_SAPband) + "' " 
+ ", [R_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_EIband) + "' " 
+ ", [R_CO2emissions] = "  + rdsap2009improvementslhIn.R_CO2emissions
+ ", [R_EnergyCost] = "  + rdsap2009improvementslhIn.R_EnergyCost
+ ", [R_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_IndicativeCost) + "' " 
+ ", [R_CostSaving] = "  + rdsap2009improvementslhIn.R_CostSaving
+ ", [R_CO2reduction] = "  + rdsap2009improvementslhIn.R_CO2reduction
+ ", [R_SAPchange] = "  + rdsap2009improvementslhIn.R_SAPchange
+ ", [R_EIchange] = "  + rdsap2009improvementslhIn.R_EIchange
+ ", [R_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.R_Selected) 
+ ", [R_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_Status) + "' " 
+ ", [R_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.R_Cancelled) + "' " 
+ ", [S_RecNumber] = "  + rdsap2009improvementslhIn.S_RecNumber
+ ", [S_SAPvalue] = "  + rdsap2009improvementslhIn.S_SAPvalue
+ ", [S_EIvalue] = "  + rdsap2009improvementslhIn.S_EIvalue
+ ", [S_SAPrating] = "  + rdsap2009improvementslhIn.S_SAPrating
+ ", [S_EIrating] = "  + rdsap2009improvementslhIn.S_EIrating
+ ", [S_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_SAPband) + "' " 
+ ", [S_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_EIband) + "' " 
+ ", [S_CO2emissions] = "  + rdsap2009improvementslhIn.S_CO2emissions
+ ", [S_EnergyCost] = "  + rdsap2009improvementslhIn.S_EnergyCost
+ ", [S_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_IndicativeCost) + "' " 
+ ", [S_CostSaving] = "  + rdsap2009improvementslhIn.S_CostSaving
+ ", [S_CO2reduction] = "  + rdsap2009improvementslhIn.S_CO2reduction
+ ", [S_SAPchange] = "  + rdsap2009improvementslhIn.S_SAPchange
+ ", [S_EIchange] = "  + rdsap2009improvementslhIn.S_EIchange
+ ", [S_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.S_Selected) 
+ ", [S_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_Status) + "' " 
+ ", [S_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_Cancelled) + "' " 
+ ", [T_RecNumber] = "  + rdsap2009improvementslhIn.T_RecNumber
+ ", [T_SAPvalue] = "  + rdsap2009improvementslhIn.T_SAPvalue
+ ", [T_EIvalue] = "  + rdsap2009improvementslhIn.T_EIvalue
+ ", [T_SAPrating] = "  + rdsap2009improvementslhIn.T_SAPrating
+ ", [T_EIrating] = "  + rdsap2009improvementslhIn.T_EIrating
+ ", [T_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_SAPband) + "' " 
+ ", [T_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_EIband) + "' " 
+ ", [T_CO2emissions] = "  + rdsap2009improvementslhIn.T_CO2emissions
+ ", [T_EnergyCost] = "  + rdsap2009improvementslhIn.T_EnergyCost
+ ", [T_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_IndicativeCost) + "' " 
+ ", [T_CostSaving] = "  + rdsap2009improvementslhIn.T_CostSaving
+ ", [T_CO2reduction] = "  + rdsap2009improvementslhIn.T_CO2reduction
+ ", [T_SAPchange] = "  + rdsap2009improvementslhIn.T_SAPchange
+ ", [T_EIchange] = "  + rdsap2009improvementslhIn.T_EIchange
+ ", [T_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.T_Selected) 
+ ", [T_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_Status) + "' " 
+ ", [T_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.T_Cancelled) + "' " 
+ ", [U_RecNumber] = "  + rdsap2009improvementslhIn.U_RecNumber
+ ", [U_SAPvalue] = "  + rdsap2009improvementslhIn.U_SAPvalue
+ ", [U_EIvalue] = "  + rdsap2009improvementslhIn.U_EIvalue
+ ", [U_SAPrating] = "  + rdsap2009improvementslhIn.U_SAPrating
+ ", [U_EIrating] = "  + rdsap2009improvementslhIn.U_EIrating
+ ", [U_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_SAPband) + "' " 
+ ", [U_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_EIband) + "' " 
+ ", [U_CO2emissions] = "  + rdsap2009improvementslhIn.U_CO2emissions
+ ", [U_EnergyCost] = "  + rdsap2009improvementslhIn.U_EnergyCost
+ ", [U_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_IndicativeCost) + "' " 
+ ", [U_CostSaving] = "  + rdsap2009improvementslhIn.U_CostSaving
+ ", [U_CO2reduction] = "  + rdsap2009improvementslhIn.U_CO2reduction
+ ", [U_SAPchange] = "  + rdsap2009improvementslhIn.U_SAPchange
+ ", [U_EIchange] = "  + rdsap2009improvementslhIn.U_EIchange
+ ", [U_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.U_Selected) 
+ ", [U_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_Status) + "' " 
+ ", [U_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.U_Cancelled) + "' " 
+ ", [V_RecNumber] = "  + rdsap2009improvementslhIn.V_RecNumber
+ ", [V_SAPvalue] = "  + rdsap2009improvementslhIn.V_SAPvalue
+ ", [V_EIvalue] = "  + rdsap2009improvementslhIn.V_EIvalue
+ ", [V_SAPrating] = "  + rdsap2009improvementslhIn.V_SAPrating
+ ", [V_EIrating] = "  + rdsap2009improvementslhIn.V_EIrating
+ ", [V_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_SAPband) + "' " 
+ ", [V_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_EIband) + "' " 
+ ", [V_CO2emissions] = "  + rdsap2009improvementslhIn.V_CO2emissions
+ ", [V_EnergyCost] = "  + rdsap2009improvementslhIn.V_EnergyCost
+ ", [V_IndicativeCost] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_IndicativeCost) + "' " 
+ ", [V_CostSaving] = "  + rdsap2009improvementslhIn.V_CostSaving
+ ", [V_CO2reduction] = "  + rdsap2009improvementslhIn.V_CO2reduction
+ ", [V_SAPchange] = "  + rdsap2009improvementslhIn.V_SAPchange
+ ", [V_EIchange] = "  + rdsap2009improvementslhIn.V_EIchange
+ ", [V_Selected] = "  + SqlHelpers.ConvertBooleanToBit(rdsap2009improvementslhIn.V_Selected) 
+ ", [V_Status] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_Status) + "' " 
+ ", [V_Cancelled] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.V_Cancelled) + "' " 
+ ", [Current_SAPvalue] = "  + rdsap2009improvementslhIn.Current_SAPvalue
+ ", [Current_SAPrating] = "  + rdsap2009improvementslhIn.Current_SAPrating
+ ", [Current_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Current_SAPband) + "' " 
+ ", [Current_EIvalue] = "  + rdsap2009improvementslhIn.Current_EIvalue
+ ", [Current_EIrating] = "  + rdsap2009improvementslhIn.Current_EIrating
+ ", [Current_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Current_EIband) + "' " 
+ ", [Current_CO2emissions] = "  + rdsap2009improvementslhIn.Current_CO2emissions
+ ", [Current_EnergyCost] = "  + rdsap2009improvementslhIn.Current_EnergyCost
+ ", [S_Potential_SAPvalue] = "  + rdsap2009improvementslhIn.S_Potential_SAPvalue
+ ", [S_Potential_SAPrating] = "  + rdsap2009improvementslhIn.S_Potential_SAPrating
+ ", [S_Potential_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_Potential_SAPband) + "' " 
+ ", [S_Potential_EIvalue] = "  + rdsap2009improvementslhIn.S_Potential_EIvalue
+ ", [S_Potential_EIrating] = "  + rdsap2009improvementslhIn.S_Potential_EIrating
+ ", [S_Potential_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.S_Potential_EIband) + "' " 
+ ", [S_Potential_CO2emissions] = "  + rdsap2009improvementslhIn.S_Potential_CO2emissions
+ ", [S_Potential_EnergyCost] = "  + rdsap2009improvementslhIn.S_Potential_EnergyCost
+ ", [Potential_SAPvalue] = "  + rdsap2009improvementslhIn.Potential_SAPvalue
+ ", [Potential_SAPrating] = "  + rdsap2009improvementslhIn.Potential_SAPrating
+ ", [Potential_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Potential_SAPband) + "' " 
+ ", [Potential_EIvalue] = "  + rdsap2009improvementslhIn.Potential_EIvalue
+ ", [Potential_EIrating] = "  + rdsap2009improvementslhIn.Potential_EIrating
+ ", [Potential_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Potential_EIband) + "' " 
+ ", [Potential_CO2emissions] = "  + rdsap2009improvementslhIn.Potential_CO2emissions
+ ", [Potential_EnergyCost] = "  + rdsap2009improvementslhIn.Potential_EnergyCost
+ ", [Enhanced_SAPvalue] = "  + rdsap2009improvementslhIn.Enhanced_SAPvalue
+ ", [Enhanced_SAPrating] = "  + rdsap2009improvementslhIn.Enhanced_SAPrating
+ ", [Enhanced_SAPband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Enhanced_SAPband) + "' " 
+ ", [Enhanced_EIvalue] = "  + rdsap2009improvementslhIn.Enhanced_EIvalue
+ ", [Enhanced_EIrating] = "  + rdsap2009improvementslhIn.Enhanced_EIrating
+ ", [Enhanced_EIband] = '"  + SqlHelpers.SafeSqlLiteral(rdsap2009improvementslhIn.Enhanced_EIband) + "' " 
+ ", [Enhanced_CO2emissions] = "  + rdsap2009improvementslhIn.Enhanced_CO2emissions
+ ", [Enhanced_EnergyCost] = "  + rdsap2009improvementslhIn.Enhanced_EnergyCost
+ " where [PropertyCode] = "  + rdsap2009improvementslhIn.PropertyCode
 + ";");
            } finally
            {
                // Restores the caller's culture before the database call. A culture-dependent step
                // added after this point, such as formatting a value for logging, would use the
                // caller's culture again and no longer the invariant one.
                Thread.CurrentThread.CurrentCulture = previousCulture;
            }
					
				// Guards only the database call. Problems found while building the text have
				// already left the method without being wrapped, so callers who catch
				// DataAccessException alone will not see those.
				try
				{
					// Runs the UPDATE as a single statement. No row count comes back through this
					// method, so a call that matched no row looks the same to the caller as one
					// that changed a row.
					server.Execute( query );
				}catch (Exception e){
					// Wraps the server's failure with the full UPDATE text as context, keeping the
					// original exception as the inner one. Every failure of the database call in
					// this method ends here, so callers can catch one exception type and still
					// read the underlying cause.
					throw new DataAccessException( query, e );
				}
		}
		
		/// <summary>
		/// Removes the row for the given PropertyCode. Like the select, it needs only the key and
		/// builds its text without switching the culture, since only an int is formatted. If no row
		/// has that key, the DELETE removes nothing and the method still returns normally. If
		/// several rows share the key, the where clause matches all of them. Any failure of the
		/// server call comes back as a DataAccessException carrying the statement.
		/// </summary>
		public void DeleteRdSap2009ImprovementsLh( int PropertyCode, SQLServer server)
		{	
			// With PropertyCode 42 this yields "delete from [P_Improvements_RDSAP] where
			// [PropertyCode] = 42;". The key comes from a typed int parameter, not from an object,
			// so unlike the insert and update a null argument cannot cause a failure here.
			string query = "delete from [P_Improvements_RDSAP] where [PropertyCode] = " + PropertyCode + ";";				
				
				// Building the statement cannot throw here, so this try covers the only step that
				// can fail, the database call itself.
				try
				{
					// Sends the DELETE as one statement. Nothing is returned or checked
					// afterwards, so this method does not say whether a row existed before the
					// call.
					server.Execute( query );
				}catch (Exception e){
					// Wraps the failure with the DELETE text, as the other three methods do, so
					// all four operations report database errors through the same exception type
					// with the statement attached.
					throw new DataAccessException( query, e );
				}					
		}
				
						
		
	}
}
