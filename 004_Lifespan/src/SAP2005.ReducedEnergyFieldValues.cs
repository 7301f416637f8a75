/*
 * Turns one SAP2005DataReduced record into a single comma-separated string of SQL literal values,
 * in a fixed field order. Each field is formatted according to its kind. Text is passed through
 * SqlHelpers.SafeSqlLiteral and wrapped in single quotes. Flags go through
 * SqlHelpers.ConvertBooleanToBit, and dates through SqlHelpers.ConvertDateSqlString. Every other
 * value is appended with its default string form. The output carries no column names, so a value
 * is identified only by its position, and whatever consumes the string must list its columns in
 * exactly this order.
 */
using System.Data.SqlClient;
using System.Diagnostics.CodeAnalysis;
using dotnetCHARTING.WinForms;
using Microsoft.Win32;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan
{
    public partial class SAP2005
    {
        /// <summary>
        /// Static and reads no SAP2005 instance state, so it depends only on the argument. The
        /// argument must not be null, because every value is read from it without a check. The
        /// result is only the value list itself, with no enclosing parentheses and no statement
        /// text around it.
        /// </summary>
        public static string FormatReducedEnergyFieldValues(SAP2005DataReduced sap2005datareducedIn)
        {
            // Called before any field is read and its return value is ignored. Whatever effect it
            // has therefore happens even when a null argument makes the next line throw.
            Utilities.CreateSqlServer();
            // The first value opens the string with no leading separator. Every later value is
            // then prefixed with ", ", so the finished list has neither a leading nor a trailing
            // comma. For example, the first two segments produce 'x', 'y' from the escaped text of
            // AgeBandExtension and AgeBandMain.
            string strTempOut = "'" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.AgeBandExtension) + "'";

            // One long concatenation in which each segment follows one of four patterns, and the
            // pattern must match the property's type. Text fields are escaped and then quoted.
            // Booleans become bit values. Dates are converted by ConvertDateSqlString, and no
            // quotes are added here, so that helper's output is used as it stands. Numbers are
            // appended bare, so an integer field holding 42 adds ", 42". Numbered groups such as
            // WindowLocation, WindowType, WindowArea and Rooflight are written one whole group
            // after another. This means the values for one window are not adjacent. Inserting,
            // removing or moving any segment shifts the position of every value after it.
            strTempOut = strTempOut
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.AgeBandMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.AgeBandRoof) + "'"
          + ", " + sap2005datareducedIn.BasementFloorArea
          + ", " + sap2005datareducedIn.BasementFloorHeight
          + ", " + sap2005datareducedIn.BasementFloorPerimeter
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.BasementPresent)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BlockCorridorType) + "'"
          + ", " + sap2005datareducedIn.BlockFloorLevel
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BlockFloorType) + "'"
          + ", " + sap2005datareducedIn.BlockNoOfStoreys
          + ", " + sap2005datareducedIn.BlockWallLength
          + ", " + sap2005datareducedIn.BoilerEfficiency
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BoilerManufacturer) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BoilerModel) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BoilerSelect) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BoilerVersion) + "'"
          + ", " + sap2005datareducedIn.CO2Emissions
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.Competency) + "'"
          + ", " + sap2005datareducedIn.ConservatoryArea
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.ConservatoryDoubleGlazed)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.ConservatoryHeight) + "'"
          + ", " + sap2005datareducedIn.ConservatoryPerimeter
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.ConservatoryPresent)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.ConsultantName) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.CylinderInsulationThickness) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.CylinderInsulationType) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.CylinderSize) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.CylinderStatPresent)
          + ", " + sap2005datareducedIn.DERrating
          + ", " + sap2005datareducedIn.DERValue
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.DimensionType) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.DoubleGlazingInstalledMain) + "'"
          + ", " + sap2005datareducedIn.DoubleGlazingPercentageMain
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.DoubleGlazingInstalledExtension) + "'"
          + ", " + sap2005datareducedIn.DoubleGlazingPercentageExtension
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.DwellingType1) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.DwellingType2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.EIBand) + "'"
          + ", " + sap2005datareducedIn.EIRating
          + ", " + sap2005datareducedIn.EIValue
          + ", " + sap2005datareducedIn.EnergyCode
          + ", " + sap2005datareducedIn.EnergyCost
          + ", " + sap2005datareducedIn.FirstFloorArea
          + ", " + sap2005datareducedIn.FirstFloorAreaExtension
          + ", " + sap2005datareducedIn.FirstFloorHeight
          + ", " + sap2005datareducedIn.FirstFloorHeightExtension
          + ", " + sap2005datareducedIn.GroundFloorArea
          + ", " + sap2005datareducedIn.GroundFloorAreaExtension
          + ", " + sap2005datareducedIn.GroundFloorHeight
          + ", " + sap2005datareducedIn.GroundFloorHeightExtension
          + ", " + sap2005datareducedIn.GroundFloorPerimeter
          + ", " + sap2005datareducedIn.GroundFloorPerimeterExtension
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.ImmersionType) + "'"
          + ", " + sap2005datareducedIn.LELPercentage
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.MainsGasAvailable)
          + ", " + sap2005datareducedIn.NoOfOpenChimneys
          + ", " + sap2005datareducedIn.NoOfRooms
          + ", " + sap2005datareducedIn.NoOfStoreys
          + ", " + sap2005datareducedIn.NoOfStoreysExtension
          + ", " + sap2005datareducedIn.PrimaryEnergy
          + ", " + sap2005datareducedIn.PrimaryEnergyM2
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.PrimaryHeatingControlType) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.PrimaryHeatingEmitterType) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.PrimaryHeatingType1) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.PrimaryHeatingType2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.PrimaryHeatingType3) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.PrimaryHeatingType4) + "'"
          + ", " + sap2005datareducedIn.PropertyCode
          + ", " + sap2005datareducedIn.PVPercentage
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.PVPresent)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.Region) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofConstructionExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofConstructionMain) + "'"
          + ", " + sap2005datareducedIn.RoofFloorArea
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationThicknessExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationThicknessMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationTypeExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationTypeMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.SAPBand) + "'"
          + ", " + sap2005datareducedIn.SAPrating
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.SAPSystem) + "'"
          + ", " + sap2005datareducedIn.SAPValue
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.SAPversion) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.SecondaryHeatingType1) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.SecondaryHeatingType2) + "'"
          + ", " + sap2005datareducedIn.SecondFloorArea
          + ", " + sap2005datareducedIn.SecondFloorAreaExtension
          + ", " + sap2005datareducedIn.SecondFloorHeight
          + ", " + sap2005datareducedIn.SecondFloorHeightExtension
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.SolarHeatingPresent)
          + ", " + SqlHelpers.ConvertDateSqlString(sap2005datareducedIn.SurveyDate)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.SurveyorName) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.Telephone) + "'"
          + ", " + sap2005datareducedIn.TERRating
          + ", " + sap2005datareducedIn.TERValue
          + ", " + sap2005datareducedIn.ThirdFloorArea
          + ", " + sap2005datareducedIn.ThirdFloorAreaExtension
          + ", " + sap2005datareducedIn.ThirdFloorHeight
          + ", " + sap2005datareducedIn.ThirdFloorHeightExtension
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.VentilationType) + "'"
          + ", " + sap2005datareducedIn.WallAreaAlt
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallConstructionAlt) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallConstructionExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallConstructionMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallInsulationAlt) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallInsulationExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallInsulationMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallLocationAlt) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WaterHeatingType) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowAreaMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowAreaExtension) + "'"
          + ", " + sap2005datareducedIn.NoOfOpenFlues
          + ", " + sap2005datareducedIn.NoOfGasFires
          + ", " + sap2005datareducedIn.SolarHeatingCylinderSize
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BoilerDatabaseVersion) + "'"
          + ", " + SqlHelpers.ConvertDateSqlString(sap2005datareducedIn.BoilerDatabaseDate)
          + ", " + sap2005datareducedIn.BoilerCode
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.AutoFanAssisted)
          + ", " + sap2005datareducedIn.NoOfWarmAir
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Updated)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.CHPFuel) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.CommunityHeatingKnown)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.MainsDistributionType) + "'"
          + ", " + sap2005datareducedIn.CHPfraction
          + ", " + sap2005datareducedIn.CHPElectricalEfficiency
          + ", " + sap2005datareducedIn.CHPHeatEfficiency
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.FlueType) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.FanAssistedPresent)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.MeterType) + "'"
          + ", " + sap2005datareducedIn.NoOfHeatedRooms
          + ", " + sap2005datareducedIn.FirstFloorPerimeter
          + ", " + sap2005datareducedIn.SecondFloorPerimeter
          + ", " + sap2005datareducedIn.ThirdFloorPerimeter
          + ", " + sap2005datareducedIn.FirstFloorPerimeterExtension
          + ", " + sap2005datareducedIn.SecondFloorPerimeterExtension
          + ", " + sap2005datareducedIn.ThirdFloorPerimeterExtension
          + ", " + sap2005datareducedIn.PrimaryHeatingGroup
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.CondensingBoiler)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.AgeBandExtension2) + "'"
          + ", " + sap2005datareducedIn.NoOfStoreysExtension2
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallConstructionExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallInsulationExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofConstructionExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationTypeExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationThicknessExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowAreaExtension2) + "'"
          + ", " + sap2005datareducedIn.DoubleGlazingPercentageExtension2
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.DoubleGlazingInstalledExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation1) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation3) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation4) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation5) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation6) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation7) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation8) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation9) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation10) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation11) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowLocation12) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType1) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType3) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType4) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType5) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType6) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType7) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType8) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType9) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType10) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType11) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WindowType12) + "'"
          + ", " + sap2005datareducedIn.WindowArea1
          + ", " + sap2005datareducedIn.WindowArea2
          + ", " + sap2005datareducedIn.WindowArea3
          + ", " + sap2005datareducedIn.WindowArea4
          + ", " + sap2005datareducedIn.WindowArea5
          + ", " + sap2005datareducedIn.WindowArea6
          + ", " + sap2005datareducedIn.WindowArea7
          + ", " + sap2005datareducedIn.WindowArea8
          + ", " + sap2005datareducedIn.WindowArea9
          + ", " + sap2005datareducedIn.WindowArea10
          + ", " + sap2005datareducedIn.WindowArea11
          + ", " + sap2005datareducedIn.WindowArea12
          + ", " + sap2005datareducedIn.FourthFloorArea
          + ", " + sap2005datareducedIn.FifthFloorArea
          + ", " + sap2005datareducedIn.SixthFloorArea
          + ", " + sap2005datareducedIn.SeventhFloorArea
          + ", " + sap2005datareducedIn.FourthFloorHeight
          + ", " + sap2005datareducedIn.FifthFloorHeight
          + ", " + sap2005datareducedIn.SixthFloorHeight
          + ", " + sap2005datareducedIn.SeventhFloorHeight
          + ", " + sap2005datareducedIn.FourthFloorPerimeter
          + ", " + sap2005datareducedIn.FifthFloorPerimeter
          + ", " + sap2005datareducedIn.SixthFloorPerimeter
          + ", " + sap2005datareducedIn.SeventhFloorPerimeter
          + ", " + sap2005datareducedIn.FourthFloorAreaExtension
          + ", " + sap2005datareducedIn.FifthFloorAreaExtension
          + ", " + sap2005datareducedIn.SixthFloorAreaExtension
          + ", " + sap2005datareducedIn.SeventhFloorAreaExtension
          + ", " + sap2005datareducedIn.FourthFloorHeightExtension
          + ", " + sap2005datareducedIn.FifthFloorHeightExtension
          + ", " + sap2005datareducedIn.SixthFloorHeightExtension
          + ", " + sap2005datareducedIn.SeventhFloorHeightExtension
          + ", " + sap2005datareducedIn.FourthFloorPerimeterExtension
          + ", " + sap2005datareducedIn.FifthFloorPerimeterExtension
          + ", " + sap2005datareducedIn.SixthFloorPerimeterExtension
          + ", " + sap2005datareducedIn.SeventhFloorPerimeterExtension
          + ", " + sap2005datareducedIn.GroundFloorAreaExtension2
          + ", " + sap2005datareducedIn.FirstFloorAreaExtension2
          + ", " + sap2005datareducedIn.SecondFloorAreaExtension2
          + ", " + sap2005datareducedIn.ThirdFloorAreaExtension2
          + ", " + sap2005datareducedIn.FourthFloorAreaExtension2
          + ", " + sap2005datareducedIn.FifthFloorAreaExtension2
          + ", " + sap2005datareducedIn.SixthFloorAreaExtension2
          + ", " + sap2005datareducedIn.SeventhFloorAreaExtension2
          + ", " + sap2005datareducedIn.GroundFloorHeightExtension2
          + ", " + sap2005datareducedIn.FirstFloorHeightExtension2
          + ", " + sap2005datareducedIn.SecondFloorHeightExtension2
          + ", " + sap2005datareducedIn.ThirdFloorHeightExtension2
          + ", " + sap2005datareducedIn.FourthFloorHeightExtension2
          + ", " + sap2005datareducedIn.FifthFloorHeightExtension2
          + ", " + sap2005datareducedIn.SixthFloorHeightExtension2
          + ", " + sap2005datareducedIn.SeventhFloorHeightExtension2
          + ", " + sap2005datareducedIn.GroundFloorPerimeterExtension2
          + ", " + sap2005datareducedIn.FirstFloorPerimeterExtension2
          + ", " + sap2005datareducedIn.SecondFloorPerimeterExtension2
          + ", " + sap2005datareducedIn.ThirdFloorPerimeterExtension2
          + ", " + sap2005datareducedIn.FourthFloorPerimeterExtension2
          + ", " + sap2005datareducedIn.FifthFloorPerimeterExtension2
          + ", " + sap2005datareducedIn.SixthFloorPerimeterExtension2
          + ", " + sap2005datareducedIn.SeventhFloorPerimeterExtension2
          + ", " + sap2005datareducedIn.DoubleGlazingAreaMain
          + ", " + sap2005datareducedIn.SingleGlazingAreaMain
          + ", " + sap2005datareducedIn.DoubleGlazingAreaExtension
          + ", " + sap2005datareducedIn.SingleGlazingAreaExtension
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn._StoreType) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn._MainType) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn._AutoCombi)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn._StorageCombi)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn._Combi)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn._FlueType) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn._FanAssisted)
          + ", " + sap2005datareducedIn._StoreVolume
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn._StoreInsulationType) + "'"
          + ", " + sap2005datareducedIn._StoreInsulationThickness
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn._LastYearOfManufacture) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight1)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight2)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight3)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight4)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight5)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight6)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight7)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight8)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight9)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight10)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight11)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.Rooflight12)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.AgeBandRoofExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.AgeBandRoofExtension2) + "'"
          + ", " + sap2005datareducedIn.RoofFloorAreaExtension
          + ", " + sap2005datareducedIn.RoofFloorAreaExtension2
          + ", " + sap2005datareducedIn.HeatingCodePrimary
          + ", " + sap2005datareducedIn.FuelCodePrimary
          + ", " + sap2005datareducedIn.HeatingCodeControls
          + ", " + sap2005datareducedIn.HeatingCodeSecondary
          + ", " + sap2005datareducedIn.FuelCodeSecondary
          + ", " + sap2005datareducedIn.HeatingCodeWater
          + ", " + sap2005datareducedIn.FuelCodeWater
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WaterHeatingFuel) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.TransactionType) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.ConservatoryType) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.TerrainType) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.WTPresent)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BasementFloorInsulation) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorConstruction) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorInsulation) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorConstructionExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorInsulationExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorConstructionExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorInsulationExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationTypeMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationThicknessMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationTypeExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationThicknessExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationTypeExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationThicknessExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.DoubleGlazingTypeMain) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.DoubleGlazingMultipleMain)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.RoofAccessMain)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.RoofAccessExtension)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.RoofAccessExtension2)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.RoofInsulationExtraMain)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.RoofInsulationExtraExtension)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.RoofInsulationExtraExtension2)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.FirstFloorInsulation) + "'"
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.WelshEPC)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.ScotlandCR)
          + ", " + SqlHelpers.ConvertBooleanToBit(sap2005datareducedIn.ScotlandER)
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.PrimaryHeatingType2RDSAP) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WaterHeatingTypeRDSAP) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallInsulationEvidenceMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallInsulationEvidenceExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallInsulationEvidenceExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.WallInsulationEvidenceAlt) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.BasementFloorInsulationEvidence) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorInsulationEvidence) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.FirstFloorInsulationEvidence) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorInsulationEvidenceExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.GroundFloorInsulationEvidenceExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationEvidenceMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationEvidenceExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoofInsulationEvidenceExtension2) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationEvidenceMain) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationEvidenceExtension) + "'"
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.RoomsInRoofInsulationEvidenceExtension2) + "'"
          + ", " + sap2005datareducedIn.SAPValueOld
          + ", " + sap2005datareducedIn.EIValueOld
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.Comments) + "'"
          + ", " + sap2005datareducedIn.CloneType
          + ", '" + SqlHelpers.SafeSqlLiteral(sap2005datareducedIn.EDVersion) + "'"
          + ", " + SqlHelpers.ConvertDateSqlString(sap2005datareducedIn.EDDate)
          + ", " + sap2005datareducedIn.RPD
          + ", " + sap2005datareducedIn.Addenda1
          + ", " + sap2005datareducedIn.Addenda2
          + ", " + sap2005datareducedIn.Addenda3
          + ", " + sap2005datareducedIn.Addenda4
          + ", " + sap2005datareducedIn.Addenda5
          + ", " + sap2005datareducedIn.Addenda6
          + ", " + sap2005datareducedIn.Addenda7
          + ", " + sap2005datareducedIn.Addenda8
          + ", " + sap2005datareducedIn.Addenda9
          + ", " + sap2005datareducedIn.Addenda10
          + ", " + sap2005datareducedIn._BoilerECase
          + ", " + sap2005datareducedIn._BoilerEWater;
            // Returns the accumulated list. Nothing in the method trims or validates it, so any
            // value left empty by a helper still occupies its position between commas.
            return strTempOut;
        }
    }
}
