/*
 * Adds to FieldItem the helpers that wrap a column for SQL Server queries, a lookup from display
 * text to a filter value, cloning and equality, and defines small serializable value types that
 * pair human-readable text with its database form. FieldItem equality uses only DatabaseFieldName
 * and FieldValue equality uses only DatabaseValue. ComparisonOperator equality compares
 * DatabaseOperator trimmed and lower-cased. MappedColumnNameCollection is a thin IList wrapper
 * over a public List, and LifespanDataSets names the data sets.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Lifespan.Business_Objects
{
  public partial class DataDictionary
  {
    public partial class FieldItem
    {
      /// <summary>
      /// Builds the select-list expression. Date types become text through convert style 103
      /// (dd/mm/yyyy), and bit becomes Yes, No or N/A; for example, bit column x gives "case x when
      /// 1 then 'Yes' when 0 then 'No' else 'N/A' end ". Date type names match case-sensitively,
      /// but bit matches in any case. DatabaseType must be set, since the bit check calls
      /// ToLowerInvariant on it.
      /// </summary>
      protected string WrapSelectFieldIfRequired(string Field)
      {
        if (this.DatabaseType == "datetime" || this.DatabaseType == "smalldatetime")
          return "convert(varchar(10), " + Field + ", 103) ";
        if (this.DatabaseType.ToLowerInvariant() == "bit")
          return "case " + Field + " when 1 then 'Yes' when 0 then 'No' else 'N/A' end ";
        return Field;
      }

      /// <summary>
      /// Used where the value is compared rather than shown: style 103 makes SQL Server read a date
      /// string day-first, so '03/04/2010' is 3 April. Every other type passes through unchanged.
      /// </summary>
      protected string WrapFieldIfRequired(string Field)
      {
        if (this.DatabaseType == "datetime" || this.DatabaseType == "smalldatetime")
          return "convert(datetime, " + Field + ", 103)";
        return Field;
      }

      /// <summary>
      /// Returns the first entry in PossibleFilterValues whose HumanValue matches exactly and
      /// case-sensitively. If nothing matches, it throws instead of returning null.
      /// </summary>
      public DataDictionary.FieldValue GetFieldValue(string HumanValue)
      {
        foreach (DataDictionary.FieldValue fieldValue in this.PossibleFilterValues)
        {
          if (fieldValue.HumanValue.Equals(HumanValue))
            return fieldValue;
        }
        throw new Exception("FieldValue not found '" + HumanValue + "'");
      }

      public FieldItem()
      {
      }

      /// <summary>
      /// Leaves DatabaseType unset, so the wrap helpers need it assigned before use.
      /// </summary>
      public FieldItem(DataDictionary.SurveyModuleItem ParentSurveyModule, string DatabaseFieldNameIn, string HumanFieldNameIn)
      {
        this.ParentSurveyModule = ParentSurveyModule;
        this.DatabaseFieldName = DatabaseFieldNameIn;
        this.HumanFieldName = HumanFieldNameIn;
      }

      public FieldItem(DataDictionary.SurveyModuleItem ParentSurveyModule, string DatabaseFieldNameIn, string HumanFieldNameIn, string DatabaseTypeIn)
      {
        this.ParentSurveyModule = ParentSurveyModule;
        this.DatabaseFieldName = DatabaseFieldNameIn;
        this.HumanFieldName = HumanFieldNameIn;
        this.DatabaseType = DatabaseTypeIn;
      }

      public override string ToString()
      {
        return this.HumanFieldName;
      }

      /// <summary>
      /// Copies only the four members the constructor takes, and the copy shares the same
      /// ParentSurveyModule reference.
      /// </summary>
      public DataDictionary.FieldItem Clone()
      {
        return new DataDictionary.FieldItem(this.ParentSurveyModule, this.DatabaseFieldName, this.HumanFieldName, this.DatabaseType);
      }

      /// <summary>
      /// A null argument throws rather than returning false. An object of another type makes the
      /// cast throw, and the catch turns that into false. Two items are equal when their
      /// DatabaseFieldName strings match ordinally, whatever their human names or types.
      /// </summary>
      public override bool Equals(object obj)
      {
        if (obj == null)
          throw new NullReferenceException("Object to be compared cannot be null");
        DataDictionary.FieldItem fieldItem;
        try
        {
          fieldItem = (DataDictionary.FieldItem) obj;
        }
        catch
        {
          return false;
        }
        return !(this.DatabaseFieldName != fieldItem.DatabaseFieldName);
      }

      public override int GetHashCode()
      {
        return base.GetHashCode();
      }
    }

    [Serializable]
    public class ComparisonOperator
    {
      public string HumanOperator;
      public string DatabaseOperator;

      public ComparisonOperator()
      {
      }

      public ComparisonOperator(string HumanOperator, string DatabaseOperator)
      {
        this.HumanOperator = HumanOperator;
        this.DatabaseOperator = DatabaseOperator;
      }

      public override string ToString()
      {
        return this.HumanOperator;
      }

      /// <summary>
      /// Null or a different type gives false. Otherwise " LIKE " equals "like", because both sides
      /// are trimmed and lower-cased; a null DatabaseOperator on either side throws.
      /// </summary>
      public override bool Equals(object obj)
      {
        if (obj == null)
          return false;
        if (!(obj is DataDictionary.ComparisonOperator))
          return false;
        DataDictionary.ComparisonOperator comparisonOperator = (DataDictionary.ComparisonOperator) obj;
        return this.DatabaseOperator.Trim().ToLowerInvariant() == comparisonOperator.DatabaseOperator.Trim().ToLowerInvariant();
      }

      public override int GetHashCode()
      {
        return base.GetHashCode();
      }

      /// <summary>
      /// Casting to object keeps the null checks from calling this operator again. The same
      /// instance, or two nulls, gives true, and exactly one null gives false.
      /// </summary>
      public static bool operator ==(DataDictionary.ComparisonOperator a, DataDictionary.ComparisonOperator b)
      {
        if (object.ReferenceEquals((object) a, (object) b))
          return true;
        if ((object) a == null || (object) b == null)
          return false;
        return a.DatabaseOperator.Trim().ToLowerInvariant() == b.DatabaseOperator.Trim().ToLowerInvariant();
      }

      public static bool operator !=(DataDictionary.ComparisonOperator a, DataDictionary.ComparisonOperator b)
      {
        return !(a == b);
      }
    }

    [Serializable]
    public class FieldValue
    {
      public string HumanValue;
      public string DatabaseValue;
      /// <summary>
      /// Set only by the three-argument constructor; otherwise it stays null.
      /// </summary>
      public DataDictionary.MappedColumnNameCollection MappedValues;

      public FieldValue()
      {
      }

      public FieldValue(string HumanValue, string DatabaseValue)
      {
        this.HumanValue = HumanValue;
        this.DatabaseValue = DatabaseValue;
      }

      public FieldValue(string HumanValue, string DatabaseValue, DataDictionary.MappedColumnNameCollection MappedValues)
      {
        this.HumanValue = HumanValue;
        this.DatabaseValue = DatabaseValue;
        this.MappedValues = MappedValues;
      }

      /// <summary>
      /// If HumanValue parses as a date under the current culture, it is shown as dd/MM/yyyy, and
      /// any value that does not parse is shown as-is. A null HumanValue converts to
      /// DateTime.MinValue and displays as 01/01/0001.
      /// </summary>
      public override string ToString()
      {
        try
        {
          return Convert.ToDateTime(this.HumanValue).ToString("dd/MM/yyyy");
        }
        catch
        {
          return this.HumanValue;
        }
      }

      /// <summary>
      /// Mirrors FieldItem.Equals: null throws, another type gives false, and equality depends only
      /// on an ordinal match of DatabaseValue.
      /// </summary>
      public override bool Equals(object obj)
      {
        if (obj == null)
          throw new NullReferenceException("Object to be compared cannot be null");
        DataDictionary.FieldValue fieldValue;
        try
        {
          fieldValue = (DataDictionary.FieldValue) obj;
        }
        catch
        {
          return false;
        }
        return !(this.DatabaseValue != fieldValue.DatabaseValue);
      }

      public override int GetHashCode()
      {
        return base.GetHashCode();
      }
    }

    /// <summary>
    /// MappingColumnName is the key that MappedColumnNameCollection.IndexOf(string) searches on.
    /// </summary>
    [Serializable]
    public class MappedColumnName
    {
      public string MappingColumnName;
      public string MappedColumn;

      public MappedColumnName()
      {
      }

      public MappedColumnName(string MappingColumnName, string MappedColumn)
      {
        this.MappingColumnName = MappingColumnName;
        this.MappedColumn = MappedColumn;
      }
    }

    [Serializable]
    public class MappedColumnNameCollection : IList<DataDictionary.MappedColumnName>, ICollection<DataDictionary.MappedColumnName>, IEnumerable<DataDictionary.MappedColumnName>, IEnumerable
    {
      /// <summary>
      /// Every member delegates to this list, and because it is public, callers can change it
      /// directly.
      /// </summary>
      public List<DataDictionary.MappedColumnName> list = new List<DataDictionary.MappedColumnName>();

      public int IndexOf(DataDictionary.MappedColumnName item)
      {
        return this.list.IndexOf(item);
      }

      /// <summary>
      /// Finds the first entry whose MappingColumnName matches case-sensitively and returns -1 when
      /// none does. The index comes from list.IndexOf on that same instance, which gives the first
      /// position that entry holds.
      /// </summary>
      public int IndexOf(string MappingColumnName)
      {
        foreach (DataDictionary.MappedColumnName mappedColumnName in this)
        {
          if (mappedColumnName.MappingColumnName == MappingColumnName)
            return this.list.IndexOf(mappedColumnName);
        }
        return -1;
      }

      public void Insert(int index, DataDictionary.MappedColumnName item)
      {
        this.list.Insert(index, item);
      }

      public void RemoveAt(int index)
      {
        this.list.RemoveAt(index);
      }

      public DataDictionary.MappedColumnName this[int index]
      {
        get
        {
          return this.list[index];
        }
        set
        {
          this.list[index] = value;
        }
      }

      public void Add(DataDictionary.MappedColumnName item)
      {
        this.list.Add(item);
      }

      public void Clear()
      {
        this.list.Clear();
      }

      public bool Contains(DataDictionary.MappedColumnName item)
      {
        return this.list.Contains(item);
      }

      public void CopyTo(DataDictionary.MappedColumnName[] array, int arrayIndex)
      {
        this.list.CopyTo(array, arrayIndex);
      }

      public int Count
      {
        get
        {
          return this.list.Count;
        }
      }

      public bool IsReadOnly
      {
        get
        {
          return false;
        }
      }

      /// <summary>
      /// Implemented explicitly, so Remove is reachable only through an ICollection or IList
      /// reference.
      /// </summary>
      bool ICollection<DataDictionary.MappedColumnName>.Remove(DataDictionary.MappedColumnName item)
      {
        return this.list.Remove(item);
      }

      public IEnumerator<DataDictionary.MappedColumnName> GetEnumerator()
      {
        return (IEnumerator<DataDictionary.MappedColumnName>) this.list.GetEnumerator();
      }

      IEnumerator IEnumerable.GetEnumerator()
      {
        return (IEnumerator) this.list.GetEnumerator();
      }
    }

    /// <summary>
    /// Members take integer values in declaration order starting at 0, so inserting a member in the
    /// middle renumbers every later one wherever these values are stored as numbers.
    /// </summary>
    public enum LifespanDataSets
    {
      PropertyAddress,
      PropertyAttributes,
      DecentHomes,
      DecentHomesAttributeList,
      WHQS,
      WHQSAttributeList,
      SAP2001,
      RdSAP2005,
      RdSAP2005Improvements,
      RdSAP2009,
      RdSAP2009Improvements,
      RdSAP2009_991_1,
      RdSAP2009_991_2,
      RdSAP2009_991_3,
      RdSAP2009_991Improvements,
      SpecialistSurveys,
      PlannedMaintenance,
      PlannedMaintenanceData,
      Asbestos,
      AsbestosSummary,
      AsbestosEvents,
      HHSRS,
      HHSRSAttributeList,
      ApplianceServicing,
      Ecohomes,
      EcohomesAttributeList,
      ScheduleOfRates,
      WaterAssessments,
      WaterSamples,
      WaterMeasures,
      WaterAssessmentEvents,
      HistoryData,
      FireAssessments,
      FireSummary,
      FireSummaryEvents,
      FireHazards,
      FireProtectors,
      CyclicalHeader,
      CyclicalData,
    }
  }
}
