using Lifespan;
using Lifespan.Common;

namespace Lifespan.AsbestosModule {
	#region Summary

	/// <summary>
	/// Reports the totals for a particular risk category or property in an Asbestos Assessment.
	/// </summary>
	public struct Summary {
			/// <summary>
			/// Counts per result category and per risk level. A new instance starts with every
			/// total at zero.
			/// </summary>
			public int PositiveCount, PresumedCount, PendingCount,
			RemovedCount, NegativeCount, DiscountedCount, TotalCount;
			public int LowCount, MediumCount, HighCount, VeryHighCount;
			public double TotalEstimatedMinCost, TotalEstimatedMaxCost;
	}

	#endregion //Summary

}
