namespace Lifespan
{
    using System.Data.SqlServerCe;

    /// <summary>
    /// The rd sap 2009 lifetime home data access object.
    /// </summary>
    public partial class RdSap2009LhDao
    {
    }
}
