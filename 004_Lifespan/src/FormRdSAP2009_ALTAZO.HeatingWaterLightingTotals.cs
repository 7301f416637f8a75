/*
 * Adds one dwelling's CO2 emissions, primary energy and energy cost into the running altazo
 * totals, split into heating, water, cooling and lighting. The per-field values come from a
 * SAP2009Calc that must already be filled in, and the primary heating type decides which group of
 * fields is read. Two helpers turn a saving and its base value into a bracketed percentage string.
 */
using System.Windows.Forms;

using RdSAP2009;
using static RdSAP2009.SAP2009Outputs;
using static RdSAP2009.SAP2009Calculations;

namespace Lifespan
{
    public partial class FormRdSAP2009_ALTAZO : Form
    {
        /// <summary>
        /// Adds to the altazo totals rather than replacing them, so a caller must reset altazo before the
        /// first call. Calling it twice for one dwelling counts it twice.
        /// </summary>
        private void CalculateHeatingWaterLighting(ref SAP2009Data objData, ref RdSAP2009.SAP2009Calculations.SAP2009Calc objCalc)
        {
            // Only one branch runs for each call: the 261–268 and 240–251 field group when this
            // test is true, otherwise the 373–379 and 340–351 group.
            if (objSAP.IsMH_Individual(objData.PrimaryHeatingType))
            {
                altazo.CO2emissionsHeating += (objCalc.dblField261 + objCalc.dblField262 + objCalc.dblField263 + objCalc.dblField267);
                // The water total adds a summer field next to the main one, so both parts are
                // counted.
                altazo.CO2emissionsWater += (objCalc.dblField264 + objCalc.dblField264Summer);
                altazo.CO2emissionsCooling += objCalc.dblField266;
                altazo.CO2emissionsLighting += objCalc.dblField268;

                altazo.PrimaryEnergyHeating += (objCalc.dblField261PrimaryEnergy + objCalc.dblField262PrimaryEnergy + objCalc.dblField263PrimaryEnergy + objCalc.dblField267PrimaryEnergy);
                altazo.PrimaryEnergyWater += (objCalc.dblField264PrimaryEnergy + objCalc.dblField264SummerPrimaryEnergy);
                altazo.PrimaryEnergyCooling += objCalc.dblField266PrimaryEnergy;
                altazo.PrimaryEnergyLighting += objCalc.dblField268PrimaryEnergy;

                // Each amount is a field value times the pumps-and-fans price times 0.01. For
                // example, 200 × 12 × 0.01 gives 24.
                double dblCommunityHPountPump = (objCalc.dblField230f * objCalc.dblFuelPricePumpsAndFans * 0.01);
                double dblCommunityHPountMix = (objCalc.dblField230g * objCalc.dblFuelPricePumpsAndFans * 0.01);

                // The two pump amounts are taken away from heating here and added to water on the
                // next line. The total cost across all four categories stays the same; the amounts
                // only change category.
                altazo.EnergyCostHeating += (objCalc.dblField240 + objCalc.dblField241 + objCalc.dblField242 + objCalc.dblField249 + objCalc.dblField249MV - dblCommunityHPountPump - dblCommunityHPountMix + objCalc.dblField251);
                altazo.EnergyCostWater += (objCalc.dblField245 + objCalc.dblField245Summer + objCalc.dblField246 + objCalc.dblField246Summer + objCalc.dblField247 + objCalc.dblField247Summer + dblCommunityHPountPump + dblCommunityHPountMix);
                altazo.EnergyCostCooling += objCalc.dblField248;
                altazo.EnergyCostLighting += objCalc.dblField250;
            }
            else
            {
                // This branch reads no summer fields, and its heating CO2 and primary energy each
                // sum three fields.
                altazo.CO2emissionsHeating += (objCalc.dblField373 + objCalc.dblField374 + objCalc.dblField378);
                altazo.CO2emissionsWater += objCalc.dblField375;
                altazo.CO2emissionsCooling += objCalc.dblField377;
                altazo.CO2emissionsLighting += objCalc.dblField379;

                altazo.PrimaryEnergyHeating += (objCalc.dblField373PrimaryEnergy + objCalc.dblField374PrimaryEnergy + objCalc.dblField378PrimaryEnergy);
                altazo.PrimaryEnergyWater += objCalc.dblField375PrimaryEnergy;
                altazo.PrimaryEnergyCooling += objCalc.dblField377PrimaryEnergy;
                altazo.PrimaryEnergyLighting += objCalc.dblField379PrimaryEnergy;

                altazo.EnergyCostHeating += (objCalc.dblField340a + objCalc.dblField340b + objCalc.dblField340c + objCalc.dblField340d + objCalc.dblField340e +
                                           objCalc.dblField341 + objCalc.dblField349 + objCalc.dblField349MV + objCalc.dblField351);
                // Water cost here also includes the _DHW variants of 342a to 342c, on top of 342a
                // to 342e.
                altazo.EnergyCostWater += (objCalc.dblField342a + objCalc.dblField342b + objCalc.dblField342c + objCalc.dblField342d + objCalc.dblField342e + objCalc.dblField342a_DHW + objCalc.dblField342b_DHW + objCalc.dblField342c_DHW + 
                                        objCalc.dblField345 + objCalc.dblField346 + objCalc.dblField347);
                altazo.EnergyCostCooling += objCalc.dblField348;
                altazo.EnergyCostLighting += objCalc.dblField350;
            }
        }

        /// <summary>
        /// The reduction goes first and the emissions second to Percentage. A result of 12.5 is
        /// shown as " (12.50%)", with a leading space for appending.
        /// </summary>
        private string GetCO2Percentage(double dblCO2emissions, double dblCO2reduction)
        {
            return " (" + objGeneral.Percentage(dblCO2reduction, dblCO2emissions).ToString("N2") + "%)";
        }

        /// <summary>
        /// Same shape as GetCO2Percentage, with the saving passed first and the cost second.
        /// </summary>
        private string GetCostPercentage(double dblEnergyCost, double dblCostSaving)
        {
            return " (" + objGeneral.Percentage(dblCostSaving, dblEnergyCost).ToString("N2") + "%)";
        }

    }
}
