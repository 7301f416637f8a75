/*
 * A mutable value-type record of integer tallies and two summed cost totals as doubles; a new
 * instance starts with every field at zero, and assignment copies the whole record.
 */
namespace Lifespan.AsbestosModule
{
	public struct Summary
	{
		public int PositiveCount;

		public int PresumedCount;

		public int PendingCount;

		public int RemovedCount;

		public int NegativeCount;

		public int DiscountedCount;

		public int TotalCount;

		public int LowCount;

		public int MediumCount;

		public int HighCount;

		public int VeryHighCount;

		public double TotalEstimatedMinCost;

		public double TotalEstimatedMaxCost;
	}
}
