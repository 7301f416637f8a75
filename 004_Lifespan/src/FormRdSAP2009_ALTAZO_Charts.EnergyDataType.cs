/*
 * Lists the kinds of energy data the RdSAP 2009 charts form can plot, numbered from 1.
 */
namespace Lifespan
{
    partial class FormRdSAP2009_ALTAZO_Charts {
        private enum EnergyDataType {
            NoOfDwellings = 1,
            CO2reduction,
            CostSaving,
            PEreduction,
            SAPchange,
            EIchange,
            CO2emissions,
            EnergyCost,
            PrimaryEnergy,
            SAPvalue,
            EIvalue,

            //Backwards Compatibility Constants...
            CO2reductionD,
            CostSavingD,
            PEreductionD,
            CO2emissionsD,
            EnergyCostD,
            PrimaryEnergyD,
            CO2reductionM2,
            CostSavingM2,
            PEreductionM2,
            CO2emissionsM2,
            EnergyCostM2,
            PrimaryEnergyM2,
            CO2emissionsSource,
            EnergyCostSource,
            PrimaryEnergySource,
            CO2emissionsSourceD,
            EnergyCostSourceD,
            PrimaryEnergySourceD,
            CO2emissionsSourceM2,
            EnergyCostSourceM2,
            PrimaryEnergySourceM2
        }
    }
}
