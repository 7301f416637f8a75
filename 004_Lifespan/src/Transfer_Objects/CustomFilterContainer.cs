using System;
using Lifespan.Business_Objects;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// What a saved filter holds: the custom filters and the asset type filter. It is stored as
    /// XML in CustomFilterDesign.FilterDesignXml.
    /// </summary>
    [Serializable]
    public class CustomFilterContainer
    {
        public CustomFilterCollection CustomFilters = new CustomFilterCollection();
        public FilterAssetTypes AssetFilters = new FilterAssetTypes();

        public CustomFilterContainer()
        {
        }

        public CustomFilterContainer(CustomFilterCollection customFilters, FilterAssetTypes assetFilters)
        {
            CustomFilters = customFilters;
            AssetFilters = assetFilters;
        }
    }
}
