/*
 * Maps a SAP 2001 rating to a value that depends on the home's primary heating fuel. HeatingFuel
 * first turns a fuel label into a PrimaryHeatingFuel value. SAP2001Relationships then picks that
 * fuel's 13-point table, finds the two tabulated points around the rating, and has InterPolate
 * draw a straight line between them. The result is truncated to an integer and held between 1 and
 * 100, and no state is kept between calls.
 */
using System;

namespace Lifespan.Business_Objects
{
    class SAP2001BusObj {
        #region Methods
        #region SAP_2001_Relationship
        //Obtain Primary Heating Fuel
        public PrimaryHeatingFuel HeatingFuel(string SAP2001PrimaryHeatingFuel) {
            // Labels must match exactly, including case and punctuation. The four electricity
            // tariffs fold into one value, as do the four solid fuels, and any other text, null
            // included, reaches the default and throws.
            switch (SAP2001PrimaryHeatingFuel) {
                case "Gas":
                    return PrimaryHeatingFuel.MainsGas;

                case "Electricity (7-hour off-peak)":
                case "Electricity (24-hour)":
                case "Electricity (standard)":
                case "Electricity (10-hour off-peak)":
                    return PrimaryHeatingFuel.Electricity;

                case "LPG":
                    return PrimaryHeatingFuel.LPG;

                case "Oil":
                    return PrimaryHeatingFuel.Oil;

                case "Smokeless fuel":
                case "House coal":
                case "Wood":
                case "Anthracite nuts":
                    return PrimaryHeatingFuel.SolidFuel;

                default:
                    throw new Exception("Could not find heating fuel \"" + SAP2001PrimaryHeatingFuel + "\"");
            }
        }


        /// <summary>
        /// Ratings outside 0 to 120 throw before any table is read, which keeps rating / 10 within
        /// 0 to 12, the valid positions of every 13-entry table.
        /// </summary>
        public int SAP2001Relationships(SAP2001BusObj.PrimaryHeatingFuel HeatingFuel, int SAP2001Rating) {
            if (SAP2001Rating < 0 || SAP2001Rating > 120) {
                throw new Exception("The SAP2001Rating is out of range " + SAP2001Rating);
            }
            
            // These are the tabulated ratings, one per position, and each fuel table below gives
            // the output at the same position. The first point is 1, not 0, so ratings 0 to 9 all
            // fall under position 0.
            int[] NewSAPArray = {1, 10, 20, 30, 40, 50, 60, 70, 80, 90, 100, 110, 120};

            // SAPArray1 is used for Mains Gas.
            int[] SAPArray1 = {1, 10, 20, 30, 40, 50, 58, 65, 71, 76, 80, 83, 85};

            // SAPArray2 is used for LPG.
            int[] SAPArray2 = {-5, 5, 16, 26, 36, 45, 54, 61, 67, 72, 75, 77, 79};

            // SAPArray3 is used for Oil.
            int[] SAPArray3 = {-5, 5, 16, 26, 36, 45, 54, 61, 67, 72, 76, 78, 80};

            // SAPArray4 is used for Solid Fuel.
            int[] SAPArray4 = {3, 13, 23, 33, 43, 52, 59, 66, 71, 75, 78, 80, 82};

            // SAPArray5 is used for Electricity.
            int[] SAPArray5 = {3, 13, 22, 32, 41, 50, 58, 64, 69, 72, 75, 77, 78};

            int[] SAPArray;

            switch (HeatingFuel) {
                case PrimaryHeatingFuel.MainsGas:
                    SAPArray = SAPArray1;
                    break;
                case PrimaryHeatingFuel.LPG:
                    SAPArray = SAPArray2;
                    break;
                case PrimaryHeatingFuel.Oil:
                    SAPArray = SAPArray3;
                    break;
                case PrimaryHeatingFuel.SolidFuel:
                    SAPArray = SAPArray4;
                    break;
                case PrimaryHeatingFuel.Electricity:
                    SAPArray = SAPArray5;
                    break;
                default:
                    throw new Exception("Could not find heating fuel enumeration");
            }

            // Integer division picks the table position: 73 gives 7, and 120 gives 12.
            int SAP2001RatingRounded = SAP2001Rating / 10;
            double DblSAPValue = SAP2001Rating;
            double dblLowerIndex;
            double dblLowerValue;

            // The line runs between this position and the next, held to the table's end.
            // E.g. Mains Gas at 55: position 5 (50 gives 50) to position 6 (60 gives 58)
            // yields 54.
            if (SAP2001RatingRounded <= 0) {
                // A rating of 0 lies below the first tabulated rating of 1, so InterPolate returns
                // the first table value unchanged.
                dblLowerValue = SAPArray[0];
                dblLowerIndex = NewSAPArray[0];
            } else {
                dblLowerValue = SAPArray[SAP2001RatingRounded];
                dblLowerIndex = NewSAPArray[SAP2001RatingRounded];
            }

            double dblUpperIndex;
            double dblUpperValue;
            // Only rating 120 reaches position 12, where both points are the last entry and
            // InterPolate returns that entry.
            if (SAP2001RatingRounded >= SAPArray.Length - 1) {
                dblUpperValue = SAPArray[SAPArray.Length - 1];
                dblUpperIndex = NewSAPArray[NewSAPArray.Length - 1];
            } else {
                dblUpperValue = SAPArray[SAP2001RatingRounded + 1];
                dblUpperIndex = NewSAPArray[SAP2001RatingRounded + 1];
            }

            // The cast truncates toward zero, so 62.8 becomes 62 and -0.56 becomes 0.
            int outValue = (int)InterPolate(dblLowerIndex, dblUpperIndex, DblSAPValue, dblLowerValue, dblUpperValue);

            if (outValue > 100) {
                outValue = 100;
            }

            // LPG and Oil tables go negative at low ratings. LPG at 5 interpolates between -5 at 1
            // and 5 at 10 to about -0.56, which casts to 0 and is raised to 1.
            if (outValue < 1) {
                outValue = 1;
            }
            return outValue;
        }


        //Interpolation
        public double InterPolate(double dblLowerIndex, double dblUpperIndex, double dblIndex, double dblLowerValue, double dblUpperValue) {
            double Range;
            double Mult;
            double Interpolation;
            double range1;
            double multiplier1;
            double differenceBetweenLowerAndUpperValue;
            double dblOutValue;

            // An index at or beyond either end returns that end's value, so the division below
            // runs only when the index lies strictly between the two, and never divides by zero.
            if (dblIndex <= dblLowerIndex) {
                //return the lower value passed in.
                dblOutValue = dblLowerValue;
            } else if (dblIndex >= dblUpperIndex) {
                //return the upper value passed in.
                dblOutValue = dblUpperValue;
            } else {
                // The steps reduce to lower value plus (index - lower index) / (upper index -
                // lower index) times the value gap. Oil at 73: range 10, distance 3, multiplier
                // 30, gap 67 - 61 = 6, giving 61 + 1.8 = 62.8.
                Range = (dblUpperIndex - dblLowerIndex);
                Mult = dblUpperIndex - dblIndex;
                Interpolation = Range - Mult;
                range1 = Range / Interpolation;
                multiplier1 = 100.0 / range1;
                differenceBetweenLowerAndUpperValue = dblUpperValue - dblLowerValue;
                dblOutValue = multiplier1 * differenceBetweenLowerAndUpperValue / 100.0;
                dblOutValue += dblLowerValue;
            }
            return dblOutValue;
        }
        #endregion
        #endregion
        /// <summary>
        /// HeatingFuel returns these fuel groups, and each one selects one table in
        /// SAP2001Relationships.
        /// </summary>
        public enum PrimaryHeatingFuel {
            MainsGas,
            LPG,
            Oil,
            SolidFuel,
            Electricity
        }
    }
}
