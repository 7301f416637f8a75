namespace Lifespan.Data_Access_Objects
{
    public partial class RdSAP983DataReducedDao
    {
    }
}
