/*
 * Holds one rate change as plain public fields: a rates data code, plus the original and new cost
 * and the original and new life. It is marked Serializable, copied field by field through Clone,
 * and compared by value on all five fields, with a hash built from the same five.
 */
using System;
using Lifespan.Core;

namespace Lifespan.Business_Objects
{
    [Serializable]
    public class ChangeRateCommand
    {
        #region VARIABLES

        public int RatesDataCode;
        public double OriginalCost;
        public double NewCost;
        public short OriginalLife;
        public short NewLife;

        #endregion

        public ChangeRateCommand()
        { }

        public ChangeRateCommand(int RatesDataCode, double OriginalCost, double NewCost, short OriginalLife, short NewLife)
        {
            this.RatesDataCode = RatesDataCode;
            this.OriginalCost = OriginalCost;
            this.NewCost = NewCost;
            this.OriginalLife = OriginalLife;
            this.NewLife = NewLife;
        }

        /// <summary>
        /// Copies all five value-type fields into a new instance, so later edits to the copy never
        /// reach this one; callers must cast the object result back.
        /// </summary>
        public object Clone()
        {
            return new ChangeRateCommand() { RatesDataCode = RatesDataCode, OriginalCost = OriginalCost, NewCost = NewCost, OriginalLife = OriginalLife, NewLife = NewLife };
        }

        #region EQUALITY & HASHING

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            ChangeRateCommand other;

            // A failed cast throws InvalidCastException, which is caught so that an object of any
            // other type compares as unequal instead of throwing.
            try
            {
                other = (ChangeRateCommand)obj;
            }
            catch
            {
                return false;
            }

            if (RatesDataCode != other.RatesDataCode)
                return false;

            // Costs use exact double equality, so two costs that differ only in a last rounding
            // digit make the commands unequal.
            if (OriginalCost != other.OriginalCost)
                return false;

            if (NewCost != other.NewCost)
                return false;

            if (OriginalLife != other.OriginalLife)
                return false;

            if (NewLife != other.NewLife)
                return false;

            return true;
        }

        public override int GetHashCode()
        {
            unchecked
            {
                // Seeds the hash with the code and folds in each field with the multiplier 31;
                // unchecked lets the product wrap on overflow instead of throwing.
                int hash = RatesDataCode;
                hash = hash * 31 + OriginalCost.GetHashCode();
                hash = hash * 31 + NewCost.GetHashCode();
                hash = hash * 31 + OriginalLife.GetHashCode();
                hash = hash * 31 + NewLife.GetHashCode();
                return hash;
            }
        }

        #endregion
    }
}
