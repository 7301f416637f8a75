/*
 * Plain data holders for lookup lists: conditions, priorities, categories, elements, sub-elements,
 * scaffolds, fire types and fire descriptions. Each of the eight classes follows one pattern:
 * public fields, an empty constructor, a copy constructor that copies each field, Clone built on
 * that copy constructor, and an Equals that compares every field in turn. Equals throws
 * NullReferenceException for a null argument, and returns false when the argument cannot be cast
 * to the class. String fields are compared by value with the string != operator, so two separately
 * loaded objects with the same content are equal.
 */
using System;

namespace Lifespan.Transfer_Objects
{
	// LookupCondition
	public class LookupCondition : ICloneable
	{
		public bool AllowPriorityCode;
		public string Condition;
		public int ConditionCode;
		public bool Default;
		public string LongDescription;
		public bool LongLife;
		public short MaximumLife;
		public short MenuOrder;
		public short MinimumLife;
		public short PercentOfComponentLife;
		public string ShortDescription;

		public LookupCondition()
		{
		}

		/// <summary>
		/// Copies every field; each is a value type or an immutable string, so the copy shares no
		/// changeable state with o. A null o throws NullReferenceException.
		/// </summary>
		public LookupCondition(LookupCondition o)
		{
			AllowPriorityCode = o.AllowPriorityCode;
			Condition = o.Condition;
			ConditionCode = o.ConditionCode;
			Default = o.Default;
			LongDescription = o.LongDescription;
			LongLife = o.LongLife;
			MaximumLife = o.MaximumLife;
			MenuOrder = o.MenuOrder;
			MinimumLife = o.MinimumLife;
			PercentOfComponentLife = o.PercentOfComponentLife;
			ShortDescription = o.ShortDescription;
		}

		#region ICloneable Members

		/// <summary>
		/// Builds a new instance through the copy constructor and returns it typed as object, so
		/// callers cast it back to LookupCondition.
		/// </summary>
		public object Clone()
		{
			return new LookupCondition(this);
		}

		#endregion

		/// <summary>
		/// Compares all eleven fields in declaration order and returns false at the first
		/// difference.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				// A null argument is reported by throwing, so callers must check for null before
				// comparing.
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			LookupCondition cond;

			try
			{
				// An object that cannot be cast throws InvalidCastException, which the catch turns
				// into false.
				cond = (LookupCondition)obj;
			}
			catch
			{
				// Why couldn't we cast it?
				return false;
			}

			if (this.AllowPriorityCode != cond.AllowPriorityCode)
			{
				return false;
			}
			// String != compares contents, and two null strings count as equal.
			if (this.Condition != cond.Condition)
			{
				return false;
			}
			if (this.ConditionCode != cond.ConditionCode)
			{
				return false;
			}
			if (this.Default != cond.Default)
			{
				return false;
			}
			if (this.LongDescription != cond.LongDescription)
			{
				return false;
			}
			if (this.LongLife != cond.LongLife)
			{
				return false;
			}
			if (this.MaximumLife != cond.MaximumLife)
			{
				return false;
			}
			if (this.MenuOrder != cond.MenuOrder)
			{
				return false;
			}
			if (this.MinimumLife != cond.MinimumLife)
			{
				return false;
			}
			if (this.PercentOfComponentLife != cond.PercentOfComponentLife)
			{
				return false;
			}
			if (this.ShortDescription != cond.ShortDescription)
			{
				return false;
			}

			return true;
		}

		// override object.GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}

	// LookupPriority
	public class LookupPriority : ICloneable
	{
		public bool Default;
		public string LongDescription;
		public short MenuOrder;
		public string Priority;
		public int PriorityCode;
		public string ShortDescription;

		public LookupPriority()
		{
		}

		/// <summary>
		/// Copies all six fields; none of them is a changeable reference.
		/// </summary>
		public LookupPriority(LookupPriority o)
		{
			Default = o.Default;
			LongDescription = o.LongDescription;
			MenuOrder = o.MenuOrder;
			Priority = o.Priority;
			PriorityCode = o.PriorityCode;
			ShortDescription = o.ShortDescription;
		}

		#region ICloneable Members

		public object Clone()
		{
			return new LookupPriority(this);
		}

		#endregion

		/// <summary>
		/// Follows the same steps as LookupCondition.Equals over six fields: null throws, a failed
		/// cast returns false, and the first field that differs returns false.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			LookupPriority priority;

			try
			{
				priority = (LookupPriority)obj;
			}
			catch
			{
				// Why couldn't we cast it?
				return false;
			}

			if (this.Default != priority.Default)
			{
				return false;
			}
			if (this.LongDescription != priority.LongDescription)
			{
				return false;
			}
			if (this.MenuOrder != priority.MenuOrder)
			{
				return false;
			}
			// Priority and PriorityCode are compared separately, so the same code with different
			// text is not equal.
			if (this.Priority != priority.Priority)
			{
				return false;
			}
			if (this.PriorityCode != priority.PriorityCode)
			{
				return false;
			}
			if (this.ShortDescription != priority.ShortDescription)
			{
				return false;
			}

			return true;
		}

		// Override object.GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}

	// LookupCategory
	public class LookupCategory : ICloneable
	{
		public int CategoryCode;
		public string CategoryName;
		public bool Default;
		public bool Marked;

		public LookupCategory()
		{
		}

		/// <summary>
		/// Copies all four fields, including Marked, so a clone keeps its marked state.
		/// </summary>
		public LookupCategory(LookupCategory o)
		{
			CategoryCode = o.CategoryCode;
			CategoryName = o.CategoryName;
			Default = o.Default;
			Marked = o.Marked;
		}

		#region ICloneable Members
		public object Clone()
		{
			return new LookupCategory(this);
		}

		#endregion

		/// <summary>
		/// Marked is part of equality, so the same category with a different Marked value is not
		/// equal.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			LookupCategory category;

			try
			{
				category = (LookupCategory)obj;
			}
			catch
			{
				// Why couldn't we cast it?
				return false;
			}

			if (this.CategoryCode != category.CategoryCode)
			{
				return false;
			}
			if (this.CategoryName != category.CategoryName)
			{
				return false;
			}
			if (this.Default != category.Default)
			{
				return false;
			}
			if (this.Marked != category.Marked)
			{
				return false;
			}

			return true;
		}

		// override object.GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}

		/// <summary>
		/// List and combo boxes show this object by calling ToString, so they display CategoryName;
		/// a null name gives null.
		/// </summary>
		public override string ToString()
		{
			return this.CategoryName;
		}
	}

	// LookupElement
	public class LookupElement : ICloneable
	{
		public int ElementCode;
		public string ElementName;
		public bool Marked;
		public short MenuOrder;

		public LookupElement()
		{
		}

		/// <summary>
		/// Copies all four fields by value.
		/// </summary>
		public LookupElement(LookupElement o)
		{
			ElementCode = o.ElementCode;
			ElementName = o.ElementName;
			Marked = o.Marked;
			MenuOrder = o.MenuOrder;
		}

		#region ICloneable Members
		public object Clone()
		{
			return new LookupElement(this);
		}

		#endregion

		/// <summary>
		/// Compares ElementCode, ElementName, Marked and MenuOrder, so changing only MenuOrder
		/// makes an element unequal to its earlier copy.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			LookupElement element;

			try
			{
				element = (LookupElement)obj;
			}
			catch
			{
				// Why couldn't we cast it?
				return false;
			}

			if (this.ElementCode != element.ElementCode)
			{
				return false;
			}
			if (this.ElementName != element.ElementName)
			{
				return false;
			}
			if (this.Marked != element.Marked)
			{
				return false;
			}
			if (this.MenuOrder != element.MenuOrder)
			{
				return false;
			}

			return true;
		}

		// override object.GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}

	// LookupSubElement
	public class LookupSubElement : ICloneable
	{
		public int ElementCode;
		public bool Marked;
		public short MenuOrder;
		public int SubelementCode;
		public string SubelementName;

		public LookupSubElement()
		{
		}

		/// <summary>
		/// Copies all five fields by value.
		/// </summary>
		public LookupSubElement(LookupSubElement o)
		{
			ElementCode = o.ElementCode;
			Marked = o.Marked;
			MenuOrder = o.MenuOrder;
			SubelementCode = o.SubelementCode;
			SubelementName = o.SubelementName;
		}

		#region ICloneable Members
		public object Clone()
		{
			return new LookupSubElement(this);
		}

		#endregion

		/// <summary>
		/// Compares ElementCode as well as SubelementCode, so matching SubelementCode values with
		/// different ElementCode values are not equal.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			LookupSubElement subElement;

			try
			{
				subElement = (LookupSubElement)obj;
			}
			catch
			{
				// Why couldn't we cast it?
				return false;
			}

			if (this.ElementCode != subElement.ElementCode)
			{
				return false;
			}
			if (this.Marked != subElement.Marked)
			{
				return false;
			}
			if (this.MenuOrder != subElement.MenuOrder)
			{
				return false;
			}
			if (this.SubelementCode != subElement.SubelementCode)
			{
				return false;
			}
			if (this.SubelementName != subElement.SubelementName)
			{
				return false;
			}

			return true;
		}

		// override object.GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}

	// LookupScaffold
	public class LookupScaffold : ICloneable
	{
		/// <summary>
		/// Cost is the only floating-point field in these classes.
		/// </summary>
		public double Cost;
		/// <summary>
		/// Height is held as text, not as a number, and is compared as a string.
		/// </summary>
		public string Height;
		public string Location;
		public string ScaffoldCode;
		public string Type;
		public string Unit;

		public LookupScaffold()
		{
		}

		/// <summary>
		/// Copies all six fields; Cost is copied bit for bit.
		/// </summary>
		public LookupScaffold(LookupScaffold o)
		{
			Cost = o.Cost;
			Height = o.Height;
			Location = o.Location;
			ScaffoldCode = o.ScaffoldCode;
			Type = o.Type;
			Unit = o.Unit;
		}

		#region ICloneable Members
		public object Clone()
		{
			return new LookupScaffold(this);
		}

		#endregion

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			LookupScaffold scaffold;

			try
			{
				scaffold = (LookupScaffold)obj;
			}
			catch
			{
				// Why couldn't we cast it?
				return false;
			}

			// This is an exact double comparison, so 0.1 + 0.2 and 0.3, which differ only by
			// rounding, count as different.
			if (this.Cost != scaffold.Cost)
			{
				return false;
			}
			if (this.Height != scaffold.Height)
			{
				return false;
			}
			if (this.Location != scaffold.Location)
			{
				return false;
			}
			if (this.ScaffoldCode != scaffold.ScaffoldCode)
			{
				return false;
			}
			if (this.Type != scaffold.Type)
			{
				return false;
			}
			if (this.Unit != scaffold.Unit)
			{
				return false;
			}

			return true;
		}

		// override object.GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}

	// FireTypes
	public class FireType : ICloneable
	{
		public int MenuOrder;
		public int AssessmentTypeCode;
		public string Type;

		public FireType()
		{
		}

		/// <summary>
		/// Copies all three fields by value.
		/// </summary>
		public FireType(FireType o)
		{
			MenuOrder = o.MenuOrder;
			AssessmentTypeCode = o.AssessmentTypeCode;
			Type = o.Type;
		}

		#region ICloneable Members

		public object Clone()
		{
			return new FireType(this);
		}

		#endregion

		/// <summary>
		/// Compares MenuOrder, AssessmentTypeCode and Type, and returns false at the first
		/// difference.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			FireType fireType;

			try
			{
				fireType = (FireType)obj;
			}
			catch
			{
				// Why couldn't we cast it?
				return false;
			}

			if (this.MenuOrder != fireType.MenuOrder)
			{
				return false;
			}
			if (this.AssessmentTypeCode != fireType.AssessmentTypeCode)
			{
				return false;
			}

			if (this.Type != fireType.Type)
			{
				return false;
			}

			return true;
		}

		// Override object.GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}

	// FireDescriptions
	public class FireDescription : ICloneable
	{
		public int FireDescriptionCode;
		public string Type;
		public string Description;
		public int OrderAppearsOnForm;
		public string DescriptionGroup;
		public string Location;
		public int AssessmentTypeCode;

		public FireDescription()
		{
		}

		/// <summary>
		/// Copies all seven fields by value.
		/// </summary>
		public FireDescription(FireDescription o)
		{
			FireDescriptionCode = o.FireDescriptionCode;
			Type = o.Type;
			Description = o.Description;
			OrderAppearsOnForm = o.OrderAppearsOnForm;
			DescriptionGroup = o.DescriptionGroup;
			Location = o.Location;
			AssessmentTypeCode = o.AssessmentTypeCode;
		}

		#region ICloneable Members

		public object Clone()
		{
			return new FireDescription(this);
		}

		#endregion

		/// <summary>
		/// Compares all seven fields in declaration order: null throws, a failed cast returns
		/// false, and the first difference returns false.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			FireDescription fireDesc;

			try
			{
				fireDesc = (FireDescription)obj;
			}
			catch
			{
				// Why couldn't we cast it?
				return false;
			}

			// A matching FireDescriptionCode alone is not enough; every other field must match as
			// well.
			if (this.FireDescriptionCode != fireDesc.FireDescriptionCode)
			{
				return false;
			}

			if (this.Type != fireDesc.Type)
			{
				return false;
			}

			if (this.Description != fireDesc.Description)
			{
				return false;
			}

			if (this.OrderAppearsOnForm != fireDesc.OrderAppearsOnForm)
			{
				return false;
			}

			if (this.DescriptionGroup != fireDesc.DescriptionGroup)
			{
				return false;
			}

			if (this.Location != fireDesc.Location)
			{
				return false;
			}

			if (this.AssessmentTypeCode != fireDesc.AssessmentTypeCode)
			{
				return false;
			}

			return true;
		}

		// Override object.GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}
}
