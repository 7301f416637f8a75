/*
 * Two-value flag for whether code is creating or updating an item.
 */
namespace Lifespan.Common
{
    public enum EditMode 
    { 
        Create, 
        Update 
    }
}
