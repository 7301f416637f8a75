/*
 * Builds, without running it, a statement deleting one property's rows from the reduced RdSAP
 * table by numeric code.
 */
namespace Lifespan.Data_Access_Objects
{
	public partial class RdSAP983DataReducedDao
	{public string GetSqlDeleteRdSAP983DataReduced( long PropertyCode) {
     Lifespan.Core.Utilities.CreateSqlServer();
     string Sql = @"delete from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + PropertyCode + ";";
     return Sql;
    }
		}
}
