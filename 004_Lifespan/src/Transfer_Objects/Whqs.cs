/*
 * Holds one survey record for a property as public fields, and lets it be copied and compared
 * field by field. The fields fall into groups by the prefixes R1 to R7. Most items in a group have
 * an object-typed value slot, a string cost, a bool override and a string class. Each group ends
 * with its own compliant flag, double cost and count of non-compliant attributes. Clone builds a
 * new instance through the copy constructor, and Equals walks the fields one at a time. Nothing in
 * the class computes, checks or keeps any of the stored values in step with each other.
 */
using System;

namespace Lifespan.Transfer_Objects
{
	/// <summary>
	/// Implements ICloneable through the copy constructor. All state lives in public mutable fields
	/// with no properties or validation, so any code holding a reference can change a record after
	/// it has been cloned or compared. A field added here must also be added to the copy
	/// constructor and to Equals; otherwise Clone silently drops it and Equals ignores it.
	/// </summary>
	public class Whqs : ICloneable
	{
		/// <summary>
		/// Free text, compared in Equals with the string inequality operator, which is ordinal and
		/// case-sensitive. A null and an empty string count as different.
		/// </summary>
		public string Comments;
		/// <summary>
		/// Overall flag stored as given; no code in this class derives it from the group flags or
		/// the override.
		/// </summary>
		public bool Compliant;
		public bool CompliantOverride;
		public string CompliantOverrideReason;
		/// <summary>
		/// The overall cost is held as text, unlike the per-group costs, which are doubles. Equals
		/// compares the text, so "10" and "10.00" make two records unequal.
		/// </summary>
		public string Cost;
		/// <summary>
		/// Defaults to 0 from the parameterless constructor until a caller assigns it.
		/// </summary>
		public int PropertyCode;

		/// <summary>
		/// Item value slots are typed object, so they can hold any boxed value or reference. Equals
		/// compares them by reference: the same boxed instance matches, but 5 boxed twice into two
		/// separate objects does not.
		/// </summary>
		public object R1_1;
		public object R1_10;
		/// <summary>
		/// Per-item cost is a string, independent of the group's double R1Cost; nothing here parses
		/// or sums it.
		/// </summary>
		public string R1_10Cost;
		/// <summary>
		/// Per-item override flags default to false and are only copied and compared here.
		/// </summary>
		public bool R1_10Override;
		public string R1_1Cost;
		public bool R1_1Override;
		public object R1_2;
		public string R1_2Cost;
		public bool R1_2Override;
		public object R1_3;
		public string R1_3Cost;
		public bool R1_3Override;
		public object R1_4;
		public string R1_4Cost;
		public bool R1_4Override;
		public object R1_5;
		public string R1_5Cost;
		public bool R1_5Override;
		public object R1_6;
		public string R1_6Cost;
		public bool R1_6Override;
		public object R1_7;
		public string R1_7Cost;
		public bool R1_7Override;
		public object R1_8;
		public string R1_8Cost;
		public bool R1_8Override;
		public object R1_9;
		public string R1_9Cost;
		public bool R1_9Override;
		/// <summary>
		/// The group's compliant flag, double cost and non-compliant count are plain stored values.
		/// No code in this class recomputes them from the R1_ items, so they stay as callers last
		/// set them.
		/// </summary>
		public bool R1Compliant;
		public double R1Cost;
		public int R1NonCompliantAttributes;
		/// <summary>
		/// The R2 group runs from 1 to 17 plus a 7a item, declared in a mixed order. The copy
		/// constructor and Equals handle them by name, so the order of declaration has no effect.
		/// </summary>
		public object R2_1;
		public object R2_10;
		public string R2_10Cost;
		public bool R2_10Override;
		public object R2_11;
		public string R2_11Cost;
		public bool R2_11Override;
		public object R2_12;
		public string R2_12Cost;
		public bool R2_12Override;
		public object R2_13;
		public string R2_13Cost;
		public bool R2_13Override;
		public object R2_14;
		public string R2_14Cost;
		public bool R2_14Override;
		public object R2_15;
		public string R2_15Cost;
		public bool R2_15Override;
		public object R2_16;
		public string R2_16Cost;
		public bool R2_16Override;
		public object R2_17;
		public string R2_17Cost;
		public bool R2_17Override;
		public string R2_1Cost;
		public bool R2_1Override;
		public object R2_2;
		public string R2_2Cost;
		public bool R2_2Override;
		public object R2_3;
		public string R2_3Cost;
		public bool R2_3Override;
		public object R2_4;
		public string R2_4Cost;
		public bool R2_4Override;
		public object R2_5;
		public string R2_5Cost;
		public bool R2_5Override;
		public object R2_6;
		public string R2_6Cost;
		public bool R2_6Override;
		public object R2_7;
		public string R2_7Cost;
		public bool R2_7Override;
		/// <summary>
		/// The 7a item carries the same value, cost and override companions as a numbered item,
		/// plus R2_7aClass further down.
		/// </summary>
		public object R2_7a;
		public string R2_7aCost;
		public bool R2_7aOverride;
		public object R2_8;
		public string R2_8Cost;
		public bool R2_8Override;
		public object R2_9;
		public string R2_9Cost;
		public bool R2_9Override;
		public bool R2Compliant;
		public double R2Cost;
		public int R2NonCompliantAttributes;
		/// <summary>
		/// The R3 group has items 1 to 10 plus 10a, each with cost and override companions, and a
		/// separate R3_SAP slot.
		/// </summary>
		public object R3_1;
		public object R3_10;
		public string R3_10Cost;
		public bool R3_10Override;
		public object R3_10a;
		public string R3_10aCost;
		public bool R3_10aOverride;
		public string R3_1Cost;
		public bool R3_1Override;
		public object R3_2;
		public string R3_2Cost;
		public bool R3_2Override;
		public object R3_3;
		public string R3_3Cost;
		public bool R3_3Override;
		public object R3_4;
		public string R3_4Cost;
		public bool R3_4Override;
		public object R3_5;
		public string R3_5Cost;
		public bool R3_5Override;
		public object R3_6;
		public string R3_6Cost;
		public bool R3_6Override;
		public object R3_7;
		public string R3_7Cost;
		public bool R3_7Override;
		public object R3_8;
		public string R3_8Cost;
		public bool R3_8Override;
		public object R3_9;
		public string R3_9Cost;
		public bool R3_9Override;
		/// <summary>
		/// Unlike the other item slots, R3_SAP has no Cost, Override or Class companion. It is
		/// copied and compared only as a single object reference.
		/// </summary>
		public object R3_SAP;
		public bool R3Compliant;
		public double R3Cost;
		public int R3NonCompliantAttributes;
		/// <summary>
		/// The R4 group has items 1 to 11, following the same value, cost, override and class
		/// pattern.
		/// </summary>
		public object R4_1;
		public object R4_10;
		public string R4_10Cost;
		public bool R4_10Override;
		public object R4_11;
		public string R4_11Cost;
		public bool R4_11Override;
		public string R4_1Cost;
		public bool R4_1Override;
		public object R4_2;
		public string R4_2Cost;
		public bool R4_2Override;
		public object R4_3;
		public string R4_3Cost;
		public bool R4_3Override;
		public object R4_4;
		public string R4_4Cost;
		public bool R4_4Override;
		public object R4_5;
		public string R4_5Cost;
		public bool R4_5Override;
		public object R4_6;
		public string R4_6Cost;
		public bool R4_6Override;
		public object R4_7;
		public string R4_7Cost;
		public bool R4_7Override;
		public object R4_8;
		public string R4_8Cost;
		public bool R4_8Override;
		public object R4_9;
		public string R4_9Cost;
		public bool R4_9Override;
		public bool R4Compliant;
		public double R4Cost;
		public int R4NonCompliantAttributes;
		/// <summary>
		/// The R5 group has a single item, but it still carries its own group flag, cost and count.
		/// </summary>
		public object R5_1;
		public string R5_1Cost;
		public bool R5_1Override;
		public bool R5Compliant;
		public double R5Cost;
		public int R5NonCompliantAttributes;
		/// <summary>
		/// The R6 group has items 1 to 8.
		/// </summary>
		public object R6_1;
		public string R6_1Cost;
		public bool R6_1Override;
		public object R6_2;
		public string R6_2Cost;
		public bool R6_2Override;
		public object R6_3;
		public string R6_3Cost;
		public bool R6_3Override;
		public object R6_4;
		public string R6_4Cost;
		public bool R6_4Override;
		public object R6_5;
		public string R6_5Cost;
		public bool R6_5Override;
		public object R6_6;
		public string R6_6Cost;
		public bool R6_6Override;
		public object R6_7;
		public string R6_7Cost;
		public bool R6_7Override;
		public object R6_8;
		public string R6_8Cost;
		public bool R6_8Override;
		public bool R6Compliant;
		public double R6Cost;
		public int R6NonCompliantAttributes;
		/// <summary>
		/// The R7 group has items 1 to 9.
		/// </summary>
		public object R7_1;
		public string R7_1Cost;
		public bool R7_1Override;
		public object R7_2;
		public string R7_2Cost;
		public bool R7_2Override;
		public object R7_3;
		public string R7_3Cost;
		public bool R7_3Override;
		public object R7_4;
		public string R7_4Cost;
		public bool R7_4Override;
		public object R7_5;
		public string R7_5Cost;
		public bool R7_5Override;
		public object R7_6;
		public string R7_6Cost;
		public bool R7_6Override;
		public object R7_7;
		public string R7_7Cost;
		public bool R7_7Override;
		public object R7_8;
		public string R7_8Cost;
		public bool R7_8Override;
		public object R7_9;
		public string R7_9Cost;
		public bool R7_9Override;
		public bool R7Compliant;
		public double R7Cost;
		public int R7NonCompliantAttributes;
		/// <summary>
		/// The initializer runs for every constructor, including the copy constructor, which then
		/// overwrites it with the source's value. A clone therefore keeps the source's date, even
		/// null. Two records built with the parameterless constructor moments apart get different
		/// times, so Equals reports them unequal unless a caller sets the date.
		/// </summary>
		public DateTime? SurveyDate = DateTime.Now;
		/// <summary>
		/// The totals are stored counts; nothing here sums the per-group NonCompliantAttributes or
		/// counts the non-compliant groups.
		/// </summary>
		public int TotalNonCompliantAttributes;
		public int TotalNonCompliantCategories;
		/// <summary>
		/// A plain flag that no code in this class sets. Cloning copies it, and Equals compares it,
		/// so two records that differ only in this flag are unequal.
		/// </summary>
		public bool Updated;
		/// <summary>
		/// A plain int handled like PropertyCode: copied by the copy constructor, compared by
		/// Equals, and otherwise left at 0.
		/// </summary>
		public int WHQSCode;
		/// <summary>
		/// Declared apart from the other scalar fields. The copy constructor copies it first and
		/// Equals checks it last; the position does not change either result.
		/// </summary>
		public string SurveyorName;
		/// <summary>
		/// Class strings exist for every numbered and lettered item, but not for R3_SAP. They are
		/// compared as ordinal text like the other string fields.
		/// </summary>
		public string R1_1Class;
		public string R1_2Class;
		public string R1_3Class;
		public string R1_4Class;
		public string R1_5Class;
		public string R1_6Class;
		public string R1_7Class;
		public string R1_8Class;
		public string R1_9Class;
		public string R1_10Class;
		public string R2_1Class;
		public string R2_2Class;
		public string R2_3Class;
		public string R2_4Class;
		public string R2_5Class;
		public string R2_6Class;
		public string R2_7Class;
		public string R2_7aClass;
		public string R2_8Class;
		public string R2_9Class;
		public string R2_10Class;
		public string R2_11Class;
		public string R2_12Class;
		public string R2_13Class;
		public string R2_14Class;
		public string R2_15Class;
		public string R2_16Class;
		public string R2_17Class;
		public string R3_1Class;
		public string R3_2Class;
		public string R3_3Class;
		public string R3_4Class;
		public string R3_5Class;
		public string R3_6Class;
		public string R3_7Class;
		public string R3_8Class;
		public string R3_9Class;
		public string R3_10Class;
		public string R3_10aClass;
		public string R4_1Class;
		public string R4_2Class;
		public string R4_3Class;
		public string R4_4Class;
		public string R4_5Class;
		public string R4_6Class;
		public string R4_7Class;
		public string R4_8Class;
		public string R4_9Class;
		public string R4_10Class;
		public string R4_11Class;
		public string R5_1Class;
		public string R6_1Class;
		public string R6_2Class;
		public string R6_3Class;
		public string R6_4Class;
		public string R6_5Class;
		public string R6_6Class;
		public string R6_7Class;
		public string R6_8Class;
		public string R7_1Class;
		public string R7_2Class;
		public string R7_3Class;
		public string R7_4Class;
		public string R7_5Class;
		public string R7_6Class;
		public string R7_7Class;
		public string R7_8Class;
		public string R7_9Class;

		/// <summary>
		/// Leaves every field at its default (null, false or 0), except SurveyDate, which the field
		/// initializer sets to the current local time.
		/// </summary>
		public Whqs()
		{
		}

		/// <summary>
		/// Copies the source field by field. A null source throws NullReferenceException on the
		/// first read of o, before any field is assigned.
		/// </summary>
		public Whqs(Whqs o)
		{
			// Assignment order is free here because no field depends on another; each line is an
			// independent copy.
			SurveyorName = o.SurveyorName;
			Comments = o.Comments;
			Compliant = o.Compliant;
			CompliantOverride = o.CompliantOverride;
			CompliantOverrideReason = o.CompliantOverrideReason;
			Cost = o.Cost;
			PropertyCode = o.PropertyCode;
			// Object-typed slots are copied as references, so a clone shares any mutable object
			// they point at with its source. This is also what lets a clone pass Equals's
			// reference checks on these slots. Strings cannot be changed in place, so sharing them
			// has no visible effect.
			R1_1 = o.R1_1;
			R1_10 = o.R1_10;
			R1_10Cost = o.R1_10Cost;
			R1_10Override = o.R1_10Override;
			R1_1Cost = o.R1_1Cost;
			R1_1Override = o.R1_1Override;
			R1_2 = o.R1_2;
			R1_2Cost = o.R1_2Cost;
			R1_2Override = o.R1_2Override;
			R1_3 = o.R1_3;
			R1_3Cost = o.R1_3Cost;
			R1_3Override = o.R1_3Override;
			R1_4 = o.R1_4;
			R1_4Cost = o.R1_4Cost;
			R1_4Override = o.R1_4Override;
			R1_5 = o.R1_5;
			R1_5Cost = o.R1_5Cost;
			R1_5Override = o.R1_5Override;
			R1_6 = o.R1_6;
			R1_6Cost = o.R1_6Cost;
			R1_6Override = o.R1_6Override;
			R1_7 = o.R1_7;
			R1_7Cost = o.R1_7Cost;
			R1_7Override = o.R1_7Override;
			R1_8 = o.R1_8;
			R1_8Cost = o.R1_8Cost;
			R1_8Override = o.R1_8Override;
			R1_9 = o.R1_9;
			R1_9Cost = o.R1_9Cost;
			R1_9Override = o.R1_9Override;
			// The group aggregates are copied as stored, not recalculated from the items above.
			R1Compliant = o.R1Compliant;
			R1Cost = o.R1Cost;
			R1NonCompliantAttributes = o.R1NonCompliantAttributes;
			R2_1 = o.R2_1;
			R2_10 = o.R2_10;
			R2_10Cost = o.R2_10Cost;
			R2_10Override = o.R2_10Override;
			R2_11 = o.R2_11;
			R2_11Cost = o.R2_11Cost;
			R2_11Override = o.R2_11Override;
			R2_12 = o.R2_12;
			R2_12Cost = o.R2_12Cost;
			R2_12Override = o.R2_12Override;
			R2_13 = o.R2_13;
			R2_13Cost = o.R2_13Cost;
			R2_13Override = o.R2_13Override;
			R2_14 = o.R2_14;
			R2_14Cost = o.R2_14Cost;
			R2_14Override = o.R2_14Override;
			R2_15 = o.R2_15;
			R2_15Cost = o.R2_15Cost;
			R2_15Override = o.R2_15Override;
			R2_16 = o.R2_16;
			R2_16Cost = o.R2_16Cost;
			R2_16Override = o.R2_16Override;
			R2_17 = o.R2_17;
			R2_17Cost = o.R2_17Cost;
			R2_17Override = o.R2_17Override;
			R2_1Cost = o.R2_1Cost;
			R2_1Override = o.R2_1Override;
			R2_2 = o.R2_2;
			R2_2Cost = o.R2_2Cost;
			R2_2Override = o.R2_2Override;
			R2_3 = o.R2_3;
			R2_3Cost = o.R2_3Cost;
			R2_3Override = o.R2_3Override;
			R2_4 = o.R2_4;
			R2_4Cost = o.R2_4Cost;
			R2_4Override = o.R2_4Override;
			R2_5 = o.R2_5;
			R2_5Cost = o.R2_5Cost;
			R2_5Override = o.R2_5Override;
			R2_6 = o.R2_6;
			R2_6Cost = o.R2_6Cost;
			R2_6Override = o.R2_6Override;
			R2_7 = o.R2_7;
			R2_7Cost = o.R2_7Cost;
			R2_7Override = o.R2_7Override;
			R2_7a = o.R2_7a;
			R2_7aCost = o.R2_7aCost;
			R2_7aOverride = o.R2_7aOverride;
			R2_8 = o.R2_8;
			R2_8Cost = o.R2_8Cost;
			R2_8Override = o.R2_8Override;
			R2_9 = o.R2_9;
			R2_9Cost = o.R2_9Cost;
			R2_9Override = o.R2_9Override;
			R2Compliant = o.R2Compliant;
			R2Cost = o.R2Cost;
			R2NonCompliantAttributes = o.R2NonCompliantAttributes;
			R3_1 = o.R3_1;
			R3_10 = o.R3_10;
			R3_10Cost = o.R3_10Cost;
			R3_10Override = o.R3_10Override;
			R3_10a = o.R3_10a;
			R3_10aCost = o.R3_10aCost;
			R3_10aOverride = o.R3_10aOverride;
			R3_1Cost = o.R3_1Cost;
			R3_1Override = o.R3_1Override;
			R3_2 = o.R3_2;
			R3_2Cost = o.R3_2Cost;
			R3_2Override = o.R3_2Override;
			R3_3 = o.R3_3;
			R3_3Cost = o.R3_3Cost;
			R3_3Override = o.R3_3Override;
			R3_4 = o.R3_4;
			R3_4Cost = o.R3_4Cost;
			R3_4Override = o.R3_4Override;
			R3_5 = o.R3_5;
			R3_5Cost = o.R3_5Cost;
			R3_5Override = o.R3_5Override;
			R3_6 = o.R3_6;
			R3_6Cost = o.R3_6Cost;
			R3_6Override = o.R3_6Override;
			R3_7 = o.R3_7;
			R3_7Cost = o.R3_7Cost;
			R3_7Override = o.R3_7Override;
			R3_8 = o.R3_8;
			R3_8Cost = o.R3_8Cost;
			R3_8Override = o.R3_8Override;
			R3_9 = o.R3_9;
			R3_9Cost = o.R3_9Cost;
			R3_9Override = o.R3_9Override;
			R3_SAP = o.R3_SAP;
			R3Compliant = o.R3Compliant;
			R3Cost = o.R3Cost;
			R3NonCompliantAttributes = o.R3NonCompliantAttributes;
			R4_1 = o.R4_1;
			R4_10 = o.R4_10;
			R4_10Cost = o.R4_10Cost;
			R4_10Override = o.R4_10Override;
			R4_11 = o.R4_11;
			R4_11Cost = o.R4_11Cost;
			R4_11Override = o.R4_11Override;
			R4_1Cost = o.R4_1Cost;
			R4_1Override = o.R4_1Override;
			R4_2 = o.R4_2;
			R4_2Cost = o.R4_2Cost;
			R4_2Override = o.R4_2Override;
			R4_3 = o.R4_3;
			R4_3Cost = o.R4_3Cost;
			R4_3Override = o.R4_3Override;
			R4_4 = o.R4_4;
			R4_4Cost = o.R4_4Cost;
			R4_4Override = o.R4_4Override;
			R4_5 = o.R4_5;
			R4_5Cost = o.R4_5Cost;
			R4_5Override = o.R4_5Override;
			R4_6 = o.R4_6;
			R4_6Cost = o.R4_6Cost;
			R4_6Override = o.R4_6Override;
			R4_7 = o.R4_7;
			R4_7Cost = o.R4_7Cost;
			R4_7Override = o.R4_7Override;
			R4_8 = o.R4_8;
			R4_8Cost = o.R4_8Cost;
			R4_8Override = o.R4_8Override;
			R4_9 = o.R4_9;
			R4_9Cost = o.R4_9Cost;
			R4_9Override = o.R4_9Override;
			R4Compliant = o.R4Compliant;
			R4Cost = o.R4Cost;
			R4NonCompliantAttributes = o.R4NonCompliantAttributes;
			R5_1 = o.R5_1;
			R5_1Cost = o.R5_1Cost;
			R5_1Override = o.R5_1Override;
			R5Compliant = o.R5Compliant;
			R5Cost = o.R5Cost;
			R5NonCompliantAttributes = o.R5NonCompliantAttributes;
			R6_1 = o.R6_1;
			R6_1Cost = o.R6_1Cost;
			R6_1Override = o.R6_1Override;
			R6_2 = o.R6_2;
			R6_2Cost = o.R6_2Cost;
			R6_2Override = o.R6_2Override;
			R6_3 = o.R6_3;
			R6_3Cost = o.R6_3Cost;
			R6_3Override = o.R6_3Override;
			R6_4 = o.R6_4;
			R6_4Cost = o.R6_4Cost;
			R6_4Override = o.R6_4Override;
			R6_5 = o.R6_5;
			R6_5Cost = o.R6_5Cost;
			R6_5Override = o.R6_5Override;
			R6_6 = o.R6_6;
			R6_6Cost = o.R6_6Cost;
			R6_6Override = o.R6_6Override;
			R6_7 = o.R6_7;
			R6_7Cost = o.R6_7Cost;
			R6_7Override = o.R6_7Override;
			R6_8 = o.R6_8;
			R6_8Cost = o.R6_8Cost;
			R6_8Override = o.R6_8Override;
			R6Compliant = o.R6Compliant;
			R6Cost = o.R6Cost;
			R6NonCompliantAttributes = o.R6NonCompliantAttributes;
			R7_1 = o.R7_1;
			R7_1Cost = o.R7_1Cost;
			R7_1Override = o.R7_1Override;
			R7_2 = o.R7_2;
			R7_2Cost = o.R7_2Cost;
			R7_2Override = o.R7_2Override;
			R7_3 = o.R7_3;
			R7_3Cost = o.R7_3Cost;
			R7_3Override = o.R7_3Override;
			R7_4 = o.R7_4;
			R7_4Cost = o.R7_4Cost;
			R7_4Override = o.R7_4Override;
			R7_5 = o.R7_5;
			R7_5Cost = o.R7_5Cost;
			R7_5Override = o.R7_5Override;
			R7_6 = o.R7_6;
			R7_6Cost = o.R7_6Cost;
			R7_6Override = o.R7_6Override;
			R7_7 = o.R7_7;
			R7_7Cost = o.R7_7Cost;
			R7_7Override = o.R7_7Override;
			R7_8 = o.R7_8;
			R7_8Cost = o.R7_8Cost;
			R7_8Override = o.R7_8Override;
			R7_9 = o.R7_9;
			R7_9Cost = o.R7_9Cost;
			R7_9Override = o.R7_9Override;
			R7Compliant = o.R7Compliant;
			R7Cost = o.R7Cost;
			R7NonCompliantAttributes = o.R7NonCompliantAttributes;
			// Replaces the DateTime.Now that the field initializer set a moment earlier, so the
			// clone keeps the source's date.
			SurveyDate = o.SurveyDate;
			TotalNonCompliantAttributes = o.TotalNonCompliantAttributes;
			TotalNonCompliantCategories = o.TotalNonCompliantCategories;
			Updated = o.Updated;
			WHQSCode = o.WHQSCode;
			// Class strings are copied after the scalar totals, grouped by prefix.
			R1_1Class = o.R1_1Class;
			R1_2Class = o.R1_2Class;
			R1_3Class = o.R1_3Class;
			R1_4Class = o.R1_4Class;
			R1_5Class = o.R1_5Class;
			R1_6Class = o.R1_6Class;
			R1_7Class = o.R1_7Class;
			R1_8Class = o.R1_8Class;
			R1_9Class = o.R1_9Class;
			R1_10Class = o.R1_10Class;
			R2_1Class = o.R2_1Class;
			R2_2Class = o.R2_2Class;
			R2_3Class = o.R2_3Class;
			R2_4Class = o.R2_4Class;
			R2_5Class = o.R2_5Class;
			R2_6Class = o.R2_6Class;
			R2_7Class = o.R2_7Class;
			R2_7aClass = o.R2_7aClass;
			R2_8Class = o.R2_8Class;
			R2_9Class = o.R2_9Class;
			R2_10Class = o.R2_10Class;
			R2_11Class = o.R2_11Class;
			R2_12Class = o.R2_12Class;
			R2_13Class = o.R2_13Class;
			R2_14Class = o.R2_14Class;
			R2_15Class = o.R2_15Class;
			R2_16Class = o.R2_16Class;
			R2_17Class = o.R2_17Class;
			R3_1Class = o.R3_1Class;
			R3_2Class = o.R3_2Class;
			R3_3Class = o.R3_3Class;
			R3_4Class = o.R3_4Class;
			R3_5Class = o.R3_5Class;
			R3_6Class = o.R3_6Class;
			R3_7Class = o.R3_7Class;
			R3_8Class = o.R3_8Class;
			R3_9Class = o.R3_9Class;
			R3_10Class = o.R3_10Class;
			R3_10aClass = o.R3_10aClass;
			R4_1Class = o.R4_1Class;
			R4_2Class = o.R4_2Class;
			R4_3Class = o.R4_3Class;
			R4_4Class = o.R4_4Class;
			R4_5Class = o.R4_5Class;
			R4_6Class = o.R4_6Class;
			R4_7Class = o.R4_7Class;
			R4_8Class = o.R4_8Class;
			R4_9Class = o.R4_9Class;
			R4_10Class = o.R4_10Class;
			R4_11Class = o.R4_11Class;
			R5_1Class = o.R5_1Class;
			R6_1Class = o.R6_1Class;
			R6_2Class = o.R6_2Class;
			R6_3Class = o.R6_3Class;
			R6_4Class = o.R6_4Class;
			R6_5Class = o.R6_5Class;
			R6_6Class = o.R6_6Class;
			R6_7Class = o.R6_7Class;
			R6_8Class = o.R6_8Class;
			R7_1Class = o.R7_1Class;
			R7_2Class = o.R7_2Class;
			R7_3Class = o.R7_3Class;
			R7_4Class = o.R7_4Class;
			R7_5Class = o.R7_5Class;
			R7_6Class = o.R7_6Class;
			R7_7Class = o.R7_7Class;
			R7_8Class = o.R7_8Class;
			R7_9Class = o.R7_9Class;
		}

		/// <summary>
		/// Returns a new instance typed as object, as ICloneable requires, so callers cast it back
		/// to Whqs. The copy is as shallow as the copy constructor.
		/// </summary>
		public object Clone()
		{
			// Delegates to the copy constructor, so Clone and the copy constructor always produce
			// the same field values.
			return new Whqs(this);
		}

		/// <summary>
		/// Compares the fields one at a time and returns false at the first mismatch. Reference
		/// fields use reference inequality, strings use ordinal text inequality, and numbers and
		/// bools use value inequality.
		/// </summary>
		public override bool Equals(object obj)
		{
			// A null argument throws instead of returning false. The static object.Equals(a, b)
			// checks for null before calling this override, so it returns false for a null without
			// reaching this line.
			if (obj == null)
				throw new NullReferenceException("Object to be compared cannot be null");
			Whqs o;
			// A direct cast inside try is used instead of an is or as test, so a type mismatch
			// takes the catch branch.
			try
			{
				// Succeeds for Whqs and any subclass of it; a subclass's extra fields are not
				// compared.
				o = (Whqs) obj;
			}
			catch
			{
				// Any exception from the cast, which for a non-Whqs argument is an
				// InvalidCastException, turns into a false result.
				return false;
			}
			// An ordinal comparison: "Damp" and "damp" differ, and so do null and an empty string.
			if (Comments != o.Comments)
				return false;
			if (Compliant != o.Compliant)
				return false;
			if (CompliantOverride != o.CompliantOverride)
				return false;
			if (CompliantOverrideReason != o.CompliantOverrideReason)
				return false;
			if (Cost != o.Cost)
				return false;
			if (PropertyCode != o.PropertyCode)
				return false;
			// This is reference inequality on object. Two slots holding the same boxed instance
			// pass; two separately boxed copies of one number fail.
			if (R1_1 != o.R1_1)
				return false;
			if (R1_10 != o.R1_10)
				return false;
			// Per-item costs are compared as text, not as numbers, so "5" and "5.0" mismatch.
			if (R1_10Cost != o.R1_10Cost)
				return false;
			// Bool comparisons need an exact match, so an override set on one record only is
			// enough to make the records unequal.
			if (R1_10Override != o.R1_10Override)
				return false;
			if (R1_1Cost != o.R1_1Cost)
				return false;
			if (R1_1Override != o.R1_1Override)
				return false;
			if (R1_2 != o.R1_2)
				return false;
			if (R1_2Cost != o.R1_2Cost)
				return false;
			if (R1_2Override != o.R1_2Override)
				return false;
			if (R1_3 != o.R1_3)
				return false;
			if (R1_3Cost != o.R1_3Cost)
				return false;
			if (R1_3Override != o.R1_3Override)
				return false;
			if (R1_4 != o.R1_4)
				return false;
			if (R1_4Cost != o.R1_4Cost)
				return false;
			if (R1_4Override != o.R1_4Override)
				return false;
			if (R1_5 != o.R1_5)
				return false;
			if (R1_5Cost != o.R1_5Cost)
				return false;
			if (R1_5Override != o.R1_5Override)
				return false;
			if (R1_6 != o.R1_6)
				return false;
			if (R1_6Cost != o.R1_6Cost)
				return false;
			if (R1_6Override != o.R1_6Override)
				return false;
			if (R1_7 != o.R1_7)
				return false;
			if (R1_7Cost != o.R1_7Cost)
				return false;
			if (R1_7Override != o.R1_7Override)
				return false;
			if (R1_8 != o.R1_8)
				return false;
			if (R1_8Cost != o.R1_8Cost)
				return false;
			if (R1_8Override != o.R1_8Override)
				return false;
			if (R1_9 != o.R1_9)
				return false;
			if (R1_9Cost != o.R1_9Cost)
				return false;
			if (R1_9Override != o.R1_9Override)
				return false;
			if (R1Compliant != o.R1Compliant)
				return false;
			// The double group cost must match exactly. For example, 0.1 + 0.2 stored in one
			// record and 0.3 in the other compare unequal.
			if (R1Cost != o.R1Cost)
				return false;
			if (R1NonCompliantAttributes != o.R1NonCompliantAttributes)
				return false;
			if (R2_1 != o.R2_1)
				return false;
			if (R2_10 != o.R2_10)
				return false;
			if (R2_10Cost != o.R2_10Cost)
				return false;
			if (R2_10Override != o.R2_10Override)
				return false;
			if (R2_11 != o.R2_11)
				return false;
			if (R2_11Cost != o.R2_11Cost)
				return false;
			if (R2_11Override != o.R2_11Override)
				return false;
			if (R2_12 != o.R2_12)
				return false;
			if (R2_12Cost != o.R2_12Cost)
				return false;
			if (R2_12Override != o.R2_12Override)
				return false;
			if (R2_13 != o.R2_13)
				return false;
			if (R2_13Cost != o.R2_13Cost)
				return false;
			if (R2_13Override != o.R2_13Override)
				return false;
			if (R2_14 != o.R2_14)
				return false;
			if (R2_14Cost != o.R2_14Cost)
				return false;
			if (R2_14Override != o.R2_14Override)
				return false;
			if (R2_15 != o.R2_15)
				return false;
			if (R2_15Cost != o.R2_15Cost)
				return false;
			if (R2_15Override != o.R2_15Override)
				return false;
			if (R2_16 != o.R2_16)
				return false;
			if (R2_16Cost != o.R2_16Cost)
				return false;
			if (R2_16Override != o.R2_16Override)
				return false;
			if (R2_17 != o.R2_17)
				return false;
			if (R2_17Cost != o.R2_17Cost)
				return false;
			if (R2_17Override != o.R2_17Override)
				return false;
			if (R2_1Cost != o.R2_1Cost)
				return false;
			if (R2_1Override != o.R2_1Override)
				return false;
			if (R2_2 != o.R2_2)
				return false;
			if (R2_2Cost != o.R2_2Cost)
				return false;
			if (R2_2Override != o.R2_2Override)
				return false;
			if (R2_3 != o.R2_3)
				return false;
			if (R2_3Cost != o.R2_3Cost)
				return false;
			if (R2_3Override != o.R2_3Override)
				return false;
			if (R2_4 != o.R2_4)
				return false;
			if (R2_4Cost != o.R2_4Cost)
				return false;
			if (R2_4Override != o.R2_4Override)
				return false;
			if (R2_5 != o.R2_5)
				return false;
			if (R2_5Cost != o.R2_5Cost)
				return false;
			if (R2_5Override != o.R2_5Override)
				return false;
			if (R2_6 != o.R2_6)
				return false;
			if (R2_6Cost != o.R2_6Cost)
				return false;
			if (R2_6Override != o.R2_6Override)
				return false;
			if (R2_7 != o.R2_7)
				return false;
			if (R2_7Cost != o.R2_7Cost)
				return false;
			if (R2_7Override != o.R2_7Override)
				return false;
			if (R2_7a != o.R2_7a)
				return false;
			if (R2_7aCost != o.R2_7aCost)
				return false;
			if (R2_7aOverride != o.R2_7aOverride)
				return false;
			if (R2_8 != o.R2_8)
				return false;
			if (R2_8Cost != o.R2_8Cost)
				return false;
			if (R2_8Override != o.R2_8Override)
				return false;
			if (R2_9 != o.R2_9)
				return false;
			if (R2_9Cost != o.R2_9Cost)
				return false;
			if (R2_9Override != o.R2_9Override)
				return false;
			if (R2Compliant != o.R2Compliant)
				return false;
			if (R2Cost != o.R2Cost)
				return false;
			if (R2NonCompliantAttributes != o.R2NonCompliantAttributes)
				return false;
			if (R3_1 != o.R3_1)
				return false;
			if (R3_10 != o.R3_10)
				return false;
			if (R3_10Cost != o.R3_10Cost)
				return false;
			if (R3_10Override != o.R3_10Override)
				return false;
			if (R3_10a != o.R3_10a)
				return false;
			if (R3_10aCost != o.R3_10aCost)
				return false;
			if (R3_10aOverride != o.R3_10aOverride)
				return false;
			if (R3_1Cost != o.R3_1Cost)
				return false;
			if (R3_1Override != o.R3_1Override)
				return false;
			if (R3_2 != o.R3_2)
				return false;
			if (R3_2Cost != o.R3_2Cost)
				return false;
			if (R3_2Override != o.R3_2Override)
				return false;
			if (R3_3 != o.R3_3)
				return false;
			if (R3_3Cost != o.R3_3Cost)
				return false;
			if (R3_3Override != o.R3_3Override)
				return false;
			if (R3_4 != o.R3_4)
				return false;
			if (R3_4Cost != o.R3_4Cost)
				return false;
			if (R3_4Override != o.R3_4Override)
				return false;
			if (R3_5 != o.R3_5)
				return false;
			if (R3_5Cost != o.R3_5Cost)
				return false;
			if (R3_5Override != o.R3_5Override)
				return false;
			if (R3_6 != o.R3_6)
				return false;
			if (R3_6Cost != o.R3_6Cost)
				return false;
			if (R3_6Override != o.R3_6Override)
				return false;
			if (R3_7 != o.R3_7)
				return false;
			if (R3_7Cost != o.R3_7Cost)
				return false;
			if (R3_7Override != o.R3_7Override)
				return false;
			if (R3_8 != o.R3_8)
				return false;
			if (R3_8Cost != o.R3_8Cost)
				return false;
			if (R3_8Override != o.R3_8Override)
				return false;
			if (R3_9 != o.R3_9)
				return false;
			if (R3_9Cost != o.R3_9Cost)
				return false;
			if (R3_9Override != o.R3_9Override)
				return false;
			// R3_SAP is checked only by reference, as its sole field.
			if (R3_SAP != o.R3_SAP)
				return false;
			if (R3Compliant != o.R3Compliant)
				return false;
			if (R3Cost != o.R3Cost)
				return false;
			if (R3NonCompliantAttributes != o.R3NonCompliantAttributes)
				return false;
			if (R4_1 != o.R4_1)
				return false;
			if (R4_10 != o.R4_10)
				return false;
			if (R4_10Cost != o.R4_10Cost)
				return false;
			if (R4_10Override != o.R4_10Override)
				return false;
			if (R4_11 != o.R4_11)
				return false;
			if (R4_11Cost != o.R4_11Cost)
				return false;
			if (R4_11Override != o.R4_11Override)
				return false;
			if (R4_1Cost != o.R4_1Cost)
				return false;
			if (R4_1Override != o.R4_1Override)
				return false;
			if (R4_2 != o.R4_2)
				return false;
			if (R4_2Cost != o.R4_2Cost)
				return false;
			if (R4_2Override != o.R4_2Override)
				return false;
			if (R4_3 != o.R4_3)
				return false;
			if (R4_3Cost != o.R4_3Cost)
				return false;
			if (R4_3Override != o.R4_3Override)
				return false;
			if (R4_4 != o.R4_4)
				return false;
			if (R4_4Cost != o.R4_4Cost)
				return false;
			if (R4_4Override != o.R4_4Override)
				return false;
			if (R4_5 != o.R4_5)
				return false;
			if (R4_5Cost != o.R4_5Cost)
				return false;
			if (R4_5Override != o.R4_5Override)
				return false;
			if (R4_6 != o.R4_6)
				return false;
			if (R4_6Cost != o.R4_6Cost)
				return false;
			if (R4_6Override != o.R4_6Override)
				return false;
			if (R4_7 != o.R4_7)
				return false;
			if (R4_7Cost != o.R4_7Cost)
				return false;
			if (R4_7Override != o.R4_7Override)
				return false;
			if (R4_8 != o.R4_8)
				return false;
			if (R4_8Cost != o.R4_8Cost)
				return false;
			if (R4_8Override != o.R4_8Override)
				return false;
			if (R4_9 != o.R4_9)
				return false;
			if (R4_9Cost != o.R4_9Cost)
				return false;
			if (R4_9Override != o.R4_9Override)
				return false;
			if (R4Compliant != o.R4Compliant)
				return false;
			if (R4Cost != o.R4Cost)
				return false;
			if (R4NonCompliantAttributes != o.R4NonCompliantAttributes)
				return false;
			if (R5_1 != o.R5_1)
				return false;
			if (R5_1Cost != o.R5_1Cost)
				return false;
			if (R5_1Override != o.R5_1Override)
				return false;
			if (R5Compliant != o.R5Compliant)
				return false;
			if (R5Cost != o.R5Cost)
				return false;
			if (R5NonCompliantAttributes != o.R5NonCompliantAttributes)
				return false;
			if (R6_1 != o.R6_1)
				return false;
			if (R6_1Cost != o.R6_1Cost)
				return false;
			if (R6_1Override != o.R6_1Override)
				return false;
			if (R6_2 != o.R6_2)
				return false;
			if (R6_2Cost != o.R6_2Cost)
				return false;
			if (R6_2Override != o.R6_2Override)
				return false;
			if (R6_3 != o.R6_3)
				return false;
			if (R6_3Cost != o.R6_3Cost)
				return false;
			if (R6_3Override != o.R6_3Override)
				return false;
			if (R6_4 != o.R6_4)
				return false;
			if (R6_4Cost != o.R6_4Cost)
				return false;
			if (R6_4Override != o.R6_4Override)
				return false;
			if (R6_5 != o.R6_5)
				return false;
			if (R6_5Cost != o.R6_5Cost)
				return false;
			if (R6_5Override != o.R6_5Override)
				return false;
			if (R6_6 != o.R6_6)
				return false;
			if (R6_6Cost != o.R6_6Cost)
				return false;
			if (R6_6Override != o.R6_6Override)
				return false;
			if (R6_7 != o.R6_7)
				return false;
			if (R6_7Cost != o.R6_7Cost)
				return false;
			if (R6_7Override != o.R6_7Override)
				return false;
			if (R6_8 != o.R6_8)
				return false;
			if (R6_8Cost != o.R6_8Cost)
				return false;
			if (R6_8Override != o.R6_8Override)
				return false;
			if (R6Compliant != o.R6Compliant)
				return false;
			if (R6Cost != o.R6Cost)
				return false;
			if (R6NonCompliantAttributes != o.R6NonCompliantAttributes)
				return false;
			if (R7_1 != o.R7_1)
				return false;
			if (R7_1Cost != o.R7_1Cost)
				return false;
			if (R7_1Override != o.R7_1Override)
				return false;
			if (R7_2 != o.R7_2)
				return false;
			if (R7_2Cost != o.R7_2Cost)
				return false;
			if (R7_2Override != o.R7_2Override)
				return false;
			if (R7_3 != o.R7_3)
				return false;
			if (R7_3Cost != o.R7_3Cost)
				return false;
			if (R7_3Override != o.R7_3Override)
				return false;
			if (R7_4 != o.R7_4)
				return false;
			if (R7_4Cost != o.R7_4Cost)
				return false;
			if (R7_4Override != o.R7_4Override)
				return false;
			if (R7_5 != o.R7_5)
				return false;
			if (R7_5Cost != o.R7_5Cost)
				return false;
			if (R7_5Override != o.R7_5Override)
				return false;
			if (R7_6 != o.R7_6)
				return false;
			if (R7_6Cost != o.R7_6Cost)
				return false;
			if (R7_6Override != o.R7_6Override)
				return false;
			if (R7_7 != o.R7_7)
				return false;
			if (R7_7Cost != o.R7_7Cost)
				return false;
			if (R7_7Override != o.R7_7Override)
				return false;
			if (R7_8 != o.R7_8)
				return false;
			if (R7_8Cost != o.R7_8Cost)
				return false;
			if (R7_8Override != o.R7_8Override)
				return false;
			if (R7_9 != o.R7_9)
				return false;
			if (R7_9Cost != o.R7_9Cost)
				return false;
			if (R7_9Override != o.R7_9Override)
				return false;
			if (R7Compliant != o.R7Compliant)
				return false;
			if (R7Cost != o.R7Cost)
				return false;
			if (R7NonCompliantAttributes != o.R7NonCompliantAttributes)
				return false;
			// Local copies of the nullable dates let the comparison below read each value once.
			var ndown = SurveyDate;
			var odown = o.SurveyDate;
			// Rejects when only one side has a date, or when both have dates that differ. Both
			// null counts as equal. For example, null against 1 Jan returns false, and 1 Jan 10:00
			// against 1 Jan 10:00 passes. Tick-level differences from DateTime.Now also fail.
			if (ndown.HasValue != odown.HasValue || (ndown.HasValue && ndown.GetValueOrDefault() != odown.GetValueOrDefault()))
				return false;
			if (TotalNonCompliantAttributes != o.TotalNonCompliantAttributes)
				return false;
			if (TotalNonCompliantCategories != o.TotalNonCompliantCategories)
				return false;
			if (Updated != o.Updated)
				return false;
			if (WHQSCode != o.WHQSCode)
				return false;
			// Class strings are compared in the same ordinal way as the other text fields.
			if (R1_1Class != o.R1_1Class)
				return false;
			if (R1_2Class != o.R1_2Class)
				return false;
			if (R1_3Class != o.R1_3Class)
				return false;
			if (R1_4Class != o.R1_4Class)
				return false;
			if (R1_5Class != o.R1_5Class)
				return false;
			if (R1_6Class != o.R1_6Class)
				return false;
			if (R1_7Class != o.R1_7Class)
				return false;
			if (R1_8Class != o.R1_8Class)
				return false;
			if (R1_9Class != o.R1_9Class)
				return false;
			if (R1_10Class != o.R1_10Class)
				return false;
			if (R2_1Class != o.R2_1Class)
				return false;
			if (R2_2Class != o.R2_2Class)
				return false;
			if (R2_3Class != o.R2_3Class)
				return false;
			if (R2_4Class != o.R2_4Class)
				return false;
			if (R2_5Class != o.R2_5Class)
				return false;
			if (R2_6Class != o.R2_6Class)
				return false;
			if (R2_7Class != o.R2_7Class)
				return false;
			if (R2_7aClass != o.R2_7aClass)
				return false;
			if (R2_8Class != o.R2_8Class)
				return false;
			if (R2_9Class != o.R2_9Class)
				return false;
			if (R2_10Class != o.R2_10Class)
				return false;
			if (R2_11Class != o.R2_11Class)
				return false;
			if (R2_12Class != o.R2_12Class)
				return false;
			if (R2_13Class != o.R2_13Class)
				return false;
			if (R2_14Class != o.R2_14Class)
				return false;
			if (R2_15Class != o.R2_15Class)
				return false;
			if (R2_16Class != o.R2_16Class)
				return false;
			if (R2_17Class != o.R2_17Class)
				return false;
			if (R3_1Class != o.R3_1Class)
				return false;
			if (R3_2Class != o.R3_2Class)
				return false;
			if (R3_3Class != o.R3_3Class)
				return false;
			if (R3_4Class != o.R3_4Class)
				return false;
			if (R3_5Class != o.R3_5Class)
				return false;
			if (R3_6Class != o.R3_6Class)
				return false;
			if (R3_7Class != o.R3_7Class)
				return false;
			if (R3_8Class != o.R3_8Class)
				return false;
			if (R3_9Class != o.R3_9Class)
				return false;
			if (R3_10Class != o.R3_10Class)
				return false;
			if (R3_10aClass != o.R3_10aClass)
				return false;
			if (R4_1Class != o.R4_1Class)
				return false;
			if (R4_2Class != o.R4_2Class)
				return false;
			if (R4_3Class != o.R4_3Class)
				return false;
			if (R4_4Class != o.R4_4Class)
				return false;
			if (R4_5Class != o.R4_5Class)
				return false;
			if (R4_6Class != o.R4_6Class)
				return false;
			if (R4_7Class != o.R4_7Class)
				return false;
			if (R4_8Class != o.R4_8Class)
				return false;
			if (R4_9Class != o.R4_9Class)
				return false;
			if (R4_10Class != o.R4_10Class)
				return false;
			if (R4_11Class != o.R4_11Class)
				return false;
			if (R5_1Class != o.R5_1Class)
				return false;
			if (R6_1Class != o.R6_1Class)
				return false;
			if (R6_2Class != o.R6_2Class)
				return false;
			if (R6_3Class != o.R6_3Class)
				return false;
			if (R6_4Class != o.R6_4Class)
				return false;
			if (R6_5Class != o.R6_5Class)
				return false;
			if (R6_6Class != o.R6_6Class)
				return false;
			if (R6_7Class != o.R6_7Class)
				return false;
			if (R6_8Class != o.R6_8Class)
				return false;
			if (R7_1Class != o.R7_1Class)
				return false;
			if (R7_2Class != o.R7_2Class)
				return false;
			if (R7_3Class != o.R7_3Class)
				return false;
			if (R7_4Class != o.R7_4Class)
				return false;
			if (R7_5Class != o.R7_5Class)
				return false;
			if (R7_6Class != o.R7_6Class)
				return false;
			if (R7_7Class != o.R7_7Class)
				return false;
			if (R7_8Class != o.R7_8Class)
				return false;
			if (R7_9Class != o.R7_9Class)
				return false;
			// SurveyorName is the last check; its position only affects which mismatch stops the
			// walk first.
			if (SurveyorName != o.SurveyorName)
				return false;
			// Reached only when no comparison above has found a difference.
			return true;
		}

		/// <summary>
		/// Returns the hash inherited from object, which is based on the instance and reads no
		/// field. Changing any field leaves the hash unchanged, and two records that Equals calls
		/// equal can still have different hashes.
		/// </summary>
		public override int GetHashCode()
		{
			// Because the hash comes from the instance, a clone gets its own hash rather than its
			// source's.
			return base.GetHashCode();
		}
	}
}
