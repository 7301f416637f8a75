/*
 * Computes and caches appraisal figures for housing properties. It loads every property's data
 * once through the data access layer and gathers highest, lowest, total and count for the capital
 * investment, decent homes and RdSAP modules. It then ranks each property per module and overall,
 * and ranks its street, estate and district among all areas of that kind. GetPropertyAppraisal
 * drives the work through GetPropertyRanking, the two CalculateRankings overloads and BuildArea;
 * rank maps and area caches are filled on first use and reused until ClearCache. A static
 * ManualResetEvent lets threads wait for processing to finish.
 */
using Lifespan.Common;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Custom_Controls.StarRatings;
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// All caches are per instance, so separate instances load and rank independently; only the
    /// wait handle is shared across instances.
    /// </summary>
    class PropertyAppraisalBLL
    {
        public PropertyAppraisalBLL()
        {

        }

        /// <summary>
        /// Starts unsignalled, so ShallWait blocks until FinishProcessing is called; being static,
        /// one gate serves every instance and thread.
        /// </summary>
        private static EventWaitHandle waitHandle = new ManualResetEvent(false);

        public static void StartProcessing()
        {
            // Unsignals the gate so that later ShallWait calls block until FinishProcessing runs.
            waitHandle.Reset();
        }

        public static void ShallWait()
        {
            // Blocks with no timeout until the gate is set, and returns at once if it already is.
            waitHandle.WaitOne();
        }

        public static void FinishProcessing()
        {
            // A manual-reset event stays signalled, so this releases every waiting thread and
            // leaves the gate open until the next StartProcessing.
            waitHandle.Set();            
        }

        /// <summary>
        /// Codes from propertyCache; empty means the population statistics have not been built yet,
        /// and once built it holds the codes in overall ranking order.
        /// </summary>
        private List<int> keyList = new List<int>();

        /// <summary>
        /// Property data keyed by property code, loaded in one DAO call the first time
        /// GetPropertyAppraisal finds it empty.
        /// </summary>
        private Dictionary<int, PropertyAppraisal> propertyCache = new Dictionary<int, PropertyAppraisal>();
        
        /// <summary>
        /// Each map gives a property code its 1-based position in the sort for one module; it is
        /// built once on first need and kept until ClearCache, as ForceReCalc leaves it alone.
        /// </summary>
        private Dictionary<int, uint> capitalInvestmentSort = new Dictionary<int, uint>();
        private Dictionary<int, uint> decentHomesSort = new Dictionary<int, uint>();
        private Dictionary<int, uint> rdSAPSort = new Dictionary<int, uint>();

        /// <summary>
        /// Same kind of rank maps for streets, districts and estates, keyed by area code and filled
        /// through BuildArea.
        /// </summary>
        private Dictionary<int, uint> streetCapitalInvestmentSort = new Dictionary<int, uint>();
        private Dictionary<int, uint> streetDecentHomesSort = new Dictionary<int, uint>();
        private Dictionary<int, uint> streetRdSAPSort = new Dictionary<int, uint>();

        private Dictionary<int, uint> districtCapitalInvestmentSort = new Dictionary<int, uint>();
        private Dictionary<int, uint> districtDecentHomesSort = new Dictionary<int, uint>();
        private Dictionary<int, uint> districtRdSAPSort = new Dictionary<int, uint>();

        private Dictionary<int, uint> estateCapitalInvestmentSort = new Dictionary<int, uint>();
        private Dictionary<int, uint> estateDecentHomesSort = new Dictionary<int, uint>();
        private Dictionary<int, uint> estateRdSAPSort = new Dictionary<int, uint>();

        /// <summary>
        /// Each flag records whether the matching area dictionary has been loaded, so it is fetched
        /// only once until ClearCache.
        /// </summary>
        private bool estateCached;
        private Dictionary<int, AreaItem> streetCache = new Dictionary<int, AreaItem>();
        
        private bool streetCached;
        private Dictionary<int, AreaItem> estateCache = new Dictionary<int, AreaItem>();
        
        private bool districtCached;
        private Dictionary<int, AreaItem> districtCache = new Dictionary<int, AreaItem>();
        /// <summary>
        /// Number of loaded areas of each kind, stored as the quantity and used as the denominator
        /// of area percentiles.
        /// </summary>
        private uint districtCount;
        private uint streetCount;
        private uint estateCount;


        /// <summary>
        /// Clear all the data in memory
        /// </summary>
        public void ClearCache()
        {
            // Resets every cache, flag and count, so the next GetPropertyAppraisal reloads
            // property and area data from the database and rebuilds all rankings.
            keyList.Clear();
            propertyCache.Clear();
            capitalInvestmentSort.Clear();
            decentHomesSort.Clear();
            rdSAPSort.Clear();
            streetCapitalInvestmentSort.Clear();
            streetDecentHomesSort.Clear();
            streetRdSAPSort.Clear();
            districtCapitalInvestmentSort.Clear();
            districtDecentHomesSort.Clear();
            districtRdSAPSort.Clear();
            estateCapitalInvestmentSort.Clear();
            estateDecentHomesSort.Clear();
            estateRdSAPSort.Clear();
            streetCache.Clear();
            estateCache.Clear();
            districtCache.Clear();
            estateCached = false;
            streetCached = false;
            districtCached = false;
            districtCount = 0;
            streetCount = 0;
            estateCount = 0;
        }

        public void ForceReCalc()
        {
            // Clears only the key list: the next property not yet calculated rebuilds the shared
            // highest, lowest, sum and overall ranking figures, while loaded data and module rank
            // maps stay as they are.
            keyList.Clear();
        }

        /// <summary>
        /// Selects which area cache, count and rank maps BuildArea uses; any value other than
        /// Street or Estate takes the district path.
        /// </summary>
        enum AreaMode : int
        {
            Street = 0,
            District = 1,
            Estate = 2
        } ;

        /// <summary>
        /// Get the data - calculating if it doesn't exist in the cache
        /// </summary>
        public PropertyAppraisal GetPropertyAppraisal(SQLServer server, int propertyCode, string filter, int endYear,
                                                        bool includeCapitalInvestment, bool includeDecentHomes, bool includeRdSAP,
                                                        SystemSettings.ApplicationMode appMode)
        {
            // The whole property set is loaded only when the cache is empty, so filter, endYear
            // and appMode affect that first load only and are not applied again until ClearCache.
            if (propertyCache.Count == 0)
            {
                PropertyAppraisalDAO appraisalDAO = new PropertyAppraisalDAO();
                propertyCache = appraisalDAO.GetPropertyAppraisalDetails(server, filter, endYear, appMode);
            }

            // Returned unchanged when no property data could be loaded.
            PropertyAppraisal propertyAppraisal = new PropertyAppraisal();

            if (propertyCache.Count > 0)
            {
                // The indexer throws KeyNotFoundException for a code that was not loaded. The
                // object is the cached instance, so every change below persists in the cache.
                propertyAppraisal = propertyCache[propertyCode];
                // Calculation runs once per property; later calls return the stored result.
                if (!propertyAppraisal.AppraisalCalculated)
                {
                    CalculateNumberOfAddresses(propertyCache, propertyAppraisal);

                    // Population-wide figures are built only when the key list is empty, that is
                    // for the first property calculated after loading, ClearCache or ForceReCalc.
                    if (keyList.Count == 0)
                    {
                        keyList = new List<int>(propertyCache.Keys);

                        PropertyAppraisal firstRecord = propertyCache[keyList[0]];
                        if (includeCapitalInvestment)
                        {
                            propertyAppraisal.CapitalInvestmentLowest = firstRecord.CapitalInvestmentLowest;
                        }
                        if (includeDecentHomes)
                        {
                            propertyAppraisal.DecentHomesLowest = firstRecord.DecentHomesLowest;
                        }
                        if (includeRdSAP)
                        {
                            propertyAppraisal.RdSAPLowest = firstRecord.RdSAPLowest;
                        }

                        // Accumulator for the whole population; lowest values start at
                        // double.MaxValue so the first non-null value always replaces them.
                        PropertyAppraisal tempPropertyAppraisal = new PropertyAppraisal();
                        if (includeCapitalInvestment)
                        {
                            tempPropertyAppraisal.CapitalInvestmentLowest = double.MaxValue;
                        }
                        if (includeRdSAP)
                        {
                            tempPropertyAppraisal.RdSAPLowest = double.MaxValue;
                        }
                        if (includeDecentHomes)
                        {
                            tempPropertyAppraisal.DecentHomesLowest = double.MaxValue;
                        }

                        // One pass over all properties: the Build methods fold each non-null
                        // module value into highest, lowest and a running sum kept in the Average
                        // field.
                        foreach (KeyValuePair<int, PropertyAppraisal> data in propertyCache)
                        {
                            PropertyAppraisal appraisal = data.Value;

                            if (includeCapitalInvestment)
                            {
                                BuildCapitalInvestment(appraisal, tempPropertyAppraisal);

                                if (appraisal.CapitalInvestmentExpenditure != null)
                                {
                                    // Counts only properties that have a value, giving the divisor
                                    // for the later mean.
                                    tempPropertyAppraisal.CapitalInvestmentCount++;
                                }
                            }
                            if (includeDecentHomes)
                            {
                                BuildDecentHomes(appraisal, tempPropertyAppraisal);

                                if (appraisal.DecentHomesExpenditure != null)
                                {
                                    tempPropertyAppraisal.DecentHomesCount++;
                                }
                            }
                            if (includeRdSAP)
                            {
                                BuildRdSAP(appraisal, tempPropertyAppraisal);

                                if (appraisal.RdSAPDifference != null)
                                {
                                    tempPropertyAppraisal.RdSAPCount++;
                                }
                            }

                            // Provisional overall ranking from averaging module ranks; the first
                            // call here also fills the shared module rank maps. These values are
                            // replaced below by each property's sorted position.
                            data.Value.OverallRanking = GetPropertyRanking(data.Key, propertyCache, includeCapitalInvestment, 
                                                                            includeDecentHomes, includeRdSAP);
                        }

                        // Copies the population figures into every record. Average still holds the
                        // sum here and is divided by the count only when that property is itself
                        // calculated; for example sums of 300 over 4 properties give an average of
                        // 75.
                        foreach (KeyValuePair<int, PropertyAppraisal> data in propertyCache)
                        {
                            if (includeCapitalInvestment)
                            {
                                data.Value.CapitalInvestmentHighest = tempPropertyAppraisal.CapitalInvestmentHighest;

                                data.Value.CapitalInvestmentAverage = tempPropertyAppraisal.CapitalInvestmentAverage;
                                data.Value.CapitalInvestmentCount = tempPropertyAppraisal.CapitalInvestmentCount;

                                // With no non-null values the lowest would still be
                                // double.MaxValue, so 0 is stored instead.
                                if (tempPropertyAppraisal.CapitalInvestmentCount > 0)
                                {
                                    data.Value.CapitalInvestmentLowest = tempPropertyAppraisal.CapitalInvestmentLowest;
                                }
                                else
                                {
                                    data.Value.CapitalInvestmentLowest = 0;
                                }
                            }

                            if (includeRdSAP)
                            {
                                data.Value.RdSAPHighest = tempPropertyAppraisal.RdSAPHighest;

                                data.Value.RdSAPAverage = tempPropertyAppraisal.RdSAPAverage;
                                data.Value.RdSAPCount = tempPropertyAppraisal.RdSAPCount;

                                if (tempPropertyAppraisal.RdSAPCount > 0)
                                {
                                    data.Value.RdSAPLowest = tempPropertyAppraisal.RdSAPLowest;
                                }
                                else
                                {
                                    data.Value.RdSAPLowest = 0;
                                }
                            }

                            if (includeDecentHomes)
                            {
                                data.Value.DecentHomesHighest = tempPropertyAppraisal.DecentHomesHighest;

                                data.Value.DecentHomesAverage = tempPropertyAppraisal.DecentHomesAverage;
                                data.Value.DecentHomesCount = tempPropertyAppraisal.DecentHomesCount;

                                if (tempPropertyAppraisal.DecentHomesCount > 0)
                                {
                                    data.Value.DecentHomesLowest = tempPropertyAppraisal.DecentHomesLowest;
                                }
                                else
                                {
                                    data.Value.DecentHomesLowest = 0;
                                }
                            }
                        }


                        // Orders all codes with PropertyRankingsComparer over the cache, then
                        // stores each 1-based position as the overall ranking; the code sorted
                        // third gets 3.
                        PropertyRankingsComparer comparer = new PropertyRankingsComparer(propertyCache);

                        keyList.Sort(comparer);

                        for (int x = 0; x < keyList.Count; x++)
                        {
                            propertyCache[keyList[x]].OverallRanking = Convert.ToUInt32(x) + 1;
                        }
                    }

                    // Fills this property's module ranks from the rank maps already built; a
                    // module whose value is null for this property leaves its rank unset.
                    CalculateRankings(propertyCache, propertyAppraisal, keyList, propertyCode, 
                                        includeCapitalInvestment, includeDecentHomes, includeRdSAP);

                    // Rank as a share of all properties, rounded to one decimal with halves away
                    // from zero; rank 37 of 250 gives 14.8.
                    propertyAppraisal.CapitalInvestmentRankingPercentage = (float)Math.Round(Convert.ToDouble(propertyAppraisal.CapitalInvestmentRanking) / Convert.ToDouble(propertyAppraisal.NumberOfAddresses) * 100, 1, MidpointRounding.AwayFromZero);
                    propertyAppraisal.DecentHomesRankingPercentage = (float)Math.Round(Convert.ToDouble(propertyAppraisal.DecentHomesRanking) / Convert.ToDouble(propertyAppraisal.NumberOfAddresses) * 100, 1, MidpointRounding.AwayFromZero);
                    propertyAppraisal.RdSAPRankingPercentage = (float)Math.Round(Convert.ToDouble(propertyAppraisal.RdSAPRanking) / Convert.ToDouble(propertyAppraisal.NumberOfAddresses) * 100, 1, MidpointRounding.AwayFromZero);             

                    // Turns the stored sum into a mean with a guard for zero count; this happens
                    // once per property because of the AppraisalCalculated flag.
                    if (propertyAppraisal.CapitalInvestmentCount == 0)
                    {
                        propertyAppraisal.CapitalInvestmentAverage = 0;
                    }
                    else
                    {
                        propertyAppraisal.CapitalInvestmentAverage = propertyAppraisal.CapitalInvestmentAverage / propertyAppraisal.CapitalInvestmentCount;
                    }

                    if (propertyAppraisal.DecentHomesCount == 0)
                    {
                        propertyAppraisal.DecentHomesAverage = 0;
                    }
                    else
                    {
                        propertyAppraisal.DecentHomesAverage = propertyAppraisal.DecentHomesAverage / propertyAppraisal.DecentHomesCount;
                    }

                    if (propertyAppraisal.RdSAPCount == 0)
                    {
                        propertyAppraisal.RdSAPAverage = 0;
                    }
                    else
                    {
                        propertyAppraisal.RdSAPAverage = propertyAppraisal.RdSAPAverage / propertyAppraisal.RdSAPCount;
                    }

                    // Overall ranking over the number of addresses, rounded like the module
                    // percentages.
                    CalculateOverallRankingPercentage(propertyAppraisal);


                    // Inverts the percentage so a lower rank number rates higher: 14.8 gives 85.2,
                    // which BuildStarLevel maps to Four. A percentage outside 0 to 100 makes
                    // BuildStarLevel throw.
                    propertyAppraisal.OverallRating = BuildStarLevel(100 - propertyAppraisal.OverallRankingPercentage);

                    propertyAppraisal.StockPercentage = propertyAppraisal.OverallRankingPercentage;


                    // ranking comparisons

                    // with district
                    AreaItem districtData = BuildArea(server, propertyAppraisal.DistrictCode, endYear, includeCapitalInvestment, includeDecentHomes, includeRdSAP, appMode, AreaMode.District);
                    
                    // with estate
                    AreaItem estateData = BuildArea(server, propertyAppraisal.EstateCode, endYear, includeCapitalInvestment, includeDecentHomes, includeRdSAP, appMode, AreaMode.Estate);
                    
                    // with street
                    AreaItem streetData = BuildArea(server, propertyAppraisal.StreetCode, endYear, includeCapitalInvestment, includeDecentHomes, includeRdSAP, appMode, AreaMode.Street);

                    // Each area rank is the integer mean of that area's module ranks among all
                    // areas of its kind, and the quantity is the number of such areas.
                    propertyAppraisal.DistrictRanking = districtData.Ranking;
                    propertyAppraisal.EstateRanking = estateData.Ranking;
                    propertyAppraisal.StreetRanking = streetData.Ranking;

                    propertyAppraisal.DistrictQuantity = districtData.Quantity;
                    propertyAppraisal.EstateQuantity = estateData.Quantity;
                    propertyAppraisal.StreetQuantity = streetData.Quantity;

                    // Example: a district ranked 3 of 12 gives 25.0.
                    propertyAppraisal.DistrictPercentile = (float)Math.Round(Convert.ToDouble(propertyAppraisal.DistrictRanking) / Convert.ToDouble(propertyAppraisal.DistrictQuantity) * 100, 1, MidpointRounding.AwayFromZero);
                    propertyAppraisal.EstatePercentile = (float)Math.Round(Convert.ToDouble(propertyAppraisal.EstateRanking) / Convert.ToDouble(propertyAppraisal.EstateQuantity) * 100, 1, MidpointRounding.AwayFromZero);
                    propertyAppraisal.StreetPercentile = (float)Math.Round(Convert.ToDouble(propertyAppraisal.StreetRanking) / Convert.ToDouble(propertyAppraisal.StreetQuantity) * 100, 1, MidpointRounding.AwayFromZero);

                    // Set last, so an exception above leaves the flag false.
                    propertyAppraisal.AppraisalCalculated = true;
                }
            }

            return propertyAppraisal;
        }

        public uint GetPropertyRanking(int propertyCode, Dictionary<int, PropertyAppraisal> cache,
                                        bool includeCapitalInvestment, bool includeDecentHomes, bool includeRdSAP)
        {
            // Throws ApplicationException when no module is included, so at least one flag must be
            // true.
            uint modulesToInclude = BuildModulesToInclude(includeCapitalInvestment, includeDecentHomes, includeRdSAP);

            // Scratch object: only its ranking fields are filled, and only OverallRanking is
            // returned.
            PropertyAppraisal newData = new PropertyAppraisal();

            // A copy of the keys, because CalculateRankings sorts the list it receives in place
            // whenever a rank map still needs building.
            List<int> tempKeyList = new List<int>(cache.Keys);

            CalculateNumberOfAddresses(cache, newData);
            // Uses the instance-wide rank maps, so the first call builds them and every later call
            // only looks up.
            CalculateRankings(cache, newData, tempKeyList, propertyCode,
                                        includeCapitalInvestment, includeDecentHomes, includeRdSAP);

            // Unsigned integer mean of the included module ranks; excluded modules were set to 0
            // and are not in the divisor. Ranks 10, 25 and 7 give 42 / 3 = 14.
            newData.OverallRanking = (newData.CapitalInvestmentRanking + newData.DecentHomesRanking + newData.RdSAPRanking) / modulesToInclude;
            CalculateOverallRankingPercentage(newData);

            return newData.OverallRanking;
        }

        public void LoadPhoto(SQLServer server, int propertyCode, PropertyAppraisal propertyAppraisal)
        {
            // Fetches the main photograph record; with no record, or no file under
            // SystemSettings.PhotoPath, HouseImage is left as it was.
            PhotographDao photographDao = new PhotographDao();
            Photograph photograph = photographDao.SelectMainPhotograph(propertyCode, server);
            if (photograph != null)
            {
                string filename = System.IO.Path.Combine(SystemSettings.PhotoPath, photograph.Filename);
                if (File.Exists(filename))
                {
                    try
                    {
                        propertyAppraisal.HouseImage = System.Drawing.Image.FromFile(filename);
                    }
                    catch (ThreadAbortException)
                    {
                        // Rethrows thread aborts so the general catch below does not absorb them.
                        throw;
                    }
                    catch (Exception)
                    {
                        // do not report, because it is not vital that the user see the image
                    }
                }
            }
        }

        private AreaItem BuildArea(SQLServer server, int code, int endYear, bool includeCapitalInvestment,
                                        bool includeDecentHomes, bool includeRdSAP, SystemSettings.ApplicationMode appMode, AreaMode mode)
        {
            // Filled only on the call that loads this kind of area data; later calls pass it empty
            // and rely on the rank maps built during that first call.
            List<int> keyList = new List<int>();

            AreaItem newData = new AreaItem();

            // Each branch loads its area dictionary once, stores its size as the quantity, then
            // ranks the given area code among all areas of that kind.
            if (mode == AreaMode.Street)
            {
                if (!streetCached)
                {
                    PropertyAppraisalDAO appraisalDAO = new PropertyAppraisalDAO();
                    streetCache = appraisalDAO.GetPropertyAppraisalDetailsStreet(server, endYear, appMode);
                    keyList = new List<int>(streetCache.Keys);
                    streetCount = Convert.ToUInt32(streetCache.Count);
                    streetCached = true;
                }
                newData.Quantity = streetCount;
                // set up the comparisons for street level rankings
                CalculateRankings(newData, code, keyList, streetCache, streetCapitalInvestmentSort, 
                                        streetDecentHomesSort, streetRdSAPSort, includeCapitalInvestment, 
                                        includeDecentHomes, includeRdSAP);
            }
            else if (mode == AreaMode.Estate)
            {
                if (!estateCached)
                {
                    PropertyAppraisalDAO appraisalDAO = new PropertyAppraisalDAO();
                    estateCache = appraisalDAO.GetPropertyAppraisalDetailsEstate(server, endYear, appMode);
                    keyList = new List<int>(estateCache.Keys);
                    estateCount = Convert.ToUInt32(estateCache.Count);
                    estateCached = true;
                }
                newData.Quantity = estateCount;
                // set up the comparisons for estate level rankings
                CalculateRankings(newData, code, keyList, estateCache, estateCapitalInvestmentSort,
                                        estateDecentHomesSort, estateRdSAPSort, includeCapitalInvestment, 
                                        includeDecentHomes, includeRdSAP);
            }
            else
            {
                if (!districtCached)
                {
                    PropertyAppraisalDAO appraisalDAO = new PropertyAppraisalDAO();
                    districtCache = appraisalDAO.GetPropertyAppraisalDetailsDistrict(server, endYear, appMode);
                    keyList = new List<int>(districtCache.Keys);
                    districtCount = Convert.ToUInt32(districtCache.Count);
                    districtCached = true;
                }
                newData.Quantity = districtCount;
                // set up the comparisons for district level rankings
                CalculateRankings(newData, code, keyList, districtCache, districtCapitalInvestmentSort,
                                        districtDecentHomesSort, districtRdSAPSort, includeCapitalInvestment, 
                                        includeDecentHomes, includeRdSAP);
            }

            // Combines the module ranks into one area rank; throws if no module is included.
            CalculateOverallRanking(newData, includeCapitalInvestment, includeDecentHomes, includeRdSAP);

            return newData;
        }

        private void CalculateNumberOfAddresses(Dictionary<int, PropertyAppraisal> propertyCache, PropertyAppraisal data)
        {
            // The count of all loaded properties, which is the denominator of every property
            // percentage.
            data.NumberOfAddresses = Convert.ToUInt32(propertyCache.Count);
        }

        private void CalculateOverallRanking(AreaItem data,
                                                    bool includeCapitalInvestment, bool includeDecentHomes, bool includeRdSAP)
        {
            uint modulesToInclude = BuildModulesToInclude(includeCapitalInvestment, includeDecentHomes, includeRdSAP);

            // Integer division truncates: ranks 4 and 9 with two modules give 13 / 2 = 6.
            data.Ranking = (data.CapitalInvestmentRanking + data.DecentHomesRanking + data.RdSAPRanking) / modulesToInclude;
        }

        private void CalculateOverallRankingPercentage(PropertyAppraisal data)
        {
            // Example: ranking 50 of 400 addresses gives 12.5.
            data.OverallRankingPercentage = (float)Math.Round(Convert.ToDouble(data.OverallRanking) / Convert.ToDouble(data.NumberOfAddresses) * 100, 1, MidpointRounding.AwayFromZero);
        }

        /// <summary>
        /// Area form of module ranking: for each included module it builds the given rank map once
        /// by sorting keyList in place with that module's comparer over the area cache, then reads
        /// the code's 1-based rank if the area has a non-null Cost, TotalCost or SAPDifference.
        /// Excluded modules get rank 0 so they add nothing to the mean.
        /// </summary>
        private void CalculateRankings(AreaItem data, int code, List<int> keyList,
                                        Dictionary<int, AreaItem> cache,
                                        Dictionary<int, uint> capitalInvestmentSort,
                                        Dictionary<int, uint> decentHomesSort,
                                        Dictionary<int, uint> rdSAPSort,
                                        bool includeCapitalInvestment, bool includeDecentHomes, bool includeRdSAP)
        {
            if (includeCapitalInvestment)
            {
                // An empty map means it has not been built; keys come from distinct dictionary
                // keys, so Add meets no duplicate.
                if (capitalInvestmentSort.Count == 0)
                {
                    keyList.Sort(new PropertyMaintenanceComparer(cache));

                    for (int x = 0; x < keyList.Count; x++)
                    {
                        capitalInvestmentSort.Add(keyList[x], Convert.ToUInt32(x) + 1);
                    }
                }

                // A code missing from the map, or an area with a null value, leaves the rank
                // unset.
                if (capitalInvestmentSort.ContainsKey(code))
                {
                    if (cache[code].Cost != null)
                    {
                        data.CapitalInvestmentRanking = capitalInvestmentSort[code];
                    }
                }
            }
            else
            {
                data.CapitalInvestmentRanking = 0;
            }

            if (includeDecentHomes)
            {
                if (decentHomesSort.Count == 0)
                {
                    keyList.Sort(new DecentHomesComparer(cache));

                    for (int x = 0; x < keyList.Count; x++)
                    {
                        decentHomesSort.Add(keyList[x], Convert.ToUInt32(x) + 1);
                    }
                }

                if (decentHomesSort.ContainsKey(code))
                {
                    if (cache[code].TotalCost != null)
                    {
                        data.DecentHomesRanking = decentHomesSort[code];
                    }
                }
            }
            else
            {
                data.DecentHomesRanking = 0;
            }

            if (includeRdSAP)
            {
                if (rdSAPSort.Count == 0)
                {
                    keyList.Sort(new RdSAPComparer(cache));

                    for (int x = 0; x < keyList.Count; x++)
                    {
                        rdSAPSort.Add(keyList[x], Convert.ToUInt32(x) + 1);
                    }
                }

                if (rdSAPSort.ContainsKey(code))
                {
                    if (cache[code].SAPDifference != null)
                    {
                        data.RdSAPRanking = rdSAPSort[code];
                    }
                }
            }
            else
            {
                data.RdSAPRanking = 0;
            }
        }

        /// <summary>
        /// Counts included modules to use as the divisor of mean rankings; a count of zero would
        /// divide by zero, so it throws ApplicationException instead.
        /// </summary>
        private uint BuildModulesToInclude(bool includeCapitalInvestment, bool includeDecentHomes, bool includeRdSAP)
        {
            uint modulesToInclude = 0;
            if (includeCapitalInvestment)
            {
                modulesToInclude++;
            }
            if (includeDecentHomes)
            {
                modulesToInclude++;
            }
            if (includeRdSAP)
            {
                modulesToInclude++;
            }
            if (modulesToInclude == 0)
            {
                throw new ApplicationException("The number of modules to include must be set above zero");
            }

            return modulesToInclude;
        }

        /// <summary>
        /// Property form of module ranking: it uses the instance-wide rank maps instead of
        /// parameters and sorts the given keyList in place the first time each map is built. A
        /// property gets a module rank only if its expenditure or RdSAP difference is non-null;
        /// excluded modules are set to 0.
        /// </summary>
        private void CalculateRankings(Dictionary<int, PropertyAppraisal> propertyCache, PropertyAppraisal data, List<int> keyList,
                                        int propertyCode,
                                        bool includeCapitalInvestment, bool includeDecentHomes, bool includeRdSAP)
        {
            if (includeCapitalInvestment)
            {
                // Built from whichever key list arrives first and reused for every property until
                // ClearCache.
                if (capitalInvestmentSort.Count == 0)
                {
                    keyList.Sort(new PropertyMaintenanceComparer(propertyCache));

                    for (int x = 0; x < keyList.Count; x++)
                    {
                        capitalInvestmentSort.Add(keyList[x], Convert.ToUInt32(x) + 1);
                    }
                }

                if (capitalInvestmentSort.ContainsKey(propertyCode))
                {
                    if (propertyCache[propertyCode].CapitalInvestmentExpenditure != null)
                    {
                        data.CapitalInvestmentRanking = capitalInvestmentSort[propertyCode];
                    }
                }
            }
            else
            {
                data.CapitalInvestmentRanking = 0;
            }

            if (includeDecentHomes)
            {
                if (decentHomesSort.Count == 0)
                {
                    keyList.Sort(new DecentHomesComparer(propertyCache));

                    for (int x = 0; x < keyList.Count; x++)
                    {
                        decentHomesSort.Add(keyList[x], Convert.ToUInt32(x) + 1);
                    }
                }

                if (decentHomesSort.ContainsKey(propertyCode))
                {
                    if (propertyCache[propertyCode].DecentHomesExpenditure != null)
                    {
                        data.DecentHomesRanking = decentHomesSort[propertyCode];
                    }
                }
            }
            else
            {
                data.DecentHomesRanking = 0;
            }

            if (includeRdSAP)
            {
                if (rdSAPSort.Count == 0)
                {
                    keyList.Sort(new RdSAPComparer(propertyCache));

                    for (int x = 0; x < keyList.Count; x++)
                    {
                        rdSAPSort.Add(keyList[x], Convert.ToUInt32(x) + 1);
                    }
                }

                if (rdSAPSort.ContainsKey(propertyCode))
                {
                    if (propertyCache[propertyCode].RdSAPDifference != null)
                    {
                        data.RdSAPRanking = rdSAPSort[propertyCode];
                    }
                }
            }
            else
            {
                data.RdSAPRanking = 0;
            }
        }

        /// <summary>
        /// Maps a 0 to 100 score to a star level, one half-star step for each 10 points, with
        /// exactly 100 giving Five; values outside the range throw ApplicationException. For
        /// example 85.2 falls between 80 and 90 and gives Four.
        /// </summary>
        private StarLevel BuildStarLevel(float percentage)
        {
            StarLevel starLevel = StarLevel.Zero;
            if (percentage > 100 || percentage < 0)
            {
                throw new ApplicationException("The percentage must be between 0 and 100");
            }

            if (percentage >= 0 && percentage < 10)
            {
                starLevel = StarLevel.Zero;
            }
            else if (percentage >= 10 && percentage < 20)
            {
                starLevel = StarLevel.ZeroHalf;
            }
            else if (percentage >= 20 && percentage < 30)
            {
                starLevel = StarLevel.One;
            }
            else if (percentage >= 30 && percentage < 40)
            {
                starLevel = StarLevel.OneHalf;
            }
            else if (percentage >= 40 && percentage < 50)
            {
                starLevel = StarLevel.Two;
            }
            else if (percentage >= 50 && percentage < 60)
            {
                starLevel = StarLevel.TwoHalf;
            }
            else if (percentage >= 6 && percentage < 70)
            {
                starLevel = StarLevel.Three;
            }
            else if (percentage >= 70 && percentage < 80)
            {
                starLevel = StarLevel.ThreeHalf;
            }
            else if (percentage >= 80 && percentage < 90)
            {
                starLevel = StarLevel.Four;
            }
            else if (percentage >= 90 && percentage < 100)
            {
                starLevel = StarLevel.FourHalf;
            }
            else
            {
                starLevel = StarLevel.Five;
            }
            return starLevel;
        }

        /// <summary>
        /// Folds one record's non-null RdSAP difference into the accumulator: the first argument is
        /// the record, the second the running totals. Average gathers a sum that is divided by the
        /// count later.
        /// </summary>
        private void BuildRdSAP(PropertyAppraisal tempPropertyAppraisal, PropertyAppraisal data)
        {
            if (tempPropertyAppraisal.RdSAPDifference != null)
            {
                if (tempPropertyAppraisal.RdSAPDifference > data.RdSAPHighest)
                {
                    data.RdSAPHighest = (float)tempPropertyAppraisal.RdSAPDifference;
                }
                if (tempPropertyAppraisal.RdSAPDifference < data.RdSAPLowest)
                {
                    data.RdSAPLowest = (float)tempPropertyAppraisal.RdSAPDifference;
                }
                data.RdSAPAverage += (float)tempPropertyAppraisal.RdSAPDifference;
            }
        }

        /// <summary>
        /// Same folding for capital investment expenditure; records with a null value are skipped
        /// here and are also not counted by the caller.
        /// </summary>
        private void BuildCapitalInvestment(PropertyAppraisal tempPropertyAppraisal, PropertyAppraisal data)
        {
            if (tempPropertyAppraisal.CapitalInvestmentExpenditure != null)
            {
                if (tempPropertyAppraisal.CapitalInvestmentExpenditure > data.CapitalInvestmentHighest)
                {
                    data.CapitalInvestmentHighest = (float)tempPropertyAppraisal.CapitalInvestmentExpenditure;
                }
                if (tempPropertyAppraisal.CapitalInvestmentExpenditure < data.CapitalInvestmentLowest)
                {
                    data.CapitalInvestmentLowest = (float)tempPropertyAppraisal.CapitalInvestmentExpenditure;
                }
                data.CapitalInvestmentAverage += (float)tempPropertyAppraisal.CapitalInvestmentExpenditure;
            }
        }

        /// <summary>
        /// Records are included when their expenditure is non-null, but the extremes come from each
        /// record's own DecentHomesHighest and DecentHomesLowest fields, while the sum adds the
        /// expenditure.
        /// </summary>
        private void BuildDecentHomes(PropertyAppraisal tempPropertyAppraisal, PropertyAppraisal data)
        {
            if (tempPropertyAppraisal.DecentHomesExpenditure != null)
            {
                if (tempPropertyAppraisal.DecentHomesHighest > data.DecentHomesHighest)
                {
                    data.DecentHomesHighest = tempPropertyAppraisal.DecentHomesHighest;
                }
                if (tempPropertyAppraisal.DecentHomesLowest < data.DecentHomesLowest)
                {
                    data.DecentHomesLowest = tempPropertyAppraisal.DecentHomesLowest;
                }
                data.DecentHomesAverage += (float)tempPropertyAppraisal.DecentHomesExpenditure;
            }
        }
    }
}
