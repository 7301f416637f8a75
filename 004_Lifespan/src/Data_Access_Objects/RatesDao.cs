using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Represents the [Lookup - Rates Header] and [Lookup - Rates Data] tables (the materials of a
    /// component and their repair/replace rates), and the default codes of the condition and
    /// priority lookups that new maintenance rows take.
    /// </summary>
    public class RatesDao
    {
        public RatesDao()
        {
        }

        public RatesData DataRowToRatesData(DataRow myRow)
        {
            return TransferObjectRows.FromRow<RatesData>(myRow);
        }

        private RatesData FirstRatesData(DataTable results)
        {
            return results.Rows.Count == 0 ? null : DataRowToRatesData(results.Rows[0]);
        }

        private RatesHeader FirstRatesHeader(DataTable results)
        {
            return results.Rows.Count == 0 ? null : TransferObjectRows.FromRow<RatesHeader>(results.Rows[0]);
        }

        /// <summary>
        /// Null when there is no rate with this code.
        /// </summary>
        public RatesData SelectRatesData(int RatesDataCode, SQLServer server)
        {
            return FirstRatesData(server.GetDataTable("select * from [Lookup - Rates Data] where [RatesDataCode] = @code",
                new SqlParameter("@code", RatesDataCode)));
        }

        /// <summary>
        /// The rate of one material for one action type ("Repair" or "Replace"); null when none.
        /// </summary>
        public RatesData SelectRatesData(int RatesHeaderCode, string ActionType, SQLServer server)
        {
            return FirstRatesData(server.GetDataTable("select * from [Lookup - Rates Data] where [RatesHeaderCode] = @header and [ActionType] = @action",
                new SqlParameter("@header", RatesHeaderCode), new SqlParameter("@action", ActionType)));
        }

        /// <summary>
        /// The rates whose link flag named by the column (an Ecohomes credit such as Ene1c) is set.
        /// </summary>
        public ArrayList SelectLinkedRatesData(string ColumnName, SQLServer server)
        {
            ArrayList list = new ArrayList();
            DataTable results = server.GetDataTable("select * from [Lookup - Rates Data] where [" + ColumnName.Replace("]", "]]") + "] = @linked",
                new SqlParameter("@linked", true));
            foreach (DataRow row in results.Rows)
            {
                list.Add(DataRowToRatesData(row));
            }
            return list;
        }

        public void CreateRatesData(RatesData ratesdataIn, SQLServer server)
        {
            TransferObjectRows.Insert(server, "Lookup - Rates Data", ratesdataIn, "RatesDataCode");
        }

        public void UpdateRatesData(RatesData ratesdataIn, SQLServer server)
        {
            TransferObjectRows.Update(server, "Lookup - Rates Data", ratesdataIn, "RatesDataCode", "RatesDataCode");
        }

        /// <summary>
        /// Null when there is no material with this code.
        /// </summary>
        public RatesHeader SelectRatesHeader(int RatesHeaderCode, SQLServer server)
        {
            return FirstRatesHeader(server.GetDataTable("select * from [Lookup - Rates Header] where [RatesHeaderCode] = @code",
                new SqlParameter("@code", RatesHeaderCode)));
        }

        /// <summary>
        /// The material of that name of one component; null when none.
        /// </summary>
        public RatesHeader SelectRatesHeader(int RatesItemCode, string Material, SQLServer server)
        {
            return FirstRatesHeader(server.GetDataTable("select * from [Lookup - Rates Header] where [RatesItemCode] = @item and [Material] = @material",
                new SqlParameter("@item", RatesItemCode), new SqlParameter("@material", Material)));
        }

        public void CreateRatesHeader(RatesHeader ratesheaderIn, SQLServer server)
        {
            TransferObjectRows.Insert(server, "Lookup - Rates Header", ratesheaderIn, "RatesHeaderCode");
        }

        public void UpdateRatesHeader(RatesHeader ratesheaderIn, SQLServer server)
        {
            TransferObjectRows.Update(server, "Lookup - Rates Header", ratesheaderIn, "RatesHeaderCode", "RatesHeaderCode");
        }

        private int FirstCode(SQLServer server, string sql)
        {
            return ConvertAdapter.ToInt32(server.ExecuteScalar(sql));
        }

        /// <summary>
        /// The condition marked Default; 0 when none is.
        /// </summary>
        public int GetDefaultConditionCode(SQLServer server)
        {
            return FirstCode(server, "select top 1 [ConditionCode] from [Lookup - Condition Codes] where [Default] = 1 order by [MenuOrder]");
        }

        public int GetFirstConditionCode(SQLServer server)
        {
            return FirstCode(server, "select top 1 [ConditionCode] from [Lookup - Condition Codes] order by [MenuOrder]");
        }

        /// <summary>
        /// The condition marked LongLife (a component that outlasts the plan); 0 when none is.
        /// </summary>
        public int GetLongLifeConditionCode(SQLServer server)
        {
            return FirstCode(server, "select top 1 [ConditionCode] from [Lookup - Condition Codes] where [LongLife] = 1 order by [MenuOrder]");
        }

        /// <summary>
        /// The DETR component marked Default that new rates take; 0 when none is.
        /// </summary>
        public int GetDefaultDetrComponentCode(SQLServer server)
        {
            return FirstCode(server, "select top 1 [DetrComponentCode] from [Lookup - DETR Components] where [Default] = 1 order by [Order]");
        }

        public int GetFirstPriorityCode(SQLServer server)
        {
            return FirstCode(server, "select top 1 [PriorityCode] from [Lookup - Priority Codes] order by [MenuOrder]");
        }
    }
}
