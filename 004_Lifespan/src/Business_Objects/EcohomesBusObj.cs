/*
 * Scores dwelling assessments credit by credit in seven sections (Man, Ene, Tra, Pol, Wat, Hea,
 * Was), combines a group of them into one group score, and turns the results into spreadsheet
 * reports, an archive and a chart. CalculateEcohomesAssessment rebuilds every derived item,
 * section total and Total on one Ecohomes object from its option fields, and reads a stored rating
 * from SQL Server for Ene4. GetAvailableCredits holds the maximum for each field.
 * CalculateOverallEcohomesAssessment starts from those maxima, lowers them across a table of rows,
 * then reuses CalculateEcohomesAssessment to rebuild the totals. The Generate…Report and archive
 * methods read public fields that callers must set first, raise the progress events as they go,
 * and raise CancelledEvent from their finally blocks whether they succeed or fail.
 */
#region Using Directives
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Reflection;
using System.Windows.Forms;
using Aspose.Cells;
using dotnetCHARTING.WinForms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
#endregion

namespace Lifespan.Business_Objects
{
	/// <summary>
	/// Holds no state of its own apart from the public fields at the end, which configure the
	/// report methods; the scoring methods use only their arguments and the database.
	/// </summary>
	public class EcohomesBusObj
	{
		#region Constructors

		/// <summary>
		/// No setup happens here; report settings are assigned to the public fields after
		/// construction.
		/// </summary>
		public EcohomesBusObj()
		{
		}

		#endregion

		#region Events

		/// <summary>
		/// The report and archive methods raise this once they know the row count, passing that
		/// count as maximum and 1 as step, so a listener can size a progress bar before the per-row
		/// updates start.
		/// </summary>
		public delegate void ResetProgressEventDelegate(int maximum, int step);
		public event ResetProgressEventDelegate ResetProgressEvent;
		/// <summary>
		/// Each call in this class passes true for PerformAStep, so every message also advances the
		/// bar by one step.
		/// </summary>
		public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);
		public event UpdateProgressEventDelegate UpdateProgressEvent;
		/// <summary>
		/// Raised from the finally blocks of the Generate…Report methods and
		/// ArchiveEcohomesAssessments, so a listener hears that the work ended after success and
		/// after a handled exception alike; GeneratePerformanceChart does not raise it.
		/// </summary>
		public delegate void CancelledEventDelegate();
		public event CancelledEventDelegate CancelledEvent;

		#endregion

		#region Public Methods

		/// <summary>
		/// Scores with property-specific items included, so Ene4 is looked up through server and
		/// Tra1 and Pol1 are recomputed from their options.
		/// </summary>
		public Ecohomes CalculateEcohomesAssessment(Ecohomes ecohomesIn,
													SQLServer server)
		{
			return CalculateEcohomesAssessment(ecohomesIn, server, false);
		}

		/// <summary>
		/// Mutates ecohomesIn in place and returns the same instance. Lower-level option fields are
		/// inputs, and the a/b items, section totals and Total are overwritten. When
		/// IgnorePropertySpecifics is true, the Ene4, Tra1 and Pol1 blocks are skipped, so those
		/// fields keep whatever the caller set and server is never used.
		/// CalculateOverallEcohomesAssessment depends on this to pass null. Each section total must
		/// be computed after its items, and Total after every section, which is the order of the
		/// regions below.
		/// </summary>
		public Ecohomes CalculateEcohomesAssessment(Ecohomes ecohomesIn,
													SQLServer server,
													bool IgnorePropertySpecifics)
		{
			#region Corporate Management (Man1-Man4)

			// Resetting to 0 first means that clearing both options drops a credit left over from
			// an earlier calculation instead of keeping it.
			ecohomesIn.Man1b = 0;
			if (ecohomesIn.Man1bOption1 == 1 || ecohomesIn.Man1bOption2 == 1)
			{
				ecohomesIn.Man1b = 1;
			}
			// Worked example: Man1a = 1 with only Man1bOption2 = 1 gives Man1b = 1 and Man1 = 2,
			// the maximum GetAvailableCredits lists for Man1.
			ecohomesIn.Man1 = (short)(ecohomesIn.Man1a + ecohomesIn.Man1b);

			ecohomesIn.Man2 = 0;
			// Man2 and Man3 below are plain sums of their two stored items, with no option logic.
			ecohomesIn.Man2 = (short)(ecohomesIn.Man2a + ecohomesIn.Man2b);

			ecohomesIn.Man3 = 0;
			ecohomesIn.Man3 = (short)(ecohomesIn.Man3a + ecohomesIn.Man3b);

			// Two credits need both Option1a and Option1b. Option2 alone gives 1. Option1a without
			// Option1b and without Option2 gives 0, because the first test fails and the else-if
			// checks only Option2.
			ecohomesIn.Man4a = 0;
			if (ecohomesIn.Man4aOption1a == 1 && ecohomesIn.Man4aOption1b == 1)
			{
				ecohomesIn.Man4a = 2;
			}
			else if (ecohomesIn.Man4aOption2 == 1)
			{
				ecohomesIn.Man4a = 1;
			}
			ecohomesIn.Man4 = ecohomesIn.Man4a;

			// The section total is rebuilt from the four items just computed; stored values of
			// ManTotal are never read.
			ecohomesIn.ManTotal = (short)(ecohomesIn.Man1 + ecohomesIn.Man2 +
										  ecohomesIn.Man3 + ecohomesIn.Man4);

			#endregion

			#region Energy (Ene1-Ene6)

			// Either roof option is worth the single Ene1a credit; having both still gives 1.
			ecohomesIn.Ene1a = 0;
			if (ecohomesIn.Ene1aOption1 == 1 || ecohomesIn.Ene1aOption2 == 1)
			{
				ecohomesIn.Ene1a = 1;
			}

			// Any one of the three wall options earns Ene1b; it caps at 1 however many are set.
			ecohomesIn.Ene1b = 0;
			if (ecohomesIn.Ene1bOption1 == 1 || ecohomesIn.Ene1bOption2 == 1 ||
				ecohomesIn.Ene1bOption3 == 1)
			{
				ecohomesIn.Ene1b = 1;
			}

			// Ene1e follows the same any-of-three rule as Ene1b, over the three glazing options.
			ecohomesIn.Ene1e = 0;
			if (ecohomesIn.Ene1eOption1 == 1 || ecohomesIn.Ene1eOption2 == 1 ||
				ecohomesIn.Ene1eOption3 == 1)
			{
				ecohomesIn.Ene1e = 1;
			}

			// Ene1c, Ene1d and Ene1f have no options and are taken as stored, while Ene1a, Ene1b
			// and Ene1e come from the option tests above; with all six at 1 the result is the
			// maximum of 6.
			ecohomesIn.Ene1 = (short)(ecohomesIn.Ene1a + ecohomesIn.Ene1b + ecohomesIn.Ene1c +
									  ecohomesIn.Ene1d + ecohomesIn.Ene1e + ecohomesIn.Ene1f);

			// Ene2 is the plain sum of four stored items, up to 4.
			ecohomesIn.Ene2 = (short)(ecohomesIn.Ene2a + ecohomesIn.Ene2b +
									  ecohomesIn.Ene2c + ecohomesIn.Ene2d);

			// Either heating-control option earns Ene3a; Ene3b is a stored item added alongside
			// it.
			ecohomesIn.Ene3a = 0;
			if (ecohomesIn.Ene3aOption1 == 1 || ecohomesIn.Ene3aOption2 == 1)
			{
				ecohomesIn.Ene3a = 1;
			}
			ecohomesIn.Ene3 = (short)(ecohomesIn.Ene3a + ecohomesIn.Ene3b);

			// Skipped when property specifics are ignored, so Ene4a, Ene4 and the stored SAP
			// values stay as the caller left them and no database lookup happens.
			if (!IgnorePropertySpecifics)
			{
				ecohomesIn.Ene4a = 0;
				// GetRdSap2005Rating returns 0 when the property has no survey row, so 0 here
				// means no current rating was found.
				double currentRdSapValue = GetRdSap2005Rating(ecohomesIn.PropertyCode,
															  server);
				// A positive survey rating is stored, converted into Option1 and credited, while
				// the age-band rating is still worked out into Option2 for display. Example:
				// rating 72.4 falls in the 72–73 band, so Option1 and Ene4a are 2.2.
				if (currentRdSapValue > 0)
				{
					ecohomesIn.Ene4CurrentRdSapValue = currentRdSapValue;
					ecohomesIn.Ene4aOption1 = ConvertSapRatingToCredits(ecohomesIn.Ene4CurrentRdSapValue);

					ecohomesIn.Ene4TypicalSapValue = GetTypicalSapRating(ecohomesIn.AgeBand);
					ecohomesIn.Ene4aOption2 = ConvertSapRatingToCredits(ecohomesIn.Ene4TypicalSapValue);

					ecohomesIn.Ene4a = ecohomesIn.Ene4aOption1;
				}
				else if (ecohomesIn.AgeBand == "Unknown" || ecohomesIn.HouseType == "Unknown")
				{
					ecohomesIn.Ene4aOption1 = ConvertSapRatingToCredits(ecohomesIn.Ene4CurrentRdSapValue);

					ecohomesIn.Ene4TypicalSapValue = GetTypicalSapRating(ecohomesIn.AgeBand);
					ecohomesIn.Ene4aOption2 = ConvertSapRatingToCredits(ecohomesIn.Ene4TypicalSapValue);

					ecohomesIn.Ene4a = ecohomesIn.Ene4aOption1;
				}
				else
				{
					ecohomesIn.Ene4aOption1 = 0;

					ecohomesIn.Ene4TypicalSapValue = GetTypicalSapRating(ecohomesIn.AgeBand);
					ecohomesIn.Ene4aOption2 = ConvertSapRatingToCredits(ecohomesIn.Ene4TypicalSapValue);

					ecohomesIn.Ene4a = ecohomesIn.Ene4aOption2;
				}
				// Ene4 mirrors Ene4a only inside this block; when property specifics are ignored
				// the caller's Ene4 stands.
				ecohomesIn.Ene4 = ecohomesIn.Ene4a;
			}

			ecohomesIn.Ene5 = ecohomesIn.Ene5a;

			ecohomesIn.Ene6 = (short)(ecohomesIn.Ene6a + ecohomesIn.Ene6b);

			// EneTotal sums all six energy items, including an Ene4 that may carry tenths of a
			// credit from the SAP conversion.
			ecohomesIn.EneTotal = ecohomesIn.Ene1 + ecohomesIn.Ene2 + ecohomesIn.Ene3 +
								  ecohomesIn.Ene4 + ecohomesIn.Ene5 + ecohomesIn.Ene6;

			#endregion

			#region Transport (Tra1)

			// The option fields hold the credit value they award, not a 0/1 flag, which is why
			// rural Options 1–2 and urban Option1 are tested against 2 and the others against 1. A
			// Tra1RuralOption1 of 1 earns nothing. The values written by UpdateFromMaintenanceLink
			// through GetAvailableCredits match these tests.
			if (!IgnorePropertySpecifics)
			{
				ecohomesIn.Tra1 = 0;
				// Only the branch matching Tra1IsRural is read, so options saved for the other
				// location type are ignored for this dwelling.
				if (ecohomesIn.Tra1IsRural)
				{
					if (ecohomesIn.Tra1RuralOption1 == 2 || ecohomesIn.Tra1RuralOption2 == 2)
					{
						ecohomesIn.Tra1 = 2;
					}
					else if (ecohomesIn.Tra1RuralOption3 == 1 || ecohomesIn.Tra1RuralOption4 == 1)
					{
						ecohomesIn.Tra1 = 1;
					}
				}
				else
				{
					if (ecohomesIn.Tra1UrbanOption1 == 2)
					{
						ecohomesIn.Tra1 = 2;
					}
					else if (ecohomesIn.Tra1UrbanOption2 == 1)
					{
						ecohomesIn.Tra1 = 1;
					}
				}
			}
			// Set outside the if, so with property specifics ignored TraTotal copies the caller's
			// Tra1, which is how the group Tra1 reaches the totals.
			ecohomesIn.TraTotal = ecohomesIn.Tra1;

			#endregion

			#region Pollution (Pol1)

			// For a single dwelling the credit is all or nothing: 3 if either option holds 3,
			// otherwise 0. The graded 1–3 values come only from the group calculation, which skips
			// this block.
			if (!IgnorePropertySpecifics)
			{
				ecohomesIn.Pol1a = 0;
				if (ecohomesIn.Pol1aOption1 == 3 || ecohomesIn.Pol1aOption2 == 3)
				{
					ecohomesIn.Pol1a = 3;
				}
				ecohomesIn.Pol1 = ecohomesIn.Pol1a;
			}
			// Like TraTotal, PolTotal is assigned even when the block is skipped, carrying a group
			// Pol1 into Total.
			ecohomesIn.PolTotal = ecohomesIn.Pol1;

			#endregion

			#region Water (Wat1-Wat2)

			// Any one of the three tap options earns the single Wat1c credit.
			ecohomesIn.Wat1c = 0;
			if (ecohomesIn.Wat1cOption1 == 1 || ecohomesIn.Wat1cOption2 == 1 ||
				ecohomesIn.Wat1cOption3 == 1)
			{
				ecohomesIn.Wat1c = 1;
			}

			// Nine items feed Wat1, up to 9; only Wat1c is derived, the rest are read as stored.
			ecohomesIn.Wat1 = (short)(ecohomesIn.Wat1a + ecohomesIn.Wat1b + ecohomesIn.Wat1c + ecohomesIn.Wat1d +
									  ecohomesIn.Wat1e + ecohomesIn.Wat1f + ecohomesIn.Wat1g + ecohomesIn.Wat1h +
									  ecohomesIn.Wat1i);

			ecohomesIn.Wat2 = ecohomesIn.Wat2a;

			ecohomesIn.WatTotal = (short)(ecohomesIn.Wat1 + ecohomesIn.Wat2);

			#endregion

			#region Health and Well Being (Hea1-Hea3)

			ecohomesIn.Hea1 = ecohomesIn.Hea1a;

			ecohomesIn.Hea2 = ecohomesIn.Hea2a;

			// Any of the four ventilation options is enough for the one Hea3a credit.
			ecohomesIn.Hea3a = 0;
			if (ecohomesIn.Hea3aOption1 == 1 || ecohomesIn.Hea3aOption2 == 1 ||
				ecohomesIn.Hea3aOption3 == 1 || ecohomesIn.Hea3aOption4 == 1)
			{
				ecohomesIn.Hea3a = 1;
			}
			ecohomesIn.Hea3 = ecohomesIn.Hea3a;

			ecohomesIn.HeaTotal = (short)(ecohomesIn.Hea1 + ecohomesIn.Hea2 + ecohomesIn.Hea3);

			#endregion

			#region Waste (Was1-Was3)

			// Was1 is a plain sum of four stored recycling items, up to 4.
			ecohomesIn.Was1 = (short)(ecohomesIn.Was1a + ecohomesIn.Was1b + ecohomesIn.Was1c + ecohomesIn.Was1d);

			ecohomesIn.Was2a = 0;
			// Option2 (worth 6) is tested first so it outranks Option1 (worth 2) when both are
			// set. Each option must hold exactly its credit value to count.
			if (ecohomesIn.Was2aOption2 == 6)
			{
				ecohomesIn.Was2a = 6;
			}
			else if (ecohomesIn.Was2aOption1 == 2)
			{
				ecohomesIn.Was2a = 2;
			}

			ecohomesIn.Was2 = ecohomesIn.Was2a;

			ecohomesIn.Was3 = ecohomesIn.Was3a;

			ecohomesIn.WasTotal = (short)(ecohomesIn.Was1 + ecohomesIn.Was2 + ecohomesIn.Was3);

			#endregion

			#region Overall Score

			// Total adds the seven section totals; with every field at its GetAvailableCredits
			// maximum this is 8+20+2+3+10+3+11 = 57, the value listed for "Total".
			ecohomesIn.Total = ecohomesIn.ManTotal + ecohomesIn.EneTotal +
							   ecohomesIn.TraTotal + ecohomesIn.PolTotal + ecohomesIn.WatTotal +
							   ecohomesIn.HeaTotal + ecohomesIn.WasTotal;

			#endregion

			// The returned object is the argument itself, so callers that ignore the return value
			// still see the changes.
			return ecohomesIn;
		}

		/// <summary>
		/// Builds one group score from many stored rows. Each field starts at its maximum and is
		/// cleared to 0 as soon as any row holds 0 for it, so an item survives only if every
		/// dwelling has it. Ene4 comes from the average SAP rating, and Tra1 and Pol1 from the
		/// share of dwellings meeting each option. The final call rebuilds items and totals from
		/// the surviving options while keeping those three group values. With an empty table
		/// nothing is cleared, so every item keeps its maximum except Ene4, which converts an
		/// average of 0 into 0 credits.
		/// </summary>
		public Ecohomes CalculateOverallEcohomesAssessment(DataTable EcohomesAssessments)
		{
			Ecohomes assessment = new Ecohomes();

			#region Set Response Options Available
			//Slot in the response options available
			assessment.Man1 = GetAvailableCredits("Man1");
			// Only the lowest-level fields really matter as inputs: derived items and totals set
			// here are recomputed by the final CalculateEcohomesAssessment call anyway.
			assessment.Man1a = GetAvailableCredits("Man1a");
			assessment.Man1b = GetAvailableCredits("Man1b");
			assessment.Man1bOption1 = GetAvailableCredits("Man1bOption1");
			assessment.Man1bOption2 = GetAvailableCredits("Man1bOption2");
			assessment.Man2 = GetAvailableCredits("Man2");
			assessment.Man2a = GetAvailableCredits("Man2a");
			assessment.Man2b = GetAvailableCredits("Man2b");
			assessment.Man3 = GetAvailableCredits("Man3");
			assessment.Man3a = GetAvailableCredits("Man3a");
			assessment.Man3b = GetAvailableCredits("Man3b");
			assessment.Man4 = GetAvailableCredits("Man4");
			assessment.Man4a = GetAvailableCredits("Man4a");
			assessment.Man4aOption1a = GetAvailableCredits("Man4aOption1a");
			assessment.Man4aOption1b = GetAvailableCredits("Man4aOption1b");
			assessment.Man4aOption2 = GetAvailableCredits("Man4aOption2");
			assessment.ManTotal = GetAvailableCredits("ManTotal");

			assessment.Ene1 = GetAvailableCredits("Ene1");
			assessment.Ene1a = GetAvailableCredits("Ene1a");
			assessment.Ene1aOption1 = GetAvailableCredits("Ene1aOption1");
			assessment.Ene1aOption2 = GetAvailableCredits("Ene1aOption2");
			assessment.Ene1b = GetAvailableCredits("Ene1b");
			assessment.Ene1bOption1 = GetAvailableCredits("Ene1bOption1");
			assessment.Ene1bOption2 = GetAvailableCredits("Ene1bOption2");
			assessment.Ene1bOption3 = GetAvailableCredits("Ene1bOption3");
			assessment.Ene1c = GetAvailableCredits("Ene1c");
			assessment.Ene1d = GetAvailableCredits("Ene1d");
			assessment.Ene1e = GetAvailableCredits("Ene1e");
			assessment.Ene1eOption1 = GetAvailableCredits("Ene1eOption1");
			assessment.Ene1eOption2 = GetAvailableCredits("Ene1eOption2");
			assessment.Ene1eOption3 = GetAvailableCredits("Ene1eOption3");
			assessment.Ene1f = GetAvailableCredits("Ene1f");
			assessment.Ene2 = GetAvailableCredits("Ene2");
			assessment.Ene2a = GetAvailableCredits("Ene2a");
			assessment.Ene2b = GetAvailableCredits("Ene2b");
			assessment.Ene2c = GetAvailableCredits("Ene2c");
			assessment.Ene2d = GetAvailableCredits("Ene2d");
			assessment.Ene3 = GetAvailableCredits("Ene3");
			assessment.Ene3a = GetAvailableCredits("Ene3a");
			assessment.Ene3aOption1 = GetAvailableCredits("Ene3aOption1");
			assessment.Ene3aOption2 = GetAvailableCredits("Ene3aOption2");
			assessment.Ene3b = GetAvailableCredits("Ene3b");
			assessment.Ene4 = GetAvailableCredits("Ene4");
			assessment.Ene4a = GetAvailableCredits("Ene4a");
			assessment.Ene4aOption1 = GetAvailableCredits("Ene4aOption1");
			assessment.Ene4aOption2 = GetAvailableCredits("Ene4aOption2");
			assessment.Ene5 = GetAvailableCredits("Ene5");
			assessment.Ene5a = GetAvailableCredits("Ene5a");
			assessment.Ene6 = GetAvailableCredits("Ene6");
			assessment.Ene6a = GetAvailableCredits("Ene6a");
			assessment.Ene6b = GetAvailableCredits("Ene6b");
			assessment.EneTotal = GetAvailableCredits("EneTotal");

			assessment.Tra1 = GetAvailableCredits("Tra1");
			assessment.Tra1UrbanOption1 = GetAvailableCredits("Tra1UrbanOption1");
			assessment.Tra1UrbanOption2 = GetAvailableCredits("Tra1UrbanOption2");
			assessment.Tra1RuralOption1 = GetAvailableCredits("Tra1RuralOption1");
			assessment.Tra1RuralOption2 = GetAvailableCredits("Tra1RuralOption2");
			assessment.Tra1RuralOption3 = GetAvailableCredits("Tra1RuralOption3");
			assessment.Tra1RuralOption4 = GetAvailableCredits("Tra1RuralOption4");
			assessment.TraTotal = GetAvailableCredits("TraTotal");

			assessment.Pol1 = GetAvailableCredits("Pol1");
			assessment.Pol1a = GetAvailableCredits("Pol1a");
			assessment.Pol1aOption1 = GetAvailableCredits("Pol1aOption1");
			assessment.Pol1aOption2 = GetAvailableCredits("Pol1aOption2");
			assessment.PolTotal = GetAvailableCredits("PolTotal");

			assessment.Wat1 = GetAvailableCredits("Wat1");
			assessment.Wat1a = GetAvailableCredits("Wat1a");
			assessment.Wat1b = GetAvailableCredits("Wat1b");
			assessment.Wat1c = GetAvailableCredits("Wat1c");
			assessment.Wat1cOption1 = GetAvailableCredits("Wat1cOption1");
			assessment.Wat1cOption2 = GetAvailableCredits("Wat1cOption2");
			assessment.Wat1cOption3 = GetAvailableCredits("Wat1cOption3");
			assessment.Wat1d = GetAvailableCredits("Wat1d");
			assessment.Wat1e = GetAvailableCredits("Wat1e");
			assessment.Wat1f = GetAvailableCredits("Wat1f");
			assessment.Wat1g = GetAvailableCredits("Wat1g");
			assessment.Wat1h = GetAvailableCredits("Wat1h");
			assessment.Wat1i = GetAvailableCredits("Wat1i");
			assessment.Wat2 = GetAvailableCredits("Wat2");
			assessment.Wat2a = GetAvailableCredits("Wat2a");
			assessment.WatTotal = GetAvailableCredits("WatTotal");

			assessment.Hea1 = GetAvailableCredits("Hea1");
			assessment.Hea1a = GetAvailableCredits("Hea1a");
			assessment.Hea2 = GetAvailableCredits("Hea2");
			assessment.Hea2a = GetAvailableCredits("Hea2a");
			assessment.Hea3 = GetAvailableCredits("Hea3");
			assessment.Hea3a = GetAvailableCredits("Hea3a");
			assessment.Hea3aOption1 = GetAvailableCredits("Hea3aOption1");
			assessment.Hea3aOption2 = GetAvailableCredits("Hea3aOption2");
			assessment.Hea3aOption3 = GetAvailableCredits("Hea3aOption3");
			assessment.Hea3aOption4 = GetAvailableCredits("Hea3aOption4");
			assessment.HeaTotal = GetAvailableCredits("HeaTotal");

			assessment.Was1 = GetAvailableCredits("Was1");
			assessment.Was1a = GetAvailableCredits("Was1a");
			assessment.Was1b = GetAvailableCredits("Was1b");
			assessment.Was1c = GetAvailableCredits("Was1c");
			assessment.Was1d = GetAvailableCredits("Was1d");
			assessment.Was2 = GetAvailableCredits("Was2");
			assessment.Was2a = GetAvailableCredits("Was2a");
			assessment.Was2aOption1 = GetAvailableCredits("Was2aOption1");
			assessment.Was2aOption2 = GetAvailableCredits("Was2aOption2");
			assessment.Was3 = GetAvailableCredits("Was3");
			assessment.Was3a = GetAvailableCredits("Was3a");
			assessment.WasTotal = GetAvailableCredits("WasTotal");

			assessment.Total = GetAvailableCredits("Total");

			#endregion

			// Used only to turn each DataRow into an Ecohomes object; the rows are read as stored
			// and are not rescored here.
			EcohomesDao dao = new EcohomesDao();
			// Accumulates one rating per row, using the survey rating where present and otherwise
			// the typical value, so it can be averaged after the loop.
			double totalSapRating = 0;

			#region Check that all properties are compliant with each option

			// Transport is judged by proportion rather than by any single zero, so dwellings are
			// counted per location type, and per option within each type.
			int totalMTBADwellings = 0;
			int totalNonMTBADwellings = 0;
			int totalTra1UrbanOption1Count = 0;
			int totalTra1UrbanOption2Count = 0;
			int totalTra1RuralOption1Count = 0;
			int totalTra1RuralOption2Count = 0;
			int totalTra1RuralOption3Count = 0;
			int totalTra1RuralOption4Count = 0;

			// The counts of dwellings with each zero-emission option, and with either one, later
			// become graded 1–3 credits.
			int totalPol1aOption1 = 0;
			int totalPol1aOption2 = 0;
			int totalPol1 = 0;
			
			for (int i = 0; i < EcohomesAssessments.Rows.Count; i++)
			{
				// DatarowToEcohomes needs the full set of assessment columns, which is why the
				// summary report passes its select-all table rather than the display table.
				Ecohomes current = dao.DatarowToEcohomes(EcohomesAssessments.Rows[i]);

				#region Corporate Management
				// Rule for every item in the regions below: a single dwelling with 0 clears the
				// group's credit. Example: three rows with Man1a of 1, 1 and 0 leave
				// assessment.Man1a at 0.
				if (current.Man1 == 0)
				{
					assessment.Man1 = 0;
				}
				if (current.Man1a == 0)
				{
					assessment.Man1a = 0;
				}
				if (current.Man1b == 0)
				{
					assessment.Man1b = 0;
				}
				if (current.Man1bOption1 == 0)
				{
					assessment.Man1bOption1 = 0;
				}
				if (current.Man1bOption2 == 0)
				{
					assessment.Man1bOption2 = 0;
				}
				if (current.Man2 == 0)
				{
					assessment.Man2 = 0;
				}
				if (current.Man2a == 0)
				{
					assessment.Man2a = 0;
				}
				if (current.Man2b == 0)
				{
					assessment.Man2b = 0;
				}
				if (current.Man3 == 0)
				{
					assessment.Man3 = 0;
				}
				if (current.Man3a == 0)
				{
					assessment.Man3a = 0;
				}
				if (current.Man3b == 0)
				{
					assessment.Man3b = 0;
				}
				if (current.Man4 == 0)
				{
					assessment.Man4 = 0;
				}
				if (current.Man4a == 0)
				{
					assessment.Man4a = 0;
				}
				if (current.Man4aOption1a == 0)
				{
					assessment.Man4aOption1a = 0;
				}
				if (current.Man4aOption1b == 0)
				{
					assessment.Man4aOption1b = 0;
				}
				if (current.Man4aOption2 == 0)
				{
					assessment.Man4aOption2 = 0;
				}
				#endregion

				#region Energy
				if (current.Ene1 == 0)
				{
					assessment.Ene1 = 0;
				}
				if (current.Ene1a == 0)
				{
					assessment.Ene1a = 0;
				}
				if (current.Ene1aOption1 == 0)
				{
					assessment.Ene1aOption1 = 0;
				}
				if (current.Ene1aOption2 == 0)
				{
					assessment.Ene1aOption2 = 0;
				}
				if (current.Ene1b == 0)
				{
					assessment.Ene1b = 0;
				}
				if (current.Ene1bOption1 == 0)
				{
					assessment.Ene1bOption1 = 0;
				}
				if (current.Ene1bOption2 == 0)
				{
					assessment.Ene1bOption2 = 0;
				}
				if (current.Ene1bOption3 == 0)
				{
					assessment.Ene1bOption3 = 0;
				}
				if (current.Ene1c == 0)
				{
					assessment.Ene1c = 0;
				}
				if (current.Ene1d == 0)
				{
					assessment.Ene1d = 0;
				}
				if (current.Ene1e == 0)
				{
					assessment.Ene1e = 0;
				}
				if (current.Ene1eOption1 == 0)
				{
					assessment.Ene1eOption1 = 0;
				}
				if (current.Ene1eOption2 == 0)
				{
					assessment.Ene1eOption2 = 0;
				}
				if (current.Ene1eOption3 == 0)
				{
					assessment.Ene1eOption3 = 0;
				}
				if (current.Ene1f == 0)
				{
					assessment.Ene1f = 0;
				}
				if (current.Ene2 == 0)
				{
					assessment.Ene2 = 0;
				}
				if (current.Ene2a == 0)
				{
					assessment.Ene2a = 0;
				}
				if (current.Ene2b == 0)
				{
					assessment.Ene2b = 0;
				}
				if (current.Ene2c == 0)
				{
					assessment.Ene2c = 0;
				}
				if (current.Ene2d == 0)
				{
					assessment.Ene2d = 0;
				}
				if (current.Ene3 == 0)
				{
					assessment.Ene3 = 0;
				}
				if (current.Ene3a == 0)
				{
					assessment.Ene3a = 0;
				}
				if (current.Ene3aOption1 == 0)
				{
					assessment.Ene3aOption1 = 0;
				}
				if (current.Ene3aOption2 == 0)
				{
					assessment.Ene3aOption2 = 0;
				}
				if (current.Ene3b == 0)
				{
					assessment.Ene3b = 0;
				}
				if (current.Ene4 == 0)
				{
					assessment.Ene4 = 0;
				}
				if (current.Ene4a == 0)
				{
					assessment.Ene4a = 0;
				}
				// Rows with no positive survey rating add their saved typical rating instead.
				// Example: rows at 70 and at typical 55 sum to 125, averaging 62.5, which the
				// conversion after the loop turns into 1.3 credits.
				if (current.Ene4CurrentRdSapValue > 0)
				{
					totalSapRating += current.Ene4CurrentRdSapValue;
				}
				else
				{
					totalSapRating += current.Ene4TypicalSapValue;
				}
				if (current.Ene5 == 0)
				{
					assessment.Ene5 = 0;
				}
				if (current.Ene5a == 0)
				{
					assessment.Ene5a = 0;
				}
				if (current.Ene6 == 0)
				{
					assessment.Ene6 = 0;
				}
				if (current.Ene6a == 0)
				{
					assessment.Ene6a = 0;
				}
				if (current.Ene6b == 0)
				{
					assessment.Ene6b = 0;
				}
				#endregion

				#region Transport
				// Every row counts toward exactly one of the two dwelling totals, and an option is
				// counted whenever its stored value is above 0, whatever that value is.
				if (current.Tra1IsRural)
				{
					totalMTBADwellings++;
					if (current.Tra1RuralOption1 > 0)
					{
						totalTra1RuralOption1Count++;
					}
					if (current.Tra1RuralOption2 > 0)
					{
						totalTra1RuralOption2Count++;
					}
					if (current.Tra1RuralOption3 > 0)
					{
						totalTra1RuralOption3Count++;
					}
					if (current.Tra1RuralOption4 > 0)
					{
						totalTra1RuralOption4Count++;
					}
				}
				else
				{
					totalNonMTBADwellings++;
					if (current.Tra1UrbanOption1 > 0)
					{
						totalTra1UrbanOption1Count++;
					}
					if (current.Tra1UrbanOption2 > 0)
					{
						totalTra1UrbanOption2Count++;
					}
				}
				#endregion

				#region Pollution
				// A dwelling with both options set adds only 1 to totalPol1, so the combined count
				// never exceeds the number of rows.
				if (current.Pol1aOption2 > 0 || current.Pol1aOption1 > 0)
				{
					totalPol1++;
				}
				if (current.Pol1aOption1 > 0)
				{
					totalPol1aOption1++;
				}
				if (current.Pol1aOption2 > 0)
				{
					totalPol1aOption2++;
				}
				#endregion

				#region Water
				// The water, health and waste regions use the same any-zero-clears rule as
				// management and energy.
				if (current.Wat1 == 0)
				{
					assessment.Wat1 = 0;
				}
				if (current.Wat1a == 0)
				{
					assessment.Wat1a = 0;
				}
				if (current.Wat1b == 0)
				{
					assessment.Wat1b = 0;
				}
				if (current.Wat1c == 0)
				{
					assessment.Wat1c = 0;
				}
				if (current.Wat1cOption1 == 0)
				{
					assessment.Wat1cOption1 = 0;
				}
				if (current.Wat1cOption2 == 0)
				{
					assessment.Wat1cOption2 = 0;
				}
				if (current.Wat1cOption3 == 0)
				{
					assessment.Wat1cOption3 = 0;
				}
				if (current.Wat1d == 0)
				{
					assessment.Wat1d = 0;
				}
				if (current.Wat1e == 0)
				{
					assessment.Wat1e = 0;
				}
				if (current.Wat1f == 0)
				{
					assessment.Wat1f = 0;
				}
				if (current.Wat1g == 0)
				{
					assessment.Wat1g = 0;
				}
				if (current.Wat1h == 0)
				{
					assessment.Wat1h = 0;
				}
				if (current.Wat1i == 0)
				{
					assessment.Wat1i = 0;
				}
				if (current.Wat2 == 0)
				{
					assessment.Wat2 = 0;
				}
				if (current.Wat2a == 0)
				{
					assessment.Wat2a = 0;
				}
				#endregion

				#region Health and Well Being
				if (current.Hea1 == 0)
				{
					assessment.Hea1 = 0;
				}
				if (current.Hea1a == 0)
				{
					assessment.Hea1a = 0;
				}
				if (current.Hea2 == 0)
				{
					assessment.Hea2 = 0;
				}
				if (current.Hea2a == 0)
				{
					assessment.Hea2a = 0;
				}
				if (current.Hea3 == 0)
				{
					assessment.Hea3 = 0;
				}
				if (current.Hea3a == 0)
				{
					assessment.Hea3a = 0;
				}
				if (current.Hea3aOption1 == 0)
				{
					assessment.Hea3aOption1 = 0;
				}
				if (current.Hea3aOption2 == 0)
				{
					assessment.Hea3aOption2 = 0;
				}
				if (current.Hea3aOption3 == 0)
				{
					assessment.Hea3aOption3 = 0;
				}
				if (current.Hea3aOption4 == 0)
				{
					assessment.Hea3aOption4 = 0;
				}
				#endregion

				#region Waste
				if (current.Was1 == 0)
				{
					assessment.Was1 = 0;
				}
				if (current.Was1a == 0)
				{
					assessment.Was1a = 0;
				}
				if (current.Was1b == 0)
				{
					assessment.Was1b = 0;
				}
				if (current.Was1c == 0)
				{
					assessment.Was1c = 0;
				}
				if (current.Was1d == 0)
				{
					assessment.Was1d = 0;
				}
				if (current.Was2 == 0)
				{
					assessment.Was2 = 0;
				}
				if (current.Was2a == 0)
				{
					assessment.Was2a = 0;
				}
				if (current.Was2aOption1 == 0)
				{
					assessment.Was2aOption1 = 0;
				}
				if (current.Was2aOption2 == 0)
				{
					assessment.Was2aOption2 = 0;
				}
				if (current.Was3 == 0)
				{
					assessment.Was3 = 0;
				}
				if (current.Was3a == 0)
				{
					assessment.Was3a = 0;
				}
				// WasTotal is cleared here too, but the final recalculation overwrites it from
				// Was1, Was2 and Was3.
				if (current.WasTotal == 0)
				{
					assessment.WasTotal = 0;
				}
				#endregion
			}

			#region Set Ene4
			// Convert average SAP Rating to Ene4a credits
			assessment.Ene4a = ConvertSapRatingToCredits(EcohomesAssessments.Rows.Count > 0 ? totalSapRating / EcohomesAssessments.Rows.Count : 0);
			// Ene4 and Ene4a survive the final recalculation because it runs with property
			// specifics ignored, which skips the Ene4 block.
			assessment.Ene4 = assessment.Ene4a;
			#endregion

			#region Set Tra1
			// Calculate Tra1 overall assessment score
			double totalMTADBRequired = totalNonMTBADwellings * 0.8;
			// Options 1 and 3 need at least 80% of the dwellings of their type. Example: 10 rural
			// dwellings need 8 with RuralOption1. Options 2 and 4 are compared with the full rural
			// count below, so every rural dwelling must have them.
			double totalMTBADRequired = totalMTBADwellings * 0.8;

			// Clearing an option here feeds the level tests that follow; an option that is not
			// cleared keeps the maximum set at the start (2 or 1).
			if (totalTra1UrbanOption1Count < totalMTADBRequired)
			{
				assessment.Tra1UrbanOption1 = 0;
			}
			if (totalTra1UrbanOption2Count < totalMTADBRequired)
			{
				assessment.Tra1UrbanOption2 = 0;
			}

			if (totalTra1RuralOption1Count < totalMTBADRequired)
			{
				assessment.Tra1RuralOption1 = 0;
			}
			if (totalTra1RuralOption3Count < totalMTBADRequired)
			{
				assessment.Tra1RuralOption3 = 0;
			}

			// With no rural dwellings, 0 < 0 is false, so the rural options keep their maxima and
			// the rural side scores 2.
			if (totalTra1RuralOption2Count < totalMTBADwellings)
			{
				assessment.Tra1RuralOption2 = 0;
			}

			if (totalTra1RuralOption4Count < totalMTBADwellings)
			{
				assessment.Tra1RuralOption4 = 0;
			}

			// Working values for each location type, built with the same option tests
			// CalculateEcohomesAssessment uses for a single dwelling.
			assessment.Tra1Urban = 0;
			assessment.Tra1Rural = 0;

			if (assessment.Tra1RuralOption1 == 2 || assessment.Tra1RuralOption2 == 2)
			{
				assessment.Tra1Rural = 2;
			}
			else if (assessment.Tra1RuralOption3 == 1 || assessment.Tra1RuralOption4 == 1)
			{
				assessment.Tra1Rural = 1;
			}

			if (assessment.Tra1UrbanOption1 == 2)
			{
				assessment.Tra1Urban = 2;
			}
			else if (assessment.Tra1UrbanOption2 == 1)
			{
				assessment.Tra1Urban = 1;
			}

			// The group gets the lower of the two sides. Example: urban 2 and rural 1 give Tra1 =
			// 1. Because a type with no dwellings keeps full credit, an all-urban group is scored
			// by its urban side alone.
			if (assessment.Tra1Urban > 1 && assessment.Tra1Rural > 1)
			{
				assessment.Tra1 = 2;
			}
			else if (assessment.Tra1Urban > 0 && assessment.Tra1Rural > 0)
			{
				assessment.Tra1 = 1;
			}
			else
			{
				assessment.Tra1 = 0;
			}
			#endregion

			#region Set Pol1
			// Calculate Pol1 overall assessment score
			double totalRequired = EcohomesAssessments.Rows.Count * 0.01;
			// Thresholds are 1%, 5% and 10% of all rows, with no rounding. Example: 40 rows need
			// 0.4, 2 and 4 dwellings, so 3 qualifying dwellings reach 2 credits. The tests run in
			// rising order and use >=, so each higher level overwrites the one before.
			double totalRequired2 = EcohomesAssessments.Rows.Count * 0.05;
			double totalRequired3 = EcohomesAssessments.Rows.Count * 0.1;

			// Reset to 0 so a count below 1% of the rows gives no credit, replacing the maximum of
			// 3 set at the start.
			assessment.Pol1aOption1 = 0;
			if (totalPol1aOption1 >= totalRequired)
			{
				assessment.Pol1aOption1 = 1;
			}
			if (totalPol1aOption1 >= totalRequired2)
			{
				assessment.Pol1aOption1 = 2;
			}
			if (totalPol1aOption1 >= totalRequired3)
			{
				assessment.Pol1aOption1 = 3;
			}

			assessment.Pol1aOption2 = 0;
			if (totalPol1aOption2 >= totalRequired)
			{
				assessment.Pol1aOption2 = 1;
			}
			if (totalPol1aOption2 >= totalRequired2)
			{
				assessment.Pol1aOption2 = 2;
			}
			if (totalPol1aOption2 >= totalRequired3)
			{
				assessment.Pol1aOption2 = 3;
			}

			// Pol1a is graded on the combined count of dwellings with either option, which is the
			// figure that reaches PolTotal.
			assessment.Pol1a = 0;
			if (totalPol1 >= totalRequired)
			{
				assessment.Pol1a = 1;
			}
			if (totalPol1 >= totalRequired2)
			{
				assessment.Pol1a = 2;
			}
			if (totalPol1 >= totalRequired3)
			{
				assessment.Pol1a = 3;
			}

			// Pol1 is set directly because the final call skips the pollution block and copies
			// Pol1 into PolTotal.
			assessment.Pol1 = assessment.Pol1a;
			#endregion

			#endregion

			// A null server is accepted because the true flag skips GetRdSap2005Rating, the only
			// use of server in that method.
			assessment = CalculateEcohomesAssessment(assessment, null, true);

			return assessment;
		}

		/// <summary>
		/// Rescores every row with live SAP lookups through one shared connection and returns the
		/// mean Total, so the result can differ from the Total values stored in the table.
		/// </summary>
		public double CalculateAverageEcohomesScore(DataTable EcohomesAssessments)
		{
			EcohomesDao dao = new EcohomesDao();
			double totalScore = 0;
			SQLServer server = Utilities.CreateSqlServer();
			for (int i = 0; i < EcohomesAssessments.Rows.Count; i++)
			{
				Ecohomes assessment = dao.DatarowToEcohomes(EcohomesAssessments.Rows[i]);
				// Rescoring uses the property-specific overload, so Ene4, Tra1 and Pol1 are
				// recomputed from each row's options and the current survey rating.
				assessment = CalculateEcohomesAssessment(assessment, server);
				totalScore = totalScore + assessment.Total;
			}
			return (totalScore / EcohomesAssessments.Rows.Count);
		}

		/// <summary>
		/// Maps a SAP rating to Ene4 credits through one-point bands. Below 50 gives 0 and 100 or
		/// more gives 5. Each band is closed at its lower bound, so 72.0 and 72.99 both give 2.2. A
		/// negative value returns 0 from the first test.
		/// </summary>
		public double ConvertSapRatingToCredits(double SapRating)
		{
			if (SapRating < 50.0)
			{
				return 0.0;
			}
			if (SapRating >= 50.0 && SapRating < 51.0)
			{
				return 0.1;
			}
			if (SapRating >= 51.0 && SapRating < 52.0)
			{
				return 0.2;
			}
			if (SapRating >= 52.0 && SapRating < 53.0)
			{
				return 0.3;
			}
			if (SapRating >= 53.0 && SapRating < 54.0)
			{
				return 0.4;
			}
			if (SapRating >= 54.0 && SapRating < 55.0)
			{
				return 0.5;
			}
			if (SapRating >= 55.0 && SapRating < 56.0)
			{
				return 0.6;
			}
			if (SapRating >= 56.0 && SapRating < 57.0)
			{
				return 0.7;
			}
			if (SapRating >= 57.0 && SapRating < 58.0)
			{
				return 0.8;
			}
			if (SapRating >= 58.0 && SapRating < 59.0)
			{
				return 0.9;
			}
			if (SapRating >= 59.0 && SapRating < 60.0)
			{
				return 1.0;
			}
			if (SapRating >= 60.0 && SapRating < 61.0)
			{
				return 1.1;
			}
			if (SapRating >= 61.0 && SapRating < 62.0)
			{
				return 1.2;
			}
			if (SapRating >= 62.0 && SapRating < 63.0)
			{
				return 1.3;
			}
			if (SapRating >= 63.0 && SapRating < 64.0)
			{
				return 1.4;
			}
			if (SapRating >= 64.0 && SapRating < 65.0)
			{
				return 1.5;
			}
			if (SapRating >= 65.0 && SapRating < 66.0)
			{
				return 1.6;
			}
			if (SapRating >= 66.0 && SapRating < 67.0)
			{
				return 1.7;
			}
			if (SapRating >= 67.0 && SapRating < 68.0)
			{
				return 1.7;
			}
			if (SapRating >= 68.0 && SapRating < 69.0)
			{
				return 1.8;
			}
			if (SapRating >= 69.0 && SapRating < 70.0)
			{
				return 1.9;
			}
			if (SapRating >= 70.0 && SapRating < 71.0)
			{
				return 2.0;
			}
			if (SapRating >= 71.0 && SapRating < 72.0)
			{
				return 2.1;
			}
			if (SapRating >= 72.0 && SapRating < 73.0)
			{
				return 2.2;
			}
			if (SapRating >= 73.0 && SapRating < 74.0)
			{
				return 2.3;
			}
			if (SapRating >= 74.0 && SapRating < 75.0)
			{
				return 2.4;
			}
			if (SapRating >= 75.0 && SapRating < 76.0)
			{
				return 2.5;
			}
			if (SapRating >= 76.0 && SapRating < 77.0)
			{
				return 2.6;
			}
			if (SapRating >= 77.0 && SapRating < 78.0)
			{
				return 2.7;
			}
			if (SapRating >= 78.0 && SapRating < 79.0)
			{
				return 2.8;
			}
			if (SapRating >= 79.0 && SapRating < 80.0)
			{
				return 2.9;
			}
			if (SapRating >= 80.0 && SapRating < 81.0)
			{
				return 3.0;
			}
			if (SapRating >= 81.0 && SapRating < 82.0)
			{
				return 3.1;
			}
			if (SapRating >= 82.0 && SapRating < 83.0)
			{
				return 3.2;
			}
			if (SapRating >= 83.0 && SapRating < 84.0)
			{
				return 3.3;
			}
			if (SapRating >= 84.0 && SapRating < 85.0)
			{
				return 3.4;
			}
			if (SapRating >= 85.0 && SapRating < 86.0)
			{
				return 3.5;
			}
			if (SapRating >= 86.0 && SapRating < 87.0)
			{
				return 3.6;
			}
			if (SapRating >= 87.0 && SapRating < 88.0)
			{
				return 3.7;
			}
			if (SapRating >= 88.0 && SapRating < 89.0)
			{
				return 3.8;
			}
			if (SapRating >= 89.0 && SapRating < 90.0)
			{
				return 3.9;
			}
			if (SapRating >= 90.0 && SapRating < 91.0)
			{
				return 4.0;
			}
			if (SapRating >= 91.0 && SapRating < 92.0)
			{
				return 4.1;
			}
			if (SapRating >= 92.0 && SapRating < 93.0)
			{
				return 4.2;
			}
			if (SapRating >= 93.0 && SapRating < 94.0)
			{
				return 4.3;
			}
			if (SapRating >= 94.0 && SapRating < 95.0)
			{
				return 4.4;
			}
			if (SapRating >= 95.0 && SapRating < 96.0)
			{
				return 4.5;
			}
			if (SapRating >= 96.0 && SapRating < 97.0)
			{
				return 4.6;
			}
			if (SapRating >= 97.0 && SapRating < 98.0)
			{
				return 4.7;
			}
			if (SapRating >= 98.0 && SapRating < 99.0)
			{
				return 4.8;
			}
			if (SapRating >= 99.0 && SapRating < 100.0)
			{
				return 4.9;
			}
			if (SapRating >= 100.0)
			{
				return 5.0;
			}

			// Every real number, including an infinite one, matches one of the tests above, so
			// only NaN fails them all and reaches this exception.
			throw new Exception("Unable to convert SAP Rating into Ecohomes Credits.");
		}

		/// <summary>
		/// Reads the current SAP rating from the survey table for one property. A missing row gives
		/// 0, which CalculateEcohomesAssessment treats as no rating. Failures from the query or the
		/// conversion are rethrown with this message and the original as inner exception.
		/// </summary>
		public double GetRdSap2005Rating(int PropertyCode, SQLServer server)
		{
			string query = "select [Current_SAPrating] from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [PropertyCode]='" + PropertyCode + "'";
			try
			{
				DataRow result = server.GetDataRow(query);
				// A null row is the no-survey case, so callers can fall back to the typical rating
				// instead of failing.
				if (result == null)
				{
					return 0;
				}
				return ConvertAdapter.ToDouble(result["Current_SAPrating"]);
			}
			catch (Exception ex)
			{
				throw new Exception("Unable to Retrieve SAP Rating for Ecohomes Assessment.", ex);
			}
		}

		/// <summary>
		/// Returns a fixed typical rating for each age-band label. Matching is exact string
		/// comparison, so any label not listed here, as well as "Unknown", returns 0, which
		/// ConvertSapRatingToCredits turns into 0 credits. Several bands share a value, for example
		/// 1981 to 2002 all give 63.
		/// </summary>
		public double GetTypicalSapRating(string AgeBand)
		{
			switch (AgeBand)
			{
				case "Pre 1919":
					return 41;
				case "1919 - 1944":
					return 46;
				case "1945 - 1964":
					return 48;
				case "1965 - 1973":
				case "1974 - 1980":
					return 55;
				case "1981 - 1989":
				case "1990 - 1993":
				case "1994 - 2002":
					return 63;
				case "Post 2002":
					return 80;
				case "Unknown":
					break;
			}

			return 0;
		}

		/// <summary>
		/// Applies one maintenance rates record to a list of properties. For each flag set on the
		/// record, the matching field of each property's saved assessment is set to that field's
		/// maximum, then the assessment is rescored and saved. Fields whose flags are clear are
		/// left unchanged, so this only ever sets fields to their maximum and never clears them. A
		/// missing rates record ends the method, and properties with no saved assessment are
		/// skipped.
		/// </summary>
		public void UpdateFromMaintenanceLink(int RatesDataCode,
											  ArrayList PropertyCodes,
											  SQLServer server)
		{
			EcohomesDao ecohomesDao = new EcohomesDao();
			RatesDao ratesDao = new RatesDao();

			RatesData ratesData = ratesDao.SelectRatesData(RatesDataCode,
														   server);

			if (ratesData == null)
			{
				return;
			}

			for (int i = 0; i < PropertyCodes.Count; i++)
			{
				// The explicit cast unboxes each list element, so PropertyCodes must hold boxed
				// ints; any other element type throws InvalidCastException.
				Ecohomes ecohomes = ecohomesDao.SelectEcohomes((int)PropertyCodes[i], server);
				if (ecohomes != null)
				{
					#region Corporate Management

					// The value written is the option's own credit value from GetAvailableCredits,
					// which is what CalculateEcohomesAssessment tests for, so a written option
					// counts toward its item.
					if (ratesData.Man4aOption1a)
					{
						ecohomes.SetValueByFieldName("Man4aOption1a", GetAvailableCredits("Man4aOption1a"));
					}
					if (ratesData.Man4aOption1b)
					{
						ecohomes.SetValueByFieldName("Man4aOption1b", GetAvailableCredits("Man4aOption1b"));
					}

					#endregion Corporate Management

					#region Energy

					// Energy items with options (Ene1a, Ene1b, Ene1e, Ene3a) are set through those
					// options, and items without options (Ene1c, Ene1d, Ene1f, Ene2a–d, Ene5a,
					// Ene6a–b) are set directly.
					if (ratesData.Ene1aOption1)
					{
						ecohomes.SetValueByFieldName("Ene1aOption1", GetAvailableCredits("Ene1aOption1"));
					}
					if (ratesData.Ene1aOption2)
					{
						ecohomes.SetValueByFieldName("Ene1aOption2", GetAvailableCredits("Ene1aOption2"));
					}

					if (ratesData.Ene1bOption1)
					{
						ecohomes.SetValueByFieldName("Ene1bOption1", GetAvailableCredits("Ene1bOption1"));
					}
					if (ratesData.Ene1bOption2)
					{
						ecohomes.SetValueByFieldName("Ene1bOption2", GetAvailableCredits("Ene1bOption2"));
					}
					if (ratesData.Ene1bOption3)
					{
						ecohomes.SetValueByFieldName("Ene1bOption3", GetAvailableCredits("Ene1bOption3"));
					}

					if (ratesData.Ene1c)
					{
						ecohomes.SetValueByFieldName("Ene1c", GetAvailableCredits("Ene1c"));
					}

					if (ratesData.Ene1d)
					{
						ecohomes.SetValueByFieldName("Ene1d", GetAvailableCredits("Ene1d"));
					}

					if (ratesData.Ene1eOption1)
					{
						ecohomes.SetValueByFieldName("Ene1eOption1", GetAvailableCredits("Ene1eOption1"));
					}
					if (ratesData.Ene1eOption2)
					{
						ecohomes.SetValueByFieldName("Ene1eOption2", GetAvailableCredits("Ene1eOption2"));
					}
					if (ratesData.Ene1eOption3)
					{
						ecohomes.SetValueByFieldName("Ene1eOption3", GetAvailableCredits("Ene1eOption3"));
					}

					if (ratesData.Ene1f)
					{
						ecohomes.SetValueByFieldName("Ene1f", GetAvailableCredits("Ene1f"));
					}

					if (ratesData.Ene2a)
					{
						ecohomes.SetValueByFieldName("Ene2a", GetAvailableCredits("Ene2a"));
					}
					if (ratesData.Ene2b)
					{
						ecohomes.SetValueByFieldName("Ene2b", GetAvailableCredits("Ene2b"));
					}
					if (ratesData.Ene2c)
					{
						ecohomes.SetValueByFieldName("Ene2c", GetAvailableCredits("Ene2c"));
					}
					if (ratesData.Ene2d)
					{
						ecohomes.SetValueByFieldName("Ene2d", GetAvailableCredits("Ene2d"));
					}

					if (ratesData.Ene3aOption1)
					{
						ecohomes.SetValueByFieldName("Ene3aOption1", GetAvailableCredits("Ene3aOption1"));
					}
					if (ratesData.Ene3aOption2)
					{
						ecohomes.SetValueByFieldName("Ene3aOption2", GetAvailableCredits("Ene3aOption2"));
					}

					if (ratesData.Ene5a)
					{
						ecohomes.SetValueByFieldName("Ene5a", GetAvailableCredits("Ene5a"));
					}

					if (ratesData.Ene6a)
					{
						ecohomes.SetValueByFieldName("Ene6a", GetAvailableCredits("Ene6a"));
					}
					if (ratesData.Ene6b)
					{
						ecohomes.SetValueByFieldName("Ene6b", GetAvailableCredits("Ene6b"));
					}

					#endregion Energy

					#region Pollution

					// Only Pol1aOption1 can be set from a rates record; it is written as 3, which
					// earns the single-dwelling Pol1 credit.
					if (ratesData.Pol1aOption1)
					{
						ecohomes.SetValueByFieldName("Pol1aOption1", GetAvailableCredits("Pol1aOption1"));
					}

					#endregion Pollution

					#region Water

					if (ratesData.Wat1a)
					{
						ecohomes.SetValueByFieldName("Wat1a", GetAvailableCredits("Wat1a"));
					}

					if (ratesData.Wat1b)
					{
						ecohomes.SetValueByFieldName("Wat1b", GetAvailableCredits("Wat1b"));
					}

					if (ratesData.Wat1cOption1)
					{
						ecohomes.SetValueByFieldName("Wat1cOption1", GetAvailableCredits("Wat1cOption1"));
					}
					if (ratesData.Wat1cOption2)
					{
						ecohomes.SetValueByFieldName("Wat1cOption2", GetAvailableCredits("Wat1cOption2"));
					}
					if (ratesData.Wat1cOption3)
					{
						ecohomes.SetValueByFieldName("Wat1cOption3", GetAvailableCredits("Wat1cOption3"));
					}

					if (ratesData.Wat1d)
					{
						ecohomes.SetValueByFieldName("Wat1d", GetAvailableCredits("Wat1d"));
					}

					if (ratesData.Wat1e)
					{
						ecohomes.SetValueByFieldName("Wat1e", GetAvailableCredits("Wat1e"));
					}

					if (ratesData.Wat1f)
					{
						ecohomes.SetValueByFieldName("Wat1f", GetAvailableCredits("Wat1f"));
					}

					if (ratesData.Wat1g)
					{
						ecohomes.SetValueByFieldName("Wat1g", GetAvailableCredits("Wat1g"));
					}

					if (ratesData.Wat1h)
					{
						ecohomes.SetValueByFieldName("Wat1h", GetAvailableCredits("Wat1h"));
					}

					if (ratesData.Wat1i)
					{
						ecohomes.SetValueByFieldName("Wat1i", GetAvailableCredits("Wat1i"));
					}

					if (ratesData.Wat2a)
					{
						ecohomes.SetValueByFieldName("Wat2a", GetAvailableCredits("Wat2a"));
					}

					#endregion Water

					#region Health and Well Being

					if (ratesData.Hea1a)
					{
						ecohomes.SetValueByFieldName("Hea1a", GetAvailableCredits("Hea1a"));
					}

					if (ratesData.Hea2a)
					{
						ecohomes.SetValueByFieldName("Hea2a", GetAvailableCredits("Hea2a"));
					}

					if (ratesData.Hea3aOption1)
					{
						ecohomes.SetValueByFieldName("Hea3aOption1", GetAvailableCredits("Hea3aOption1"));
					}
					if (ratesData.Hea3aOption2)
					{
						ecohomes.SetValueByFieldName("Hea3aOption2", GetAvailableCredits("Hea3aOption2"));
					}
					if (ratesData.Hea3aOption3)
					{
						ecohomes.SetValueByFieldName("Hea3aOption3", GetAvailableCredits("Hea3aOption3"));
					}
					if (ratesData.Hea3aOption4)
					{
						ecohomes.SetValueByFieldName("Hea3aOption4", GetAvailableCredits("Hea3aOption4"));
					}

					#endregion Health and Well Being

					// Rescoring before saving keeps derived items and totals in step with the
					// fields just written, and also refreshes Ene4, Tra1 and Pol1 for the
					// property.
					ecohomes = CalculateEcohomesAssessment(ecohomes, server);
					ecohomesDao.UpdateEcohomes(ecohomes, server);
				}
			}
		}

		/// <summary>
		/// Gives the maximum credits for a field. Each section total equals the sum of its items'
		/// maxima, for example EneTotal 20 = 6+4+2+5+1+2, and Total 57 is the sum of the section
		/// totals. Option maxima are the values the scoring tests expect, such as 2 for
		/// Tra1RuralOption1 and 6 for Was2aOption2. Any name not listed, including non-score fields
		/// such as Tra1IsRural, throws.
		/// </summary>
		public short GetAvailableCredits(string EcohomesFieldname)
		{
			switch (EcohomesFieldname)
			{
				#region Corporate Management

				case "Man1":
				{
					return 2;
				}
				case "Man1a":
				{
					return 1;
				}
				case "Man1b":
				{
					return 1;
				}
				case "Man1bOption1":
				{
					return 1;
				}
				case "Man1bOption2":
				{
					return 1;
				}
				case "Man2":
				{
					return 2;
				}
				case "Man2a":
				{
					return 1;
				}
				case "Man2b":
				{
					return 1;
				}
				case "Man3":
				{
					return 2;
				}
				case "Man3a":
				{
					return 1;
				}
				case "Man3b":
				{
					return 1;
				}
				case "Man4":
				{
					return 2;
				}
				case "Man4a":
				{
					return 2;
				}
				case "Man4aOption1a":
				{
					return 1;
				}
				case "Man4aOption1b":
				{
					return 1;
				}
				case "Man4aOption2":
				{
					return 1;
				}
				case "ManTotal":
				{
					return 8;
				}

				#endregion Corporate Management

				#region Energy

				case "Ene1":
				{
					return 6;
				}
				case "Ene1a":
				{
					return 1;
				}
				case "Ene1aOption1":
				{
					return 1;
				}
				case "Ene1aOption2":
				{
					return 1;
				}
				case "Ene1b":
				{
					return 1;
				}
				case "Ene1bOption1":
				{
					return 1;
				}
				case "Ene1bOption2":
				{
					return 1;
				}
				case "Ene1bOption3":
				{
					return 1;
				}
				case "Ene1c":
				{
					return 1;
				}
				case "Ene1d":
				{
					return 1;
				}
				case "Ene1e":
				{
					return 1;
				}
				case "Ene1eOption1":
				{
					return 1;
				}
				case "Ene1eOption2":
				{
					return 1;
				}
				case "Ene1eOption3":
				{
					return 1;
				}
				case "Ene1f":
				{
					return 1;
				}
				case "Ene2":
				{
					return 4;
				}
				case "Ene2a":
				{
					return 1;
				}
				case "Ene2b":
				{
					return 1;
				}
				case "Ene2c":
				{
					return 1;
				}
				case "Ene2d":
				{
					return 1;
				}
				case "Ene3":
				{
					return 2;
				}
				case "Ene3a":
				{
					return 1;
				}
				case "Ene3aOption1":
				{
					return 1;
				}
				case "Ene3aOption2":
				{
					return 1;
				}
				case "Ene3b":
				{
					return 1;
				}
				// Ene4 and Ene4a allow 5, the highest value ConvertSapRatingToCredits returns
				// (ratings of 100 or more).
				case "Ene4":
				{
					return 5;
				}
				case "Ene4a":
				{
					return 5;
				}
				case "Ene4aOption1":
				{
					return 5;
				}
				case "Ene4aOption2":
				{
					return 3;
				}
				case "Ene5":
				{
					return 1;
				}
				case "Ene5a":
				{
					return 1;
				}
				case "Ene6":
				{
					return 2;
				}
				case "Ene6a":
				{
					return 1;
				}
				case "Ene6b":
				{
					return 1;
				}
				case "EneTotal":
				{
					return 20;
				}

				#endregion Energy

				#region Transport

				case "Tra1":
				{
					return 2;
				}
				case "Tra1UrbanOption1":
				{
					return 2;
				}
				case "Tra1UrbanOption2":
				{
					return 1;
				}
				case "Tra1RuralOption1":
				{
					return 2;
				}
				case "Tra1RuralOption2":
				{
					return 2;
				}
				case "Tra1RuralOption3":
				{
					return 1;
				}
				case "Tra1RuralOption4":
				{
					return 1;
				}
				case "TraTotal":
				{
					return 2;
				}

				#endregion Transport

				#region Pollution

				case "Pol1":
				{
					return 3;
				}
				case "Pol1a":
				{
					return 3;
				}
				case "Pol1aOption1":
				{
					return 3;
				}
				case "Pol1aOption2":
				{
					return 3;
				}
				case "PolTotal":
				{
					return 3;
				}

				#endregion Pollution

				#region Water

				case "Wat1":
				{
					return 9;
				}
				case "Wat1a":
				{
					return 1;
				}
				case "Wat1b":
				{
					return 1;
				}
				case "Wat1c":
				{
					return 1;
				}
				case "Wat1cOption1":
				{
					return 1;
				}
				case "Wat1cOption2":
				{
					return 1;
				}
				case "Wat1cOption3":
				{
					return 1;
				}
				case "Wat1d":
				{
					return 1;
				}
				case "Wat1e":
				{
					return 1;
				}
				case "Wat1f":
				{
					return 1;
				}
				case "Wat1g":
				{
					return 1;
				}
				case "Wat1h":
				{
					return 1;
				}
				case "Wat1i":
				{
					return 1;
				}
				case "Wat2":
				{
					return 1;
				}
				case "Wat2a":
				{
					return 1;
				}
				case "WatTotal":
				{
					return 10;
				}

				#endregion Water

				#region Health and Well Being

				case "Hea1":
				{
					return 1;
				}
				case "Hea1a":
				{
					return 1;
				}
				case "Hea2":
				{
					return 1;
				}
				case "Hea2a":
				{
					return 1;
				}
				case "Hea3":
				{
					return 1;
				}
				case "Hea3a":
				{
					return 1;
				}
				case "Hea3aOption1":
				{
					return 1;
				}
				case "Hea3aOption2":
				{
					return 1;
				}
				case "Hea3aOption3":
				{
					return 1;
				}
				case "Hea3aOption4":
				{
					return 1;
				}
				case "HeaTotal":
				{
					return 3;
				}

				#endregion Health and Well Being

				#region Waste

				case "Was1":
				{
					return 4;
				}
				case "Was1a":
				{
					return 1;
				}
				case "Was1b":
				{
					return 1;
				}
				case "Was1c":
				{
					return 1;
				}
				case "Was1d":
				{
					return 1;
				}
				case "Was2":
				{
					return 6;
				}
				case "Was2a":
				{
					return 6;
				}
				case "Was2aOption1":
				{
					return 2;
				}
				case "Was2aOption2":
				{
					return 6;
				}
				case "Was3":
				{
					return 1;
				}
				case "Was3a":
				{
					return 1;
				}
				case "WasTotal":
				{
					return 11;
				}

				#endregion Waste

				#region Overall

				case "Total":
				{
					return 57;
				}

				#endregion Overall

				default:
				{
					throw new Exception("Ecohomes field name was not recognised.");
				}
			}
		}

		/// <summary>
		/// Gives a display label for a field or column name. An unlisted name comes back unchanged,
		/// which GetFieldNames relies on to tell described fields from the rest, and which lets
		/// column aliases such as "UPRN" or "Archive Date" pass through as their own headers.
		/// </summary>
		public string GetHumanDescription(string EcohomesFieldname)
		{
			switch (EcohomesFieldname)
			{
				#region General

				case "SiteReference":
				{
					return "Site Reference";
				}
				case "HouseType":
				{
					return "Property Type";
				}
				case "AgeBand":
				{
					return "Age Band";
				}
				case "Comments":
				{
					return "Comments";
				}
				case "AssessmentDate":
				{
					return "Assessment Date";
				}
				case "LastUpdatedDate":
				{
					return "Last Updated";
				}

				#endregion General


				#region Corporate Management

				case "Man1":
				{
					return "Man1 - Energy Policy";
				}
				case "Man1a":
				{
					return "Policy Endorsed by Management";
				}
				case "Man1b":
				{
					return "Commitment to CHP / Renewables";
				}
				case "Man1bOption1":
				{
					return "Feasibility Study for Renewables Carried Out";
				}
				case "Man1bOption2":
				{
					return "Feasibility Study for CHP Carried Out";
				}
				case "Man2":
				{
					return "Man2 - Energy Efficiency Advice";
				}
				case "Man2a":
				{
					return "Verbal and Written Advice on Efficient Use of Heating System";
				}
				case "Man2b":
				{
					return "Written Advice on Energy Efficiency Measures and Purchasing Efficient Appliances";
				}
				case "Man3":
				{
					return "Man3 - Environmental Policy";
				}
				case "Man3a":
				{
					return "Environmental Policy Published and Endorsed by Management";
				}
				case "Man3b":
				{
					return "Environmentally Related Maintenance Policy in Place";
				}
				case "Man4":
				{
					return "Man4 - Energy Labelled Appliances";
				}
				case "Man4a":
				{
					return "Encourage Purchase of Energy Efficient Appliances";
				}
				case "Man4aOption1a":
				{
					return "Fridges, Freezers and Fridge-Freezers have an  A+ Rating";
				}
				case "Man4aOption1b":
				{
					return "Washing Machines and Dishwashers have an A Rating, Washer dryers and Tumble dryers have a B Rating";
				}
				case "Man4aOption2":
				{
					return "Appliances are Not Provided but Advice is given on Purchasing Energy Efficient Appliances (as in Man2)";
				}
				case "ManTotal":
				{
					return "Total Corporate Management Credits";
				}

				#endregion Corporate Management

				#region Energy

				case "Ene1":
				{
					return "Ene1 - Fabric Energy Loss";
				}
				case "Ene1a":
				{
					return "Roof Insulation";
				}
				case "Ene1aOption1":
				{
					return "250mm or more Loft Insulation Between and Over Joists";
				}
				case "Ene1aOption2":
				{
					return "Roof Insulation Between Rafters (compliant with 2006 building regs)";
				}
				case "Ene1b":
				{
					return "Wall Insulation";
				}
				case "Ene1bOption1":
				{
					return "Cavity Wall with Full Insulation";
				}
				case "Ene1bOption2":
				{
					return "Solid Wall with External Insulation (compliant with 2002 building regs)";
				}
				case "Ene1bOption3":
				{
					return "Solid Wall with Internal Dry Lining (compliant with 2002 building regs)";
				}
				case "Ene1c":
				{
					return "Floor Insulation (compliant with 2002 building regs)";
				}
				case "Ene1d":
				{
					return "Windows and Doors Adequately Draught-Proofed";
				}
				case "Ene1e":
				{
					return "Glazing";
				}
				case "Ene1eOption1":
				{
					return "Single-glazed with full Draught-Proofing and Secondary Glazing";
				}
				case "Ene1eOption2":
				{
					return "Full Double-Glazing with Seals Complete and Intact";
				}
				case "Ene1eOption3":
				{
					return "Full Triple-Glazing with Seals Complete and Intact";
				}
				case "Ene1f":
				{
					return "Enclosed Front Porch";
				}
				case "Ene2":
				{
					return "Ene2 - Energy Efficient Fittings";
				}
				case "Ene2a":
				{
					return "Condensing Boiler Provided";
				}
				case "Ene2b":
				{
					return "Boiler is 'A' Rated under the EU labelling scheme";
				}
				case "Ene2c":
				{
					return "Low energy Light Fittings in the Kitchen, Hall and Living Room";
				}
				case "Ene2d":
				{
					return "Low energy Light Fittings in All Rooms";
				}
				case "Ene3":
				{
					return "Ene3 - Heating System Controls";
				}
				case "Ene3a":
				{
					return "Controls to Ensure that the Heating System Operates Efficiently";
				}
				case "Ene3aOption1":
				{
					return "Wet System with Controls that Ensure Efficiency";
				}
				case "Ene3aOption2":
				{
					return "Electric Storage Radiators with Auto Charge and Fan Assist";
				}
				case "Ene3b":
				{
					return "Advice given on how to Operate the Actual Heating Controls in the Property";
				}
				case "Ene4":
				{
					return "Ene4 - SAP Rating";
				}
				case "Ene4a":
				{
					return "RdSAP / Typical Energy Efficiency Rating";
				}
				case "Ene4aOption1":
				{
					return "RdSAP Energy Efficiency Rating";
				}
				case "Ene4aOption2":
				{
					return "Typical Rating According to Age Band (Table 5)";
				}
				case "Ene5":
				{
					return "Ene5 - Drying Space";
				}
				case "Ene5a":
				{
					return "Space for Drying Clothes in a Secure Environment";
				}
				case "Ene6":
				{
					return "Ene6 - External Lighting";
				}
				case "Ene6a":
				{
					return "Specifically designed to accommodate only Compact Fluorescent Lamps, Luminaires or Strip Lights ";
				}
				case "Ene6b":
				{
					return "Security and Safety Light Fittings designed for Energy Efficiency and Adequately Controlled";
				}
				case "EneTotal":
				{
					return "Total Energy Credits";
				}

				#endregion Energy

				#region Transport

				case "Tra1":
				{
					return "Tra1 - Access to Transport";
				}
				case "Tra1IsRural":
				{
					return "In a Rural Location";
				}
				case "Tra1UrbanOption1":
				{
					return "Within 500m of a 15min Peak and Half hourly Off-Peak Service";
				}
				case "Tra1UrbanOption2":
				{
					return "Within 1000m of a 30min Peak and Hourly Off-Peak Service";
				}
				case "Tra1RuralOption1":
				{
					return "Within 500m of an Hourly Service";
				}
				case "Tra1RuralOption2":
				{
					return "A Community Bus Service is in place";
				}
				case "Tra1RuralOption3":
				{
					return "Within 1000m of an Hourly Service";
				}
				case "Tra1RuralOption4":
				{
					return "Authority has tried to Arrange a Transport System where None Exists";
				}
				case "TraTotal":
				{
					return "Total Transport Credits";
				}

				#endregion Transport

				#region Pollution

				case "Pol1":
				{
					return "Pol1 - Zero Emission Energy Source";
				}
				case "Pol1a":
				{
					return "Property Supplied by a Zero Emission Energy Source";
				}
				case "Pol1aOption1":
				{
					return "Supplied by Renewable Energy Generation Source(s)";
				}
				case "Pol1aOption2":
				{
					return "Owned by an Energy Services Company that supplies tenants with Energy Generated only from Renewable Source(s)";
				}
				case "PolTotal":
				{
					return "Total Pollution Credits";
				}

				#endregion Pollution

				#region Water

				case "Wat1":
				{
					return "Wat1 - Internal Water Use";
				}
				case "Wat1a":
				{
					return "Toilet Flush no more than 6 Litres";
				}
				case "Wat1b":
				{
					return "Composting Toilets";
				}
				case "Wat1c":
				{
					return "Taps are Efficient";
				}
				case "Wat1cOption1":
				{
					return "Taps have Flow Regulators";
				}
				case "Wat1cOption2":
				{
					return "Aerating Taps";
				}
				case "Wat1cOption3":
				{
					return "Auto Shut off Taps";
				}
				case "Wat1d":
				{
					return "Shower Flow Rate no more than 9 litres/min";
				}
				case "Wat1e":
				{
					return "Standard or Small Bath";
				}
				case "Wat1f":
				{
					return "'Best Practice' Washing Machine";
				}
				case "Wat1g":
				{
					return "'Best Practice' Dishwasher";
				}
				case "Wat1h":
				{
					return "Grey Water Recycling";
				}
				case "Wat1i":
				{
					return "Mains Water Meter";
				}
				case "Wat2":
				{
					return "Wat2 - External Water Use";
				}
				case "Wat2a":
				{
					return "System to Collect Rain Water for use in Watering Gardens and Landscaped Areas";
				}
				case "WatTotal":
				{
					return "Total Water Credits";
				}

				#endregion Water

				#region Health and Well Being

				case "Hea1":
				{
					return "Hea1 - External Private Space";
				}
				case "Hea1a":
				{
					return "Outside Space that is at least Partially Private";
				}
				case "Hea2":
				{
					return "Hea2 - Internal Private Space";
				}
				case "Hea2a":
				{
					return "Space for Occupants to set up a Home Office, or have Access to Internet and Email in a Quiet Area.";
				}
				case "Hea3":
				{
					return "Hea3 - Controlled Ventilation";
				}
				case "Hea3a":
				{
					return "Adequate, Controllable Ventilation is in place";
				}
				case "Hea3aOption1":
				{
					return "Trickle Vents to All Windows";
				}
				case "Hea3aOption2":
				{
					return "Passive Stack Ventilation to Kitchen, Bathroom and any Utility Area";
				}
				case "Hea3aOption3":
				{
					return "Mechanical Ventilation to Kitchen, Bathroom and any Utility Area";
				}
				case "Hea3aOption4":
				{
					return "Positive Ventilation";
				}
				case "HeaTotal":
				{
					return "Total Health and Well Being Credits";
				}

				#endregion Health and Well Being

				#region Waste

				case "Was1":
				{
					return "Was1 - Reduction of Maintenance Waste";
				}
				case "Was1a":
				{
					return "Recycle Timber, Bricks/Blocks and Tiles";
				}
				case "Was1b":
				{
					return "Recycle Glass";
				}
				case "Was1c":
				{
					return "Recycle Baths and Ceramic Bathroom Furniture";
				}
				case "Was1d":
				{
					return "Recycle Copper, Cast Iron and Lead";
				}
				case "Was2":
				{
					return "Was2 - Domestic Recycling Facilities";
				}
				case "Was2a":
				{
					return "Recyclable Waste Collection";
				}
				case "Was2aOption1":
				{
					return "Bins or Bags are Supplied to Households for the separate collection of Recyclable Waste";
				}
				case "Was2aOption2":
				{
					// The embedded CRLF pairs make the label span several lines when it is shown
					// in a cell or control.
					return "Bins or Bags are Supplied to Households for the separate collection of Recyclable Waste\r\n\r\nAND\r\n\r\nThere is a Private or Local Authority collection service for Recyclable Waste";
				}
				case "Was3":
				{
					return "Was3 - Safe Disposal of Appliances which Contain Ozone Depleting Substances";
				}
				case "Was3a":
				{
					return "A system is in place for the Collection and Safe Disposal of old Fridges and Freezers\r\n\r\nAND\r\n\r\nAll residents have receive the DEFRA Information Leaflet on how to dispose of old Fridges";
				}
				case "WasTotal":
				{
					return "Total Waste Credits";
				}
				case "Total":
				{
					return "Total Credits";
				}

				#endregion Waste

				default:
				{
					return EcohomesFieldname;
				}
			}
		}

		/// <summary>
		/// Lists the Ecohomes fields that have a description, as FormToolsDataTracking items
		/// pairing field name and label.
		/// </summary>
		public ArrayList GetFieldNames()
		{
			ArrayList fields = new ArrayList();

			// GetFields with no binding flags returns public fields only, so Ecohomes properties
			// or non-public members would not be listed.
			FieldInfo[] ecohomesMembers = new Ecohomes().GetType().GetFields();
			for (int i = 0; i < ecohomesMembers.Length; i++)
			{
				FormToolsDataTracking.FieldItem field = new FormToolsDataTracking.FieldItem(ecohomesMembers[i].Name,
																							 GetHumanDescription(
																								 ecohomesMembers[i].
																									 Name));
				// A field is kept when its two names differ, which happens exactly when
				// GetHumanDescription has a label for it. "Comments" is labelled with its own
				// name, so it needs the explicit check to be kept.
				if (field.HumanFieldName != field.DatabaseFieldName || field.HumanFieldName == "Comments")
				{
					fields.Add(field);
				}
			}

			return fields;
		}

		/// <summary>
		/// Writes one sheet with a row per selected property, average and percentage rows for the
		/// score columns, and a group assessment row. Callers must set PropertyCodeInCriteria,
		/// format and CustomReportName first, and LaunchAfterExport to open the file afterwards.
		/// Errors are reported through Utilities.HandleException, not thrown.
		/// </summary>
		public void GenerateSummaryReport()
		{
			// Column order matters below. Columns 0–10 are identity and date fields, 11 to 39 hold
			// the scores (Tra1IsRural at 23), and Comments is last at 40. The averaging range and
			// the fixed group-row indexes depend on this order. Style 103 formats dates as
			// dd/mm/yyyy, and PropertyCodeInCriteria is inserted after "in", so it must be a
			// parenthesised list.
			string query =
				"select [UPRN], Address1, Address2, Town, County, Postcode, [SiteReference],[HouseType],[AgeBand],Convert(varchar, [AssessmentDate], 103) as AssessmentDate,Convert(varchar, [LastUpdatedDate], 103) as LastUpdatedDate,[Man1],[Man2],[Man3],[Man4],[ManTotal],[Ene1],[Ene2],[Ene3],[Ene4],[Ene5],[Ene6],[EneTotal],[Tra1IsRural],[Tra1],[TraTotal],[Pol1],[PolTotal],[Wat1],[Wat2],[WatTotal],[Hea1],[Hea2],[Hea3],[HeaTotal],[Was1],[Was2],[Was3],[WasTotal],[Total],[Surveys - Ecohomes].[Comments] from [Surveys - Ecohomes] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Ecohomes].[PropertyCode] where [Surveys - Properties].[PropertyCode] in " +
				PropertyCodeInCriteria + ";";

			Workbook workbook = new Workbook();
			Worksheet sheet = workbook.Worksheets[0];
			sheet.Name = "EcohomesXB Summary";

			PageSetup pageSetup = sheet.PageSetup;
			// These are spreadsheet header and footer codes: &A prints the sheet name, &D and &T
			// the print date and time, and &P of &N the page number out of the page count.
			pageSetup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
			pageSetup.SetFooter(0, "&\"Arial\"&D-&T");
			pageSetup.SetFooter(2, "&P of &N");

			SQLServer server = Utilities.CreateSqlServer();

			// Headers go on the third sheet row (index 2), leaving two rows blank above them.
			int rowCount = 2;

			try
			{
				if (UpdateProgressEvent != null)
				{
					UpdateProgressEvent("Loading Data...", true);
				}

				DataTable displayData = server.GetDataTable(query);

				// A second query returns every assessment column for the same properties, because
				// CalculateOverallEcohomesAssessment converts rows with DatarowToEcohomes and
				// needs the full set.
				query =
					"select [Surveys - Ecohomes].* from [Surveys - Ecohomes] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Ecohomes].[PropertyCode] where [Surveys - Properties].[PropertyCode] in " + PropertyCodeInCriteria + ";";

				DataTable assessmentData = server.GetDataTable(query);

				if (ResetProgressEvent != null)
				{
					// The bar is sized to the number of display rows; the data loop advances it
					// once per row.
					ResetProgressEvent(displayData.Rows.Count, 1);
				}

				Style headerRowStyle = new Style();
				headerRowStyle.Font.IsBold = true;
				headerRowStyle.VerticalAlignment = TextAlignmentType.Center;
				headerRowStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Medium;
				headerRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Medium;

				int cellColumnIndex = 0;
				foreach (DataColumn column in displayData.Columns)
				{
					// Header text comes from GetHumanDescription, for example "ManTotal" becomes
					// "Total Corporate Management Credits", while unlisted aliases such as "UPRN"
					// are shown as is.
					sheet.Cells[rowCount, cellColumnIndex].PutValue(GetHumanDescription(column.ColumnName));
					sheet.Cells[rowCount, cellColumnIndex].SetStyle(headerRowStyle);
					cellColumnIndex++;
				}

				// Data starts two rows below the header, leaving one blank row between them.
				rowCount = rowCount + 2;

				// One slot per column, but only the score columns (index 11 to second-last) are
				// ever added to; the other slots stay 0 and are never printed.
				double[] totalScores = new double[displayData.Columns.Count];

				for (int i = 0; i < displayData.Rows.Count; i++)
				{
					DataRow currentRow = displayData.Rows[i];
					for (int colIndex = 0; colIndex < displayData.Columns.Count; colIndex++)
					{
						sheet.Cells[rowCount, colIndex].PutValue(currentRow[colIndex]);
						// The range starts after the ten identity and date columns and stops
						// before Comments, which is the last column.
						if (colIndex > 10 && colIndex < displayData.Columns.Count - 1)
						{
							totalScores[colIndex] = totalScores[colIndex] + ConvertAdapter.ToDouble(currentRow[colIndex]);
						}
					}
					rowCount++;

					if (UpdateProgressEvent != null)
					{
						UpdateProgressEvent("Compiling Report...", true);
					}
				}

				Style totalRowStyle = new Style();
				totalRowStyle.Font.IsBold = true;
				totalRowStyle.VerticalAlignment = TextAlignmentType.Center;
				totalRowStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Thick;
				totalRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Thick;

				// Skipping a row puts a blank line between the data and the Averages row.
				rowCount++;

				cellColumnIndex = 0;
				for (int colIndex = 0; colIndex < displayData.Columns.Count; colIndex++)
				{
					if (colIndex == 0)
					{
						sheet.Cells[rowCount, cellColumnIndex].PutValue("Averages");
					}
					if (colIndex > 10 && colIndex < displayData.Columns.Count - 1)
					{
						// Each score column's total is divided by the number of properties and
						// rounded to two decimals.
						sheet.Cells[rowCount, cellColumnIndex].PutValue(Math.Round(totalScores[colIndex] / displayData.Rows.Count, 2));
					}
					sheet.Cells[rowCount, cellColumnIndex].SetStyle(totalRowStyle);
					cellColumnIndex++;
				}

				rowCount++;

				cellColumnIndex = 0;
				for (int colIndex = 0; colIndex < displayData.Columns.Count; colIndex++)
				{
					if (colIndex == 0)
					{
						sheet.Cells[rowCount, cellColumnIndex].PutValue("Percentages");
					}
					if (colIndex > 10 && colIndex < displayData.Columns.Count - 1)
					{
						// Dividing by 0.57 is the same as dividing by 57 and multiplying by 100,
						// and every score column uses this same divisor. Example: a Total column
						// averaging 28.5 prints 50.
						sheet.Cells[rowCount, cellColumnIndex].
							PutValue(Math.Round(
								totalScores[colIndex] / displayData.Rows.Count / 0.57, 2));
					}
					sheet.Cells[rowCount, cellColumnIndex].SetStyle(totalRowStyle);
					cellColumnIndex++;
				}


				if (UpdateProgressEvent != null)
				{
					UpdateProgressEvent("Calculating Group Assessment...", true);
				}

				// The group row is worked out from the full-column table, not from the display
				// table, using the any-zero and proportion rules of
				// CalculateOverallEcohomesAssessment.
				Ecohomes groupAssesment = CalculateOverallEcohomesAssessment(assessmentData);

				Style averageRowStyle = new Style();
				averageRowStyle.VerticalAlignment = TextAlignmentType.Center;
				averageRowStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Dashed;
				averageRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Dashed;

				rowCount = rowCount + 2;

				cellColumnIndex = 0;
				foreach (DataColumn column in displayData.Columns)
				{
					// Every column of the group row is styled, including those left blank, so the
					// dashed borders run the full width.
					sheet.Cells[rowCount, cellColumnIndex].SetStyle(averageRowStyle);
					cellColumnIndex++;
				}

				sheet.Cells[rowCount, 0].PutValue("Group Assessment");

				// These fixed column indexes follow the select list of the first query: Man1 at 11
				// through Total at 39.
				sheet.Cells[rowCount, 11].PutValue(groupAssesment.Man1);
				sheet.Cells[rowCount, 12].PutValue(groupAssesment.Man2);
				sheet.Cells[rowCount, 13].PutValue(groupAssesment.Man3);
				sheet.Cells[rowCount, 14].PutValue(groupAssesment.Man4);
				sheet.Cells[rowCount, 15].PutValue(groupAssesment.ManTotal);

				sheet.Cells[rowCount, 16].PutValue(groupAssesment.Ene1);
				sheet.Cells[rowCount, 17].PutValue(groupAssesment.Ene2);
				sheet.Cells[rowCount, 18].PutValue(groupAssesment.Ene3);
				sheet.Cells[rowCount, 19].PutValue(groupAssesment.Ene4);
				sheet.Cells[rowCount, 20].PutValue(groupAssesment.Ene5);
				sheet.Cells[rowCount, 21].PutValue(groupAssesment.Ene6);
				sheet.Cells[rowCount, 22].PutValue(groupAssesment.EneTotal);

				// Column 23 is the Tra1IsRural column, which has no group value, so it is blanked.
				sheet.Cells[rowCount, 23].PutValue(string.Empty);
				sheet.Cells[rowCount, 24].PutValue(groupAssesment.Tra1);
				sheet.Cells[rowCount, 25].PutValue(groupAssesment.TraTotal);

				sheet.Cells[rowCount, 26].PutValue(groupAssesment.Pol1);
				sheet.Cells[rowCount, 27].PutValue(groupAssesment.PolTotal);

				sheet.Cells[rowCount, 28].PutValue(groupAssesment.Wat1);
				sheet.Cells[rowCount, 29].PutValue(groupAssesment.Wat2);
				sheet.Cells[rowCount, 30].PutValue(groupAssesment.WatTotal);

				sheet.Cells[rowCount, 31].PutValue(groupAssesment.Hea1);
				sheet.Cells[rowCount, 32].PutValue(groupAssesment.Hea2);
				sheet.Cells[rowCount, 33].PutValue(groupAssesment.Hea3);
				sheet.Cells[rowCount, 34].PutValue(groupAssesment.HeaTotal);

				sheet.Cells[rowCount, 35].PutValue(groupAssesment.Was1);
				sheet.Cells[rowCount, 36].PutValue(groupAssesment.Was2);
				sheet.Cells[rowCount, 37].PutValue(groupAssesment.Was3);
				sheet.Cells[rowCount, 38].PutValue(groupAssesment.WasTotal);

				sheet.Cells[rowCount, 39].PutValue(groupAssesment.Total);

				// The wrapper behind cells is created on first use here, and the returned path is
				// what Utilities.OpenInProgram opens.
				string filename = cells.SaveDocument(workbook, format, CustomReportName);
				if (LaunchAfterExport)
				{
					Utilities.OpenInProgram(filename);
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to Generate Document at this time.", ex);
			}
			finally
			{
				// The connection is disposed and CancelledEvent raised even when an exception was
				// handled above.
				server.Dispose();
				if (CancelledEvent != null)
				{
					CancelledEvent();
				}
			}
		}

		/// <summary>
		/// Marks which selected improvements would raise each property's score.
		/// CurrentEcohomesAssessments and WhatIfEcohomesAssessments must be aligned row by row,
		/// SelectedImprovements must hold field names present in both, and TotalAwaitingImprovement
		/// supplies the bottom totals. The file is saved in Excel 97–2003 format and opened
		/// straight away, without using the format, CustomReportName or LaunchAfterExport fields.
		/// </summary>
		public void GenerateWhatIfImprovementsReport()
		{
			Workbook workbook = new Workbook();
			Worksheet sheet = workbook.Worksheets[0];
			sheet.Name = "Selected Improvements";

			PageSetup pageSetup = sheet.PageSetup;
			pageSetup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
			pageSetup.SetFooter(0, "&\"Arial\"&D-&T");
			pageSetup.SetFooter(2, "&P of &N");

			SQLServer server = Utilities.CreateSqlServer();

			int rowCount = 2;

			try
			{
				if (ResetProgressEvent != null)
				{
					// Progress is sized to the current-assessment rows, one step per property.
					ResetProgressEvent(CurrentEcohomesAssessments.Rows.Count, 1);
				}

				//Add the required headers
				int j = 0;
				ArrayList Headers = new ArrayList();

				Headers.Add("UPRN");
				Headers.Add("Address1");
				Headers.Add("Address2");
				Headers.Add("Town");
				Headers.Add("County");
				Headers.Add("Postcode");

				// The improvement names follow the six address columns, so improvement columns
				// start at index 6 everywhere below.
				Headers.AddRange(SelectedImprovements);

				Style headerRowStyle = new Style();
				headerRowStyle.Font.IsBold = true;
				headerRowStyle.VerticalAlignment = TextAlignmentType.Center;
				headerRowStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Medium;
				headerRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Medium;

				// The foreach casts each header to string, so SelectedImprovements must contain
				// only strings.
				foreach (string header in Headers)
				{
					sheet.Cells[rowCount, j].PutValue(GetHumanDescription(header));
					sheet.Cells[rowCount, j].SetStyle(headerRowStyle);
					j++;
				}

				rowCount = rowCount + 2;

				for (int i = 0; i < CurrentEcohomesAssessments.Rows.Count; i++)
				{
					DataRow current = CurrentEcohomesAssessments.Rows[i];
					// The what-if row is taken at the same index as the current row, so the two
					// tables must list the same properties in the same order.
					DataRow whatif = WhatIfEcohomesAssessments.Rows[i];

					for (int headerCounter = 0; headerCounter < Headers.Count; headerCounter++)
					{
						// The six address columns are copied by name from the current row.
						if (headerCounter < 6)
						{
							sheet.Cells[rowCount, headerCounter].PutValue(current[(string)Headers[headerCounter]]);
						}
						else
						{
							short currentScore = ConvertAdapter.ToInt16(current[(string)Headers[headerCounter]]);
							short whatifScore = ConvertAdapter.ToInt16(whatif[(string)Headers[headerCounter]]);
							// "Improve" appears only when the what-if value is strictly higher; an
							// equal or lower value leaves the cell empty.
							if (whatifScore > currentScore)
							{
								sheet.Cells[rowCount, headerCounter].PutValue("Improve");
							}
							else
							{
								sheet.Cells[rowCount, headerCounter].PutValue("");
							}							
						}
					}

					rowCount++;

					if (UpdateProgressEvent != null)
					{
						UpdateProgressEvent("Compiling Report...", true);
					}
				}

				Style averageRowStyle = new Style();
				averageRowStyle.Font.IsBold = true;
				averageRowStyle.VerticalAlignment = TextAlignmentType.Center;
				averageRowStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Dashed;
				averageRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Dashed;

				rowCount = rowCount + 2;

				// Starting j at -1 and incrementing before use keeps j equal to i, so each column
				// of the totals row is styled. Column 5 holds the label, and columns 6 onward the
				// totals read by field name from TotalAwaitingImprovement.
				j = -1;
				for (int i = 0; i < Headers.Count; i++)
				{
					j++;
					sheet.Cells[rowCount, j].SetStyle(averageRowStyle);

					if (j >= 6 || j == 5)
					{
						if (j == 5)
						{
							sheet.Cells[rowCount, j].PutValue("Properties Awaiting Improvement");
						}
						else
						{
							sheet.Cells[rowCount, j].PutValue(TotalAwaitingImprovement.GetValueByFieldName((string)Headers[i]));
						}
					}
				}

				string filename = cells.SaveDocument(workbook, SaveFormat.Excel97To2003, string.Empty);
				Utilities.OpenInProgram(filename);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to Generate Document at this time.", ex);
			}
			finally
			{
				server.Dispose();
				if (CancelledEvent != null)
				{
					CancelledEvent();
				}
			}
		}

		/// <summary>
		/// Like the improvements report, but each improvement column is headed by its linked rates
		/// records, listed as group; item; material, or by "Not Linked". Each property row is
		/// checked against outstanding maintenance for those rates. It needs the same aligned
		/// current and what-if tables, SelectedImprovements and TotalAwaitingImprovement, and saves
		/// in Excel 97–2003 format before opening.
		/// </summary>
		public void GenerateWhatIfLinkedWorksReport()
		{
			Workbook workbook = new Workbook();
			Worksheet sheet = workbook.Worksheets[0];
			sheet.Name = "Linked Works";

			PageSetup pageSetup = sheet.PageSetup;
			pageSetup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
			pageSetup.SetFooter(0, "&\"Arial\"&D-&T");
			pageSetup.SetFooter(2, "&P of &N");

			SQLServer server = Utilities.CreateSqlServer();

			RatesDao ratesDao = new RatesDao();
			RatesItemDao ratesItemDao = new RatesItemDao();
			RatesGroupDao ratesGroupDao = new RatesGroupDao();
			MaintenanceDao maintenanceDao = new MaintenanceDao();

			int rowCount = 2;

			try
			{
				if (ResetProgressEvent != null)
				{
					ResetProgressEvent(CurrentEcohomesAssessments.Rows.Count, 1);
				}

				//Add the required headers
				int j = 0;
				ArrayList Headers = new ArrayList();

				Headers.Add("UPRN");
				Headers.Add("Address1");
				Headers.Add("Address2");
				Headers.Add("Town");
				Headers.Add("County");
				Headers.Add("Postcode");

				Headers.AddRange(SelectedImprovements);

				ArrayList HeaderRates = new ArrayList();

				Style headerRowStyle = new Style();
				headerRowStyle.Font.IsBold = true;
				headerRowStyle.VerticalAlignment = TextAlignmentType.Center;
				headerRowStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Medium;
				headerRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Medium;

				Style subHeaderRowStyle = new Style();
				subHeaderRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Medium;

				// Columns 0–5 get styling only, plus the sub-header caption in column 0. From
				// column 6 each improvement is looked up in the linked rates data.
				for (int BW1 = 0; BW1 < Headers.Count; BW1++)
				{
					sheet.Cells[rowCount, BW1].SetStyle(headerRowStyle);
					sheet.Cells[rowCount + 1, BW1].SetStyle(subHeaderRowStyle);

					if (BW1 == 0)
					{
						sheet.Cells[rowCount + 1, BW1].PutValue("Linked Rates (Collection; Component; Material)");
					}

					if (BW1 >= 6)
					{
						ArrayList rates =
							ratesDao.SelectLinkedRatesData((string)Headers[BW1], server);

						if (rates.Count == 0)
						{
							sheet.Cells[rowCount, BW1].PutValue("Not Linked");
						}
						else
						{
							string LinkedWorks = string.Empty;
							foreach (RatesData ratesData in rates)
							{
								RatesHeader ratesHeader = ratesDao.SelectRatesHeader(ratesData.RatesHeaderCode, server);
								RatesItem ratesItem = ratesItemDao.SelectRatesItem(ratesHeader.RatesItemCode, server);
								RatesGroup ratesGroup = ratesGroupDao.SelectRatesGroup(ratesHeader.RatesGroupCode);
								// Each linked rate adds one line to the sub-header cell, as group;
								// item; material followed by CRLF, so several links stack within
								// the cell.
								LinkedWorks = LinkedWorks + ratesGroup.Group + "; ";
								LinkedWorks = LinkedWorks + ratesItem.Item + "; ";
								LinkedWorks = LinkedWorks + ratesHeader.Material + "\r\n";
							}
							sheet.Cells[rowCount + 1, BW1].PutValue(LinkedWorks);
						}

						// One list is added per improvement column, even an empty one, so column
						// c's rates sit at HeaderRates[c - 6] for the data loop.
						HeaderRates.Add(rates);
						j++;
					}
				}

				rowCount = rowCount + 2;

				for (int i = 0; i < CurrentEcohomesAssessments.Rows.Count; i++)
				{
					DataRow current = CurrentEcohomesAssessments.Rows[i];
					DataRow whatif = WhatIfEcohomesAssessments.Rows[i];

					for (int headerCounter = 0; headerCounter < Headers.Count; headerCounter++)
					{
						if (headerCounter < 6)
						{
							// Address cells are read by position here, not by name, so the first
							// six columns of CurrentEcohomesAssessments must be UPRN through
							// Postcode in that order.
							sheet.Cells[rowCount, headerCounter].PutValue(current[headerCounter]);
						}
						else
						{
							short currentScore = ConvertAdapter.ToInt16(current[(string)Headers[headerCounter]]);
							short whatifScore = ConvertAdapter.ToInt16(whatif[(string)Headers[headerCounter]]);
							if (whatifScore > currentScore)
							{
								// Outstanding maintenance is checked only for improvements the
								// what-if scenario would raise, using the rates list collected for
								// this column.
								ArrayList ratesData = (ArrayList)HeaderRates[headerCounter - 6];
								foreach (RatesData rd in ratesData)
								{
									// Looks for the earliest ActionYear row that is not completed
									// for this property and rate; the UPRN text passes through
									// SqlHelpers.SafeSqlLiteral before being placed in the query.
									string MaxMonthsQuery = "select top 1 [Surveys - Maintenance - Data].[Cost] from [Surveys - Maintenance - Data] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Maintenance - Data].[PropertyCode] where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(current["UPRN"].ToString()) + "' and [RatesDataCode] = " + rd.RatesDataCode + " and [Completed] = 0 order by [ActionYear]";
									DataRow maintenanceRow = server.GetDataRow(MaxMonthsQuery);
									// When none of the linked rates has an outstanding maintenance
									// row, the cell is written empty.
									if (maintenanceRow == null)
									{
										sheet.Cells[rowCount, headerCounter].PutValue("");
									}
								}
							}
							else
							{
								sheet.Cells[rowCount, headerCounter].PutValue("");
							}
						}
					}

					rowCount++;

					if (UpdateProgressEvent != null)
					{
						UpdateProgressEvent("Compiling Report...", true);
					}
				}

				Style averageRowStyle = new Style();
				averageRowStyle.Font.IsBold = true;
				averageRowStyle.VerticalAlignment = TextAlignmentType.Center;
				averageRowStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Dashed;
				averageRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Dashed;

				rowCount = rowCount + 2;

				// Same totals row as the improvements report: j tracks i, column 5 holds the
				// caption and columns 6 onward the TotalAwaitingImprovement values.
				j = -1;
				for (int i = 0; i < Headers.Count; i++)
				{
					j++;
					sheet.Cells[rowCount, j].SetStyle(averageRowStyle);
					if (j >= 6 || j == 5)
					{
						if (j == 5)
						{
							sheet.Cells[rowCount, j].PutValue("Properties Awaiting Improvement");
						}
						else
						{
							sheet.Cells[rowCount, j].PutValue(TotalAwaitingImprovement.GetValueByFieldName((string)Headers[i]));
						}
					}
				}

				string filename = cells.SaveDocument(workbook, SaveFormat.Excel97To2003, string.Empty);
				Utilities.OpenInProgram(filename);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to Generate Document at this time.", ex);
			}
			finally
			{
				server.Dispose();
				if (CancelledEvent != null)
				{
					CancelledEvent();
				}
			}
		}

		/// <summary>
		/// Copies every current assessment into the archive under one shared date, inside a single
		/// transaction, so either all rows are archived or none are. GeneratePerformanceReport
		/// groups archive rows by that date, so one run forms one row there.
		/// </summary>
		public void ArchiveEcohomesAssessments()
		{
			SQLServer server = Utilities.CreateSqlServer();
			EcohomesDao ecohomesDao = new EcohomesDao();
			// Taken once before the loop so every row from this run carries the same date and
			// groups together later.
			DateTime archiveDate = DateTime.Now;
			try
			{
				if (UpdateProgressEvent != null)
				{
					UpdateProgressEvent("Loading Data...", true);
				}

				// No property filter applies here: every assessment in the table is archived,
				// whatever PropertyCodeInCriteria holds.
				string query = "select * from [Surveys - Ecohomes];";

				DataTable result = server.GetDataTable(query);

				if (ResetProgressEvent != null)
				{
					ResetProgressEvent(result.Rows.Count, 1);
				}

				// The transaction starts after the read, so only the archive inserts belong to it.
				server.BeginTransaction();
				for (int i = 0; i < result.Rows.Count; i++)
				{
					if (UpdateProgressEvent != null)
					{
						UpdateProgressEvent("Archiving " + (i + 1) + " / " + result.Rows.Count, true);
					}
					Ecohomes ecohomes = ecohomesDao.DatarowToEcohomes(result.Rows[i]);
					ecohomesDao.CreateEcohomesArchive(ecohomes, archiveDate, server);
				}
				server.CommitTransaction();
			}
			catch (Exception ex)
			{
				// Rolling back undoes any inserts already made in this run before the error is
				// reported.
				server.RollbackTransaction();
				Utilities.HandleException("Unable to Archive Ecohomes at this time.", ex);
			}
			finally
			{
				server.Dispose();
				if (CancelledEvent != null)
				{
					CancelledEvent();
				}
			}
		}

		/// <summary>
		/// Shows average scores for the selected properties, one row per archive date, followed by
		/// a "Current" row averaged from the live table. Both queries use the same column aliases,
		/// so the header written from the first table labels the second as well. Needs
		/// PropertyCodeInCriteria, format and CustomReportName; the file is always opened after
		/// saving.
		/// </summary>
		public void GeneratePerformanceReport()
		{
			string query =
				"select convert(varchar, [ArchiveDate], 103) as [Archive Date]," +
				"avg([Man1]) as Man1,avg([Man2]) as Man2,avg([Man3]) as Man3,avg([Man4]) as Man4,avg([ManTotal]) as ManTotal," +
				"avg([Ene1]) as Ene1,avg([Ene2]) as Ene2,avg([Ene3]) as Ene3,avg([Ene4]) as Ene4,avg([Ene5]) as Ene5,avg([Ene6]) as Ene6,avg([EneTotal]) as EneTotal," +
				"avg([Tra1]) as Tra1,avg([TraTotal]) as TraTotal,avg([Pol1]) as Pol1,avg([PolTotal]) as PolTotal," +
				"avg([Wat1]) as Wat1,avg([Wat2]) as Wat2,avg([WatTotal]) as WatTotal,avg([Hea1]) as Hea1,avg([Hea2]) as Hea2,avg([Hea3]) as Hea3,avg([HeaTotal]) as HeaTotal," +
				"avg([Was1]) as Was1,avg([Was2]) as Was2,avg([Was3]) as Was3,avg([WasTotal]) as WasTotal,avg([Total]) as Total " +
				" from [Surveys - Ecohomes - Archive] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Ecohomes - Archive].[PropertyCode] where [Surveys - Properties].[PropertyCode] in " +
				PropertyCodeInCriteria + " group by [ArchiveDate]";

			string query2 =
				"select 'Current' as [Archive Date]," +
				"avg([Man1]) as Man1,avg([Man2]) as Man2,avg([Man3]) as Man3,avg([Man4]) as Man4,avg([ManTotal]) as ManTotal," +
				"avg([Ene1]) as Ene1,avg([Ene2]) as Ene2,avg([Ene3]) as Ene3,avg([Ene4]) as Ene4,avg([Ene5]) as Ene5,avg([Ene6]) as Ene6,avg([EneTotal]) as EneTotal," +
				"avg([Tra1]) as Tra1,avg([TraTotal]) as TraTotal,avg([Pol1]) as Pol1,avg([PolTotal]) as PolTotal," +
				"avg([Wat1]) as Wat1,avg([Wat2]) as Wat2,avg([WatTotal]) as WatTotal,avg([Hea1]) as Hea1,avg([Hea2]) as Hea2,avg([Hea3]) as Hea3,avg([HeaTotal]) as HeaTotal," +
				"avg([Was1]) as Was1,avg([Was2]) as Was2,avg([Was3]) as Was3,avg([WasTotal]) as WasTotal,avg([Total]) as Total " +
				" from [Surveys - Ecohomes] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Ecohomes].[PropertyCode] where [Surveys - Properties].[PropertyCode] in " +
				PropertyCodeInCriteria;

			Workbook workbook = new Workbook();
			Worksheet sheet = workbook.Worksheets[0];
			sheet.Name = "EcohomesXB Performance";

			PageSetup pageSetup = sheet.PageSetup;
			pageSetup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
			pageSetup.SetFooter(0, "&\"Arial\"&D-&T");
			pageSetup.SetFooter(2, "&P of &N");

			SQLServer server = Utilities.CreateSqlServer();

			int rowCount = 2;

			try
			{
				if (UpdateProgressEvent != null)
				{
					UpdateProgressEvent("Loading Data...", true);
				}

				// The first table holds one averaged row per ArchiveDate value. Grouping is on the
				// full stored date while the label shows only dd/mm/yyyy, so two runs on the same
				// day show as two rows with the same label.
				DataTable displayData = server.GetDataTable(query);
				DataTable displayData2 = server.GetDataTable(query2);

				if (ResetProgressEvent != null)
				{
					// The bar is sized to the archive-date rows.
					ResetProgressEvent(displayData.Rows.Count, 1);
				}

				Style headerRowStyle = new Style();
				headerRowStyle.Font.IsBold = true;
				headerRowStyle.VerticalAlignment = TextAlignmentType.Center;
				headerRowStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Medium;
				headerRowStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Medium;

				int cellColumnIndex = 0;
				foreach (DataColumn column in displayData.Columns)
				{
					// Column aliases such as "ManTotal" get their descriptions, while "Archive
					// Date" has no entry in GetHumanDescription and is shown as is.
					sheet.Cells[rowCount, cellColumnIndex].PutValue(GetHumanDescription(column.ColumnName));
					sheet.Cells[rowCount, cellColumnIndex].SetStyle(headerRowStyle);
					cellColumnIndex++;
				}

				rowCount = rowCount + 2;

				#region Archive Date Rows

				for (int i = 0; i < displayData.Rows.Count; i++)
				{
					DataRow currentRow = displayData.Rows[i];
					for (int colIndex = 0; colIndex < displayData.Columns.Count; colIndex++)
					{
						sheet.Cells[rowCount, colIndex].PutValue(currentRow[colIndex]);
					}
					rowCount++;

					if (UpdateProgressEvent != null)
					{
						UpdateProgressEvent("Compiling Report...", true);
					}
				}

				#endregion

				// Two blank rows separate the archive history from the current-average row.
				rowCount = rowCount + 2;

				#region Summary Row

				// The aggregate query has no group by, so it returns a single row.
				for (int i = 0; i < displayData2.Rows.Count; i++)
				{
					DataRow currentRow = displayData2.Rows[i];
					for (int colIndex = 0; colIndex < displayData2.Columns.Count; colIndex++)
					{
						sheet.Cells[rowCount, colIndex].PutValue(currentRow[colIndex]);
					}
					rowCount++;

					if (UpdateProgressEvent != null)
					{
						UpdateProgressEvent("Compiling Report...", true);
					}
				}

				#endregion

				string filename = cells.SaveDocument(workbook, format, CustomReportName);
				Utilities.OpenInProgram(filename);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to Generate Document at this time.", ex);
			}
			finally
			{
				server.Dispose();
				if (CancelledEvent != null)
				{
					CancelledEvent();
				}
			}
		}

		/// <summary>
		/// Charts section-total averages across archive dates for PropertyCodeInCriteria and shows
		/// them in a FormViewChart window. It filters the archive table on PropertyCode directly,
		/// without the join used by the reports. Errors are handled, the connection is always
		/// disposed, and no progress or cancellation events are raised.
		/// </summary>
		public void GeneratePerformanceChart()
		{
			string query =
				"select convert(varchar, [ArchiveDate], 103) as [Archive Date]," +
				"avg([ManTotal]) as ManTotal," +
				"avg([EneTotal]) as EneTotal," +
				"avg([TraTotal]) as TraTotal,avg([PolTotal]) as PolTotal," +
				"avg([WatTotal]) as WatTotal,avg([HeaTotal]) as HeaTotal," +
				"avg([WasTotal]) as WasTotal" +
				" from [Surveys - Ecohomes - Archive] where PropertyCode in " +
				PropertyCodeInCriteria +
				" group by [ArchiveDate]";

			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				DataTable result = server.GetDataTable(query);

				SeriesCollection scollection = new SeriesCollection();

				// Each column except the date becomes one series bound to the whole table, with
				// Archive Date on the x axis and that column on the y axis, giving one line per
				// section total.
				for (int i = 0; i < result.Columns.Count; i++)
				{
					if (result.Columns[i].ColumnName != "Archive Date")
					{
						Series mySeries = new Series();
						mySeries.Data = result;
						mySeries.Name = result.Columns[i].ColumnName;
						mySeries.DataFields = "xAxis=Archive Date,yAxis=" + result.Columns[i].ColumnName;
						scollection.Add(mySeries);
					}
				}

				FormViewChart form = new FormViewChart();

				#region Configure Chart

				form.chart.XAxis.Label.Text = "Archive Date";
				form.chart.YAxis.Label.Text = "Score";
				// 57 is the highest possible Total from GetAvailableCredits, which is above the
				// largest section maximum of 20 plotted here.
				form.chart.YAxis.Maximum = 57;
				form.chart.Title = "EcohomesXB Performance Analysis";

				//borders shadows...
				form.chart.ShadingEffectMode = ShadingEffectMode.Effect4;
				form.chart.Use3D = true;

				form.chart.PaletteName = Palette.Autumn;

				// series are transparent
				form.chart.DefaultSeries.DefaultElement.Transparency = 20;

				// A Range scale lets the y axis fit the data between the bounds instead of
				// starting from zero.
				form.chart.ChartArea.YAxis.Scale = Scale.Range;

				#endregion

				form.chart.SeriesCollection.Add(scollection);

				form.chart.Refresh();

				// Show opens the window without blocking, so the method returns while the chart is
				// still open.
				form.Show();
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to Generate Chart at this time.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		#endregion

		/// <summary>
		/// CustomReportName and LaunchAfterExport are read only by GenerateSummaryReport; the other
		/// report methods always open the saved file.
		/// </summary>
		public string CustomReportName;
		public bool LaunchAfterExport;
		// Made (and its licence checked) when a report first uses it, not with every calculation.
		private AsposeCellsWrapper cellsWrapper;
		/// <summary>
		/// One wrapper is reused by every report run on this instance once it exists.
		/// </summary>
		public AsposeCellsWrapper cells { get { return cellsWrapper ?? (cellsWrapper = new AsposeCellsWrapper()); } }
		/// <summary>
		/// Used by the summary and performance reports; the what-if reports always save in Excel
		/// 97–2003 format.
		/// </summary>
		public SaveFormat format;
		/// <summary>
		/// Inserted directly after "in" in the SQL text, so it must be a complete parenthesised
		/// list of property codes, for example (1,2,3).
		/// </summary>
		public string PropertyCodeInCriteria;
		/// <summary>
		/// Rows are matched by index with WhatIfEcohomesAssessments, and the first six columns must
		/// be the address fields, since the linked-works report reads them by position.
		/// </summary>
		public DataTable CurrentEcohomesAssessments;
		public DataTable WhatIfEcohomesAssessments;
		/// <summary>
		/// Read field by field with GetValueByFieldName for the totals row of both what-if reports.
		/// </summary>
		public Ecohomes TotalAwaitingImprovement;
		/// <summary>
		/// Holds field names, as strings, that must exist as columns in both assessment tables.
		/// </summary>
		public ArrayList SelectedImprovements;
	}
}
