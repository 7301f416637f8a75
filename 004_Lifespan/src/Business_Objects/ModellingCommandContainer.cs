/*
 * Holds modelling commands of three kinds (rate change, move works and cost smoothing) and finds
 * the one that applies to a given rates data code, year and property. Each
 * ModellingCommandContainer wraps one command with an on/off switch, and
 * ModellingCommandContainerCollection keeps the containers in order and searches them front to
 * back. A MoveWorksCommand can narrow itself to certain properties through an optional filter. The
 * property codes that filter matches are read from the database on first use and kept. Clone
 * copies deeply down the chain, and Equals compares field by field, with collections compared in
 * order.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Moves works for one rates data code. The year range from OriginalYearRangeStart to
    /// OriginalYearRangeEnd is inclusive at both ends, as FindActiveMoveWorksCommand reads it. A
    /// non-null Filter narrows the command to the properties that filter selects.
    /// </summary>
    [Serializable()]
    public class MoveWorksCommand
    {
        public int RatesDataCode;
        public ConventionalFilter Filter;
        public int OriginalYearRangeStart;
        public int OriginalYearRangeEnd;
        public int NewYear;

        /// <summary>
        /// Reports whether this command applies to a property. With a filter set, the first call
        /// runs a query through server and stores every matching property code, and later calls
        /// only search that stored list. If the query returns no rows, the list stays empty and the
        /// next call queries again.
        /// </summary>
        public bool IncludesPropertyCode(Lifespan.Common.SQLServer server, int propertyCode)
        {
            // No filter means the command covers every property, and no database access happens.
            if (Filter == null)
            {
                return true;
            }

            // The filter is put in a collection only so that BuildDatabaseQueryJoins can build the
            // joins the filter needs onto the properties table.
            CustomFilterCollection filters = new CustomFilterCollection();
            filters.Add(Filter);

            if (PropertyCodesIncluded.Count == 0)
            {
                ArrayList joins = new ArrayList();
                joins.Add("Surveys - Properties");

                // Selects property codes from the properties table, joined as the filter needs and
                // restricted by the filter's own where clause. Only the first column of each row
                // is read and converted to an int.
                System.Data.DataTable dt = server.GetDataTable(
                    "\r\nselect [Surveys - Properties].PropertyCode" +
                    "\r\nfrom [Surveys - Properties] " + filters.BuildDatabaseQueryJoins(joins, false) +
                    "\r\nwhere " + Filter.BuildDatabaseQuery());
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    PropertyCodesIncluded.Add(Convert.ToInt32(dt.Rows[i][0]));
                }
            }
            return PropertyCodesIncluded.Contains(propertyCode);
        }

        #region Private Members

        /// <summary>
        /// Cache of property codes that IncludesPropertyCode fills. Clone does not copy it and
        /// Equals ignores it.
        /// </summary>
        private List<int> PropertyCodesIncluded = new List<int>();
        #endregion

        #region Constructors

        public MoveWorksCommand()
        {
        }

        public MoveWorksCommand(int RatesDataCode, int OriginalYearRangeStart, int OriginalYearRangeEnd, int NewYear)
        {
            this.RatesDataCode = RatesDataCode;
            this.OriginalYearRangeStart = OriginalYearRangeStart;
            this.OriginalYearRangeEnd = OriginalYearRangeEnd;
            this.NewYear = NewYear;
        }

        public MoveWorksCommand(int RatesDataCode, ConventionalFilter filter, int OriginalYearRangeStart, int OriginalYearRangeEnd, int NewYear)
        {
            this.RatesDataCode = RatesDataCode;
            this.Filter = filter;
            this.OriginalYearRangeStart = OriginalYearRangeStart;
            this.OriginalYearRangeEnd = OriginalYearRangeEnd;
            this.NewYear = NewYear;
        }

        #endregion

        #region ICloneable Members

        /// <summary>
        /// Copies the four year and code values and makes its own clone of Filter. The clone starts
        /// with an empty property-code cache, so its first IncludesPropertyCode call queries again.
        /// </summary>
        public object Clone()
        {
            MoveWorksCommand clone = new MoveWorksCommand();
            clone.RatesDataCode = this.RatesDataCode;
            clone.OriginalYearRangeStart = this.OriginalYearRangeStart;
            clone.OriginalYearRangeEnd = this.OriginalYearRangeEnd;
            clone.NewYear = this.NewYear;
            if (this.Filter == null)
            {
                clone.Filter = null;
            }
            else
            {
                clone.Filter = (ConventionalFilter)this.Filter.Clone();
            }

            return clone;
        }

        /// <summary>
        /// Two commands are equal when the rates data code, both range years, NewYear and Filter
        /// all match. The cached property codes play no part.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            MoveWorksCommand test = null;
            try
            {
                // An object of another type makes this cast throw, and the catch turns that into
                // false.
                test = (MoveWorksCommand)obj;
            }
            catch
            {
                return false;
            }

            if (RatesDataCode != test.RatesDataCode)
            {
                return false;
            }

            if (OriginalYearRangeStart != test.OriginalYearRangeStart)
            {
                return false;
            }

            if (OriginalYearRangeEnd != test.OriginalYearRangeEnd)
            {
                return false;
            }

            if (NewYear != test.NewYear)
            {
                return false;
            }

            if (Filter != test.Filter)
            { // (works for null and non-null)
                return false;
            } 

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        #endregion
    }

    /// <summary>
    /// Ordered list of move-works commands. Contains, IndexOf and Remove go through
    /// MoveWorksCommand.Equals, so a separate instance with the same values counts as present.
    /// </summary>
    [Serializable()]
    public class MoveWorksCommandCollection : IList<MoveWorksCommand>
    {
        #region Member Variables

        private List<MoveWorksCommand> list = new List<MoveWorksCommand>();
        #endregion

        #region Constructors

        public MoveWorksCommandCollection()
        {
        }

        #endregion

        #region List Members

        public int IndexOf(MoveWorksCommand item)
        {
            return list.IndexOf(item);
        }

        public void Insert(int index, MoveWorksCommand item)
        {
            list.Insert(index, item);
        }

        public void RemoveAt(int index)
        {
            list.RemoveAt(index);
        }

        public MoveWorksCommand this[int index]
        {
            get
            {
                return list[index];
            }
            set
            {
                list[index] = value;
            }
        }

        public void Add(MoveWorksCommand item)
        {
            list.Add(item);
        }

        public void Clear()
        {
            list.Clear();
        }

        public bool Contains(MoveWorksCommand item)
        {
            return list.Contains(item);
        }

        public void CopyTo(MoveWorksCommand[] array, int arrayIndex)
        {
            list.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return list.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public bool Remove(MoveWorksCommand item)
        {
            return list.Remove(item);
        }

        public IEnumerator<MoveWorksCommand> GetEnumerator()
        {
            return list.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return list.GetEnumerator();
        }
        #endregion

        #region Clone Member

        /// <summary>
        /// Builds a new collection with a clone of each command, in the same order.
        /// </summary>
        public MoveWorksCommandCollection Clone()
        {
            MoveWorksCommandCollection clone = new MoveWorksCommandCollection();
            foreach (MoveWorksCommand command in this)
            {
                clone.Add((MoveWorksCommand)command.Clone());
            }
            return clone;
        }

        /// <summary>
        /// Equal only when both collections have the same count and the items match pairwise by
        /// position. For example, [A, B] and [B, A] are not equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            MoveWorksCommandCollection test = null;
            try
            {
                test = (MoveWorksCommandCollection)obj;
            }
            catch
            {
                return false;
            }

            if (Count != test.Count)
            {
                return false;
            }

            for (int i = 0; i < Count; i++)
            {
                if (!this[i].Equals(test[i]))
                {
                    return false;
                }
            }

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        #endregion
    }

    /// <summary>
    /// One modelling step of the kind given by CommandType, with an on/off switch. Depending on the
    /// kind, it carries a RateCommand, a list of MoveWorksCommands or a SmoothingCommand.
    /// </summary>
    [Serializable()]
    public class ModellingCommandContainer : ICloneable
    {
        #region Public Members

        public enum CommandTypes
        {
            RateChange,
            MoveWorks,
            CostSmoothing
        }

        public CommandTypes CommandType;
        public string CommandName;
        /// <summary>
        /// Starts switched on. The finder methods of ModellingCommandContainerCollection pass over
        /// containers where this is false.
        /// </summary>
        public bool IsSwitchedOn = true;
        public int OriginalYearRangeStart;
        public int OriginalYearRangeEnd;
        public int NewYear;
        public ChangeRateCommand RateCommand;
        /// <summary>
        /// Starts as an empty collection, so code that reads it does not have to check for null
        /// unless the field is reassigned.
        /// </summary>
        public MoveWorksCommandCollection MoveWorksCommands = new MoveWorksCommandCollection();
        public CostSmoothingCommand SmoothingCommand;
        public ConventionalGrouping Grouping;
        #endregion

        #region Constructor

        public ModellingCommandContainer()
        {
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// Sets the switch that FindActiveChangeRateCommand and FindActiveMoveWorksCommand check
        /// before they look at a container's commands.
        /// </summary>
        public void ToggleCommand(bool IsSwitchedOn)
        {
            this.IsSwitchedOn = IsSwitchedOn;
        }
        #endregion

        #region ICloneable Members

        /// <summary>
        /// Deep-copies the rate, move-works and smoothing commands. Grouping is not cloned, so the
        /// copy and the original share one grouping object.
        /// </summary>
        public object Clone()
        {
            ModellingCommandContainer clone = new ModellingCommandContainer();
            clone.CommandType = this.CommandType;
            clone.CommandName = this.CommandName;
            clone.IsSwitchedOn = this.IsSwitchedOn;
            clone.OriginalYearRangeStart = this.OriginalYearRangeStart;
            clone.OriginalYearRangeEnd = this.OriginalYearRangeEnd;
            clone.NewYear = this.NewYear;
            if( this.RateCommand != null ) {
                clone.RateCommand = (ChangeRateCommand)this.RateCommand.Clone();
            }

            clone.MoveWorksCommands = this.MoveWorksCommands.Clone();

            if( SmoothingCommand != null ) {
                clone.SmoothingCommand = (CostSmoothingCommand)this.SmoothingCommand.Clone();
            }

            // Assigns the same reference. A change made through either container's Grouping is
            // seen by both.
            if( Grouping != null ) {
                clone.Grouping = this.Grouping;
            }
            return clone;
        }

        /// <summary>
        /// Compares type, name, years, switch state and each command. Grouping takes no part, so
        /// containers that differ only in grouping count as equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            ModellingCommandContainer test = null;
            try
            {
                test = (ModellingCommandContainer)obj;
            }
            catch
            {
                return false;
            }

            if (CommandType != test.CommandType)
            {
                return false;
            }

            if (CommandName != test.CommandName)
            {
                return false;
            }

            if (OriginalYearRangeStart != test.OriginalYearRangeStart)
            {
                return false;
            }

            if (OriginalYearRangeEnd != test.OriginalYearRangeEnd)
            {
                return false;
            }

            if (NewYear != test.NewYear)
            {
                return false;
            }

            if (IsSwitchedOn != test.IsSwitchedOn)
            {
                return false;
            }

            if (RateCommand != test.RateCommand)
            { // (works for null and non-null)
                return false;
            } 
            
            // A missing smoothing command matches only another missing one.
            if ((SmoothingCommand == null) ? (test.SmoothingCommand != null) : (!SmoothingCommand.Equals(test.SmoothingCommand)))
            {
                return false;
            }

            // Compared position by position through MoveWorksCommandCollection.Equals, so the same
            // commands in a different order make the containers unequal.
            if (!MoveWorksCommands.Equals(test.MoveWorksCommands))
            {
                return false;
            }
            
            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        #endregion
    }

    /// <summary>
    /// Ordered list of command containers. The Find methods return the first match in list order,
    /// so an earlier container takes priority over a later one.
    /// </summary>
    [Serializable()]
    public class ModellingCommandContainerCollection : IList<ModellingCommandContainer>
    {
        #region Public Methods

        /// <summary>
        /// Returns the rate command of the first switched-on container whose RateCommand has this
        /// rates data code, or null when none matches. Containers without a rate command are
        /// skipped.
        /// </summary>
        public ChangeRateCommand FindActiveChangeRateCommand(int RatesDataCode)
        {
            foreach (ModellingCommandContainer command in this)
            {


                if ((command.IsSwitchedOn) && (command.RateCommand != null) && (command.RateCommand.RatesDataCode == RatesDataCode))
                {
                    return command.RateCommand;
                }
            }
            return null;
        }

        /// <summary>
        /// Walks the switched-on containers in order and, within each one, its move-works commands
        /// in order. Returns the first command whose rates data code matches, whose year range
        /// holds FirstActionYear and whose filter includes the property, or null when none does.
        /// </summary>
        public MoveWorksCommand FindActiveMoveWorksCommand(Lifespan.Common.SQLServer server, int propertyCode, int RatesDataCode, int FirstActionYear)
        {
            foreach (ModellingCommandContainer command in this)
            {



                if (command.IsSwitchedOn)
                {
                    foreach (MoveWorksCommand moveWorksCommand in command.MoveWorksCommands)
                    {
                        bool ratesDataCodeIsValid = moveWorksCommand.RatesDataCode == RatesDataCode;
                        // Both ends are inclusive. For a range of 2010 to 2015, years 2010 and
                        // 2015 pass, while 2009 and 2016 fail.
                        bool yearIsValid = (FirstActionYear <= moveWorksCommand.OriginalYearRangeEnd) && !(FirstActionYear < moveWorksCommand.OriginalYearRangeStart);

                        if (ratesDataCodeIsValid)
                        {
                            // The property check comes last, so the database is queried only for
                            // commands that already match on code and year.
                            if (yearIsValid &&
                                moveWorksCommand.IncludesPropertyCode(server, propertyCode))
                            {
                                return moveWorksCommand;
                            }
                        }
                    }
                }
            }
            return null;
        }
        #endregion

        #region Member Variables

        private List<ModellingCommandContainer> list = new List<ModellingCommandContainer>();
        #endregion

        #region Constructors

        public ModellingCommandContainerCollection()
        {
        }

        #endregion

        #region List Members

        public int IndexOf(ModellingCommandContainer item)
        {
            return list.IndexOf(item);
        }

        public void Insert(int index, ModellingCommandContainer item)
        {
            list.Insert(index, item);
        }

        public void RemoveAt(int index)
        {
            list.RemoveAt(index);
        }

        public ModellingCommandContainer this[int index]
        {
            get
            {
                return list[index];
            }
            set
            {
                list[index] = value;
            }
        }

        public void Add(ModellingCommandContainer item)
        {
            list.Add(item);
        }

        public void Clear()
        {
            list.Clear();
        }

        public bool Contains(ModellingCommandContainer item)
        {
            return list.Contains(item);
        }

        public void CopyTo(ModellingCommandContainer[] array, int arrayIndex)
        {
            list.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return list.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public bool Remove(ModellingCommandContainer item)
        {
            return list.Remove(item);
        }

        public IEnumerator<ModellingCommandContainer> GetEnumerator()
        {
            return list.GetEnumerator();
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return list.GetEnumerator();
        }

        #endregion

        #region Clone Members

        /// <summary>
        /// Builds a new collection holding a deep clone of each container, in the same order.
        /// </summary>
        public ModellingCommandContainerCollection Clone()
        {
            ModellingCommandContainerCollection clone = new ModellingCommandContainerCollection();
            foreach (ModellingCommandContainer command in this)
            {
                clone.Add((ModellingCommandContainer)command.Clone());
            }
            return clone;
        }
        #endregion
    }
}
