/*
 * Reads every survey module stored against one dwelling into a ModuleHolder, then writes copies of
 * those modules under another property code. A caller builds the class with a server, calls
 * LoadAllSurveyInformation with the source code, checks the matching Exists properties, and then
 * calls the Create methods with the new code. ModuleCopy is the state shared between loading and
 * creating, so every Create method needs a load to have run first. Single-table modules are
 * re-keyed and inserted directly. Multi-table modules (RdSAP, Fire, maintenance) sit in nested
 * collection classes that load their own rows and assign the linking codes when they copy
 * themselves.
 */
using System;
using System.Data;
using System.Collections;
using System.Collections.Generic;

using Lifespan.Transfer_Objects;
using Lifespan.Common;

using RdSAP2009;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Provides a means to vertically copy a dwelling, ie copying the all the modules upto a final version.
	/// This does not copy Harzards or Defects.
	/// </summary>
	internal class CopyPropertyDetails
	{
		/// <summary>
		/// Connection used by the one-argument load, by the single-module loaders and by every
		/// Create method; the two-argument load reads through its own parameter instead.
		/// </summary>
		private SQLServer server;
		/// <summary>
		/// Shared between loading and creating: each full load replaces it wholesale, and each
		/// Create method takes its module from here and sets the new property code before writing.
		/// </summary>
		public ModuleHolder ModuleCopy;

		/// <summary>
		/// Starts with an empty holder, so every member is null until a load runs; the Exists
		/// properties that read Count directly need that load first.
		/// </summary>
		public CopyPropertyDetails(SQLServer server)
		{
			this.server = server;
			this.ModuleCopy = new ModuleHolder();
		}
		/// <summary>
		/// Behaves the same as the other constructor: the field keeps the reference the argument
		/// held at this moment, so a later reassignment of the caller's variable is not seen here.
		/// </summary>
		public CopyPropertyDetails(ref SQLServer server)
		{
			this.server = server;
			this.ModuleCopy = new ModuleHolder();
		}
		/// <summary>
		/// Loads all modules data from the specified propertyCode.
		/// </summary>
		/// <param name="PropertyCode">The property code</param>
		public void LoadAllSurveyInformation(int PropertyCode)
		{
			// Replacing the holder first means nothing from an earlier load survives; any module
			// this call skips stays null.
			ModuleCopy = new ModuleHolder();

			PropertyAttributeDao From_PropertyAttribute = new PropertyAttributeDao();
			ModuleCopy.PropertyAttributeData = From_PropertyAttribute.SelectMultiplePropertyAttribute(PropertyCode, this.server);

			// Only one of WHQS and Decent Homes is loaded, chosen by the application mode; the
			// other stays null, so its Exists property reports false and its Create method must
			// not be called.
			if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
			{
				WHQSDao From_WHQS = new WHQSDao();
				this.ModuleCopy.WHQSData = From_WHQS.SelectWhqs(PropertyCode, this.server);
			}
			else
			{
				DecentHomesDao From_DecentHomes = new DecentHomesDao();
				this.ModuleCopy.DecentHomesData = From_DecentHomes.SelectDecentHomes(PropertyCode, this.server);
			}
			// The RdSAP modules and Fire span several tables, so they are held in the nested
			// collection classes, which query their own rows here and later copy themselves.
			this.ModuleCopy.SAP2001DataData = new SAP2001Collection(PropertyCode, server);
			this.LoadRdSAP2005(PropertyCode);
			this.LoadRdSAP2009(PropertyCode);
			this.LoadRdSAP2009_991(PropertyCode);
			this.LoadFire(PropertyCode);

			SpecialistSurveyDao From_SpecialistSurvey = new SpecialistSurveyDao();
			ModuleCopy.SpecialistSurveyData = From_SpecialistSurvey.SelectMultipleSpecialistSurvey(PropertyCode, this.server);

			PhotographDao From_Photograph = new PhotographDao();
			ModuleCopy.PhotographData = From_Photograph.SelectMultiplePhotograph(PropertyCode, this.server);

			DrawingDao From_Drawing = new DrawingDao();
			ModuleCopy.DrawingData = From_Drawing.SelectMultipleDrawing(PropertyCode, this.server);

			HhsrsDao From_Hhsrs = new HhsrsDao();
			this.ModuleCopy.HhsrsData = From_Hhsrs.SelectHhsrs(PropertyCode, this.server);

			DocumentDao From_Document = new DocumentDao();
			ModuleCopy.DocumentData = From_Document.SelectMultipleDocument(PropertyCode, this.server);

			EcohomesDao From_Ecohomes = new EcohomesDao();
			ModuleCopy.EcohomesData = From_Ecohomes.SelectEcohomes(PropertyCode, this.server);

			ApplianceDao From_Appliance = new ApplianceDao();
			ModuleCopy.ApplianceData = From_Appliance.SelectMultipleAppliance(PropertyCode, this.server);

			// Asbestos items come from the business class rather than a DAO and are added one by
			// one to a fresh ArrayList held by the holder.
			ModuleCopy.AsbestosData = new ArrayList();
			Lifespan.AsbestosModule.AsbestosBiz abizz = new Lifespan.AsbestosModule.AsbestosBiz();
			foreach (Lifespan.AsbestosModule.Asbestos a in abizz.LoadAllUnderProperty(PropertyCode, this.server))
			{
				ModuleCopy.AsbestosData.Add(a);
			}

			WaterAssessmentDao From_WaterAssessment = new WaterAssessmentDao();
			ModuleCopy.WaterData = From_WaterAssessment.SelectWaterAssessment(PropertyCode, this.server);

			// Maintenance headers are loaded only by this overload; the two-parameter overload
			// leaves MaintenanceHeaderData null, so MaintenanceExists then reports false.
			this.ModuleCopy.MaintenanceHeaderData = new PlannedMaintenanceCollection(PropertyCode, server);
		}
		/// <summary>
		/// Loads all modules data from the specified propertyCode.
		/// </summary>
		/// <param name="PropertyCode">The property code</param>
		public void LoadAllSurveyInformation(int PropertyCode, SQLServer server)
		{
			// Same sequence as the overload above, but every read goes through the passed server;
			// the stored field is still the one the Create methods write with.
			ModuleCopy = new ModuleHolder();

			PropertyAttributeDao From_PropertyAttribute = new PropertyAttributeDao();
			ModuleCopy.PropertyAttributeData = From_PropertyAttribute.SelectMultiplePropertyAttribute(PropertyCode, server);

			if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
			{
				WHQSDao From_WHQS = new WHQSDao();
				this.ModuleCopy.WHQSData = From_WHQS.SelectWhqs(PropertyCode, server);
			}
			else
			{
				DecentHomesDao From_DecentHomes = new DecentHomesDao();
				this.ModuleCopy.DecentHomesData = From_DecentHomes.SelectDecentHomes(PropertyCode, server);
			}
			this.ModuleCopy.SAP2001DataData = new SAP2001Collection(PropertyCode, server);
			// These modules are read through the server parameter, like the others here.
			this.ModuleCopy.SAP2005Data = new SAP2005Collection(PropertyCode, server);
			this.ModuleCopy.SAP2009Data = new SAP2009Collection(PropertyCode, server);
			this.ModuleCopy.SAP2009_991Data = new SAP2009_991Collection(PropertyCode, server);
			this.ModuleCopy.FireData = new FireCollection(PropertyCode, server);

			SpecialistSurveyDao From_SpecialistSurvey = new SpecialistSurveyDao();
			ModuleCopy.SpecialistSurveyData = From_SpecialistSurvey.SelectMultipleSpecialistSurvey(PropertyCode, server);

			PhotographDao From_Photograph = new PhotographDao();
			ModuleCopy.PhotographData = From_Photograph.SelectMultiplePhotograph(PropertyCode, server);

			DrawingDao From_Drawing = new DrawingDao();
			ModuleCopy.DrawingData = From_Drawing.SelectMultipleDrawing(PropertyCode, server);

			HhsrsDao From_Hhsrs = new HhsrsDao();
			this.ModuleCopy.HhsrsData = From_Hhsrs.SelectHhsrs(PropertyCode, server);

			DocumentDao From_Document = new DocumentDao();
			ModuleCopy.DocumentData = From_Document.SelectMultipleDocument(PropertyCode, server);

			EcohomesDao From_Ecohomes = new EcohomesDao();
			ModuleCopy.EcohomesData = From_Ecohomes.SelectEcohomes(PropertyCode, server);

			ApplianceDao From_Appliance = new ApplianceDao();
			ModuleCopy.ApplianceData = From_Appliance.SelectMultipleAppliance(PropertyCode, server);

			ModuleCopy.AsbestosData = new ArrayList();
			Lifespan.AsbestosModule.AsbestosBiz abizz = new Lifespan.AsbestosModule.AsbestosBiz();
			foreach (Lifespan.AsbestosModule.Asbestos a in abizz.LoadAllUnderProperty(PropertyCode, server))
			{
				ModuleCopy.AsbestosData.Add(a);
			}

			WaterAssessmentDao From_WaterAssessment = new WaterAssessmentDao();
			ModuleCopy.WaterData = From_WaterAssessment.SelectWaterAssessment(PropertyCode, server);
		}
		/// <summary>
		/// Each of these four loaders replaces just one module in the holder, so a single module
		/// can be refreshed without reloading the rest; they read through the stored server.
		/// </summary>
		public void LoadRdSAP2005(int PropertyCode)
		{
			this.ModuleCopy.SAP2005Data = new SAP2005Collection(PropertyCode, this.server);
		}
		public void LoadRdSAP2009(int PropertyCode)
		{
			this.ModuleCopy.SAP2009Data = new SAP2009Collection(PropertyCode, this.server);
		}
		public void LoadRdSAP2009_991(int PropertyCode)
		{
			this.ModuleCopy.SAP2009_991Data = new SAP2009_991Collection(PropertyCode, this.server);
		}
		public void LoadFire(int PropertyCode)
		{
			this.ModuleCopy.FireData = new FireCollection(PropertyCode, this.server);
		}
		/// <summary>
		/// Creates all copies of attributes within the database.
		/// </summary>
		/// <param name="NewPropertyCode">A new property code</param>
		public void CreateAttributes(int NewPropertyCode)
		{
			// Gives each loaded attribute the new property code and inserts it; an empty list
			// writes nothing, but before any load the list is null and Count fails.
			PropertyAttributeDao dao = new PropertyAttributeDao();
			PropertyAttribute pa;
			for (int i = 0; i < this.ModuleCopy.PropertyAttributeData.Count; i++)
			{
				pa = (PropertyAttribute)this.ModuleCopy.PropertyAttributeData[i];
				pa.PropertyCode = NewPropertyCode;
				dao.CreatePropertyAttribute(pa, server);
			}
		}
		/// <summary>
		/// Creates a new DecentHomes module and assigns it to the specified property code.
		/// </summary>
		public void CreateDecentHomes(int NewPropertyCode)
		{
			// Needs DecentHomesData to be loaded, which only happens when the application is not
			// in WHQS mode.
			ModuleCopy.DecentHomesData.PropertyCode = NewPropertyCode;
			DecentHomesDao dao = new DecentHomesDao();
			dao.CreateDecentHomes(ModuleCopy.DecentHomesData, this.server);
		}
		/// <summary>
		/// Creates a new RdSAP2001 module and assigns it to the specified property code.
		/// </summary>
		public void CreateSAP2001(int NewPropertyCode)
		{
			// Delegates to the collection, which throws if any of the five SAP2001 parts was
			// missing at load time; check SAP2001Exists first.
			SAP2001Collection t = ModuleCopy.SAP2001DataData;
			t.CopyTo(server, NewPropertyCode);
		}
		/// <summary>
		/// These three delegate to their collection's CopyTo, which throws when the main reduced
		/// row was not found; check the matching Exists property before calling.
		/// </summary>
		public void CreateSAP2005(int NewPropertyCode)
		{
			SAP2005Collection t = ModuleCopy.SAP2005Data;
			t.CopyTo(server, NewPropertyCode);
		}
		public void CreateSAP2009(int NewPropertyCode)
		{
			SAP2009Collection t = ModuleCopy.SAP2009Data;
			t.CopyTo(server, NewPropertyCode);
		}
		public void CreateSAP2009_991(int NewPropertyCode)
		{
			SAP2009_991Collection t = ModuleCopy.SAP2009_991Data;
			t.CopyTo(server, NewPropertyCode);
		}
		/// <summary>
		/// Creates all copies of SpecialistSurvey's within the database.
		/// </summary>
		/// <param name="NewPropertyCode">A new property code</param>
		public void CreateSpecialistSurveyData(int NewPropertyCode)
		{
			// Same pattern as CreateAttributes: each survey is given the new property code and
			// inserted in list order.
			SpecialistSurveyDao dao = new SpecialistSurveyDao();
			SpecialistSurvey obj;
			for (int i = 0; i < this.ModuleCopy.SpecialistSurveyData.Count; i++)
			{
				obj = (SpecialistSurvey)this.ModuleCopy.SpecialistSurveyData[i];
				obj.PropertyCode = NewPropertyCode;
				dao.CreateSpecialistSurvey(obj, server);
			}
		}
		/// <summary>
		/// Creates all copies of Photograph's within the database.
		/// </summary>
		/// <param name="NewPropertyCode">A new property code</param>
		public void CreatePhotograph(int NewPropertyCode)
		{
			// Photographs, drawings, documents and appliances below follow the same loop: set the
			// new property code on each item and insert it through its DAO.
			PhotographDao dao = new PhotographDao();
			Photograph obj;
			for (int i = 0; i < this.ModuleCopy.PhotographData.Count; i++)
			{
				obj = (Photograph)this.ModuleCopy.PhotographData[i];
				obj.PropertyCode = NewPropertyCode;
				dao.CreatePhotograph(obj, server);
			}
		}
		/// <summary>
		/// Creates all copies of Drawing's within the database.
		/// </summary>
		/// <param name="NewPropertyCode">A new property code</param>
		public void CreateDrawing(int NewPropertyCode)
		{
			DrawingDao dao = new DrawingDao();
			Drawing obj;
			for (int i = 0; i < this.ModuleCopy.DrawingData.Count; i++)
			{
				obj = (Drawing)this.ModuleCopy.DrawingData[i];
				obj.PropertyCode = NewPropertyCode;
				dao.CreateDrawing(obj, server);
			}
		}
		/// <summary>
		/// Hhsrs, Ecohomes and WHQS are single objects, so each is given the new code and inserted
		/// once; a null holder entry fails on the property assignment.
		/// </summary>
		public void CreateHhsrs(int NewPropertyCode)
		{
			ModuleCopy.HhsrsData.PropertyCode = NewPropertyCode;
			HhsrsDao dao = new HhsrsDao();
			dao.CreateHhsrs(ModuleCopy.HhsrsData, this.server);
		}
		public void CreateEcohomes(int NewPropertyCode)
		{
			ModuleCopy.EcohomesData.PropertyCode = NewPropertyCode;
			EcohomesDao dao = new EcohomesDao();
			dao.CreateEcohomes(ModuleCopy.EcohomesData, this.server);
		}
		public void CreateWHQS(int NewPropertyCode)
		{
			ModuleCopy.WHQSData.PropertyCode = NewPropertyCode;
			WHQSDao dao = new WHQSDao();
			dao.CreateWhqs(ModuleCopy.WHQSData, this.server);
		}
		/// <summary>
		/// Creates all copies of Document's within the database.
		/// </summary>
		/// <param name="NewPropertyCode">A new property code</param>
		public void CreateDocument(int NewPropertyCode)
		{
			DocumentDao dao = new DocumentDao();
			Document obj;
			for (int i = 0; i < this.ModuleCopy.DocumentData.Count; i++)
			{
				obj = (Document)this.ModuleCopy.DocumentData[i];
				obj.PropertyCode = NewPropertyCode;
				dao.CreateDocument(obj, server);
			}
		}
		/// <summary>
		/// Header and data codes are assigned inside the collection rather than by the database;
		/// see PlannedMaintenanceCollection.CopyTo.
		/// </summary>
		public void CreateMaintenance(int NewPropertyCode)
		{
			PlannedMaintenanceCollection t = ModuleCopy.MaintenanceHeaderData;
			t.CopyTo(server, NewPropertyCode);
		}
		/// <summary>
		/// Creates all copies of Appliance's within the database.
		/// </summary>
		/// <param name="NewPropertyCode">A new property code</param>
		public void CreateAppliance(int NewPropertyCode)
		{
			ApplianceDao dao = new ApplianceDao();
			Appliance obj;
			for (int i = 0; i < this.ModuleCopy.ApplianceData.Count; i++)
			{
				obj = (Appliance)this.ModuleCopy.ApplianceData[i];
				obj.PropertyCode = NewPropertyCode;
				dao.CreateAppliance(obj, server);
			}
		}
		/// <summary>
		/// Asbestos items are saved in Create mode through the business class after the new
		/// property code is set.
		/// </summary>
		public void CreateAsbestos(int NewPropertyCode)
		{
			Lifespan.AsbestosModule.AsbestosBiz dao = new Lifespan.AsbestosModule.AsbestosBiz();
			Lifespan.AsbestosModule.Asbestos obj;
			for (int i = 0; i < this.ModuleCopy.AsbestosData.Count; i++)
			{
				obj = (Lifespan.AsbestosModule.Asbestos)this.ModuleCopy.AsbestosData[i];
				obj.PropertyCode = NewPropertyCode;
				dao.Save(obj, EditMode.Create, server);
			}
		}
		/// <summary>
		/// Fire copying re-reads hazards, protectors and the summary from the database inside the
		/// collection, so the source property's fire rows must still exist when this runs.
		/// </summary>
		public void CreateFire(int NewPropertyCode)
		{
			FireCollection t = ModuleCopy.FireData;
			t.CopyTo(server, NewPropertyCode);
		}
		/// <summary>
		/// WaterData must hold an assessment (see WaterExists), because its code is read before
		/// anything is written.
		/// </summary>
		public void CreateWater(int NewPropertyCode)
		{
			WaterMeasureDao measure_dao = new WaterMeasureDao();
			WaterSampleDao sample_dao = new WaterSampleDao();
			WaterAssessmentEventDao event_dao = new WaterAssessmentEventDao();
			WaterAssessmentDao ass_dao = new WaterAssessmentDao();

			int PrevCode, NewCode;

			WaterAssessment org_ass = ModuleCopy.WaterData;
			PrevCode = org_ass.WaterAssessmentCode;
			// Changes go on the clone, not on the assessment held in ModuleCopy.
			WaterAssessment new_ass = (WaterAssessment)org_ass.Clone();
			new_ass.PropertyCode = NewPropertyCode;
			// The new assessment is inserted first because the code it returns becomes the parent
			// code of every measure, sample and event copied below.
			NewCode = ass_dao.CreateWaterAssessment(new_ass, server);

			// Children are read from the database by the source assessment code rather than taken
			// from ModuleCopy. Example: source assessment 12 created as 57 means every measure
			// under 12 is inserted again under 57.
			List<WaterMeasure> measures = measure_dao.SelectMultipleWaterMeasure(PrevCode, server);
			foreach (WaterMeasure org_measure in measures)
			{
				WaterMeasure new_measure = (WaterMeasure)org_measure.Clone();
				new_measure.WaterAssessmentCode = NewCode;
				measure_dao.CreateWaterMeasure(new_measure, server);
			}

			// Samples, and then events below, are re-parented to NewCode exactly as the measures
			// are.
			List<WaterSample> samples = sample_dao.SelectMultipleWaterSample(PrevCode, server);
			foreach (WaterSample org_sample in samples)
			{
				WaterSample new_sample = (WaterSample)org_sample.Clone();
				new_sample.WaterAssessmentCode = NewCode;
				sample_dao.CreateWaterSample(new_sample, server);
			}

			List<WaterAssessmentEvent> events = event_dao.SelectMultipleWaterAssessmentEvent(PrevCode, server);
			foreach (WaterAssessmentEvent org_evnt in events)
			{
				WaterAssessmentEvent new_evnt = (WaterAssessmentEvent)org_evnt.Clone();
				new_evnt.WaterAssessmentCode = NewCode;
				event_dao.CreateWaterAssessmentEvent(new_evnt, server);
			}
		}
		#region Public Props.

		/// <summary>
		/// Gets if Attributes data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool AttributesExist
		{
			get
			{
				// False both before any load and when the property has no attributes, so
				// CreateAttributes only has work to do when this is true.
				if (this.ModuleCopy.PropertyAttributeData == null) return false;
				else if (this.ModuleCopy.PropertyAttributeData.Count == 0) return false;
				return true;
			}
		}
		/// <summary>
		/// Gets if DecentHomes data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool DecentHomesExists
		{
			get
			{
				// DecentHomes, Ecohomes, Hhsrs and WHQS are judged by null alone: any object the
				// DAO returned counts as present, and no field of it is inspected.
				return (this.ModuleCopy.DecentHomesData != null);
			}
		}
		/// <summary>
		/// Gets if Ecohomes data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool EcohomesExists
		{
			get
			{
				return (this.ModuleCopy.EcohomesData != null);
			}
		}
		/// <summary>
		/// Gets if SAP data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool SAP2001Exists
		{
			get
			{
				// Delegates to the collection's IsNull, which needs all five SAP2001 parts; a
				// property with only some of them is reported absent and is not copied.
				if (this.ModuleCopy.SAP2001DataData == null) return false;
				else if (this.ModuleCopy.SAP2001DataData.IsNull) return false;
				return true;
			}
		}
		/// <summary>
		/// Gets if RdSAP2005 data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool SAP2005Exists
		{
			get
			{
				// For RdSAP2005 and RdSAP2009 only the reduced-data part decides presence; missing
				// improvements do not stop the copy.
				if (this.ModuleCopy.SAP2005Data == null) return false;
				else if (this.ModuleCopy.SAP2005Data.IsNull) return false;
				return true;
			}
		}
		/// <summary>
		/// Gets if RdSAP2009 data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool SAP2009Exists
		{
			get
			{
				if (this.ModuleCopy.SAP2009Data == null) return false;
				else if (this.ModuleCopy.SAP2009Data.IsNull) return false;
				return true;
			}
		}
		/// <summary>
		/// Gets if RdSAP2009_991 data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool SAP2009_991Exists
		{
			get
			{
				// RdSAP2009_991 presence rests on the loaded PropertyCode being above zero, as the
				// collection's IsNull checks.
				if (this.ModuleCopy.SAP2009_991Data == null) return false;
				else if (this.ModuleCopy.SAP2009_991Data.IsNull) return false;
				return true;
			}
		}
		/// <summary>
		/// Gets if SpecialistSurvey data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// (index based array so must default to 0).
		/// </summary>
		public bool SpecialistSurveyExists
		{
			get
			{
				// Reads Count directly, so it must follow a load; an empty list gives false.
				return (this.ModuleCopy.SpecialistSurveyData.Count > 0);
			}
		}
		/// <summary>
		/// Gets if Photograph data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool PhotographsExists
		{
			get
			{
				if (this.ModuleCopy.PhotographData == null) return false;
				else if (this.ModuleCopy.PhotographData.Count == 0) return false;
				return true;
			}
		}
		/// <summary>
		/// Gets if Drawing data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool DrawingsExists
		{
			get
			{
				// Like SpecialistSurveyExists, this needs a prior load because DrawingData is null
				// in a fresh holder.
				return (this.ModuleCopy.DrawingData.Count > 0);
			}
		}
		/// <summary>
		/// Gets if Hhsrs data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool HhsrsExists
		{
			get
			{
				return (this.ModuleCopy.HhsrsData != null);
			}
		}
		/// <summary>
		/// Gets if WHQS data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool WHQSExists
		{
			get
			{
				return (this.ModuleCopy.WHQSData != null);
			}
		}
		/// <summary>
		/// Gets if Document data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool DocumentExists
		{
			get
			{
				// A null list and an empty list both report false, as for photographs, appliances
				// and asbestos.
				if (this.ModuleCopy.DocumentData == null) return false;
				if (this.ModuleCopy.DocumentData.Count == 0) return false;
				return true;
			}
		}
		public bool MaintenanceExists
		{
			get
			{
				// A maintenance set with no headers counts as absent through IsNull.
				if (this.ModuleCopy.MaintenanceHeaderData == null) return false;
				else if (this.ModuleCopy.MaintenanceHeaderData.IsNull) return false;
				return true;
			}
		}
		/// <summary>
		/// Gets if Appliance data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool ApplianceExists
		{
			get
			{
				if (this.ModuleCopy.ApplianceData == null) return false;
				if (this.ModuleCopy.ApplianceData.Count == 0) return false;
				return true;
			}
		}
		/// <summary>
		/// Gets if Asbestos data loaded exist (ie an instance of a class in CopyModuleDetails).
		/// </summary>
		public bool AsbestosExists
		{
			get
			{
				if (this.ModuleCopy.AsbestosData == null) return false;
				if (this.ModuleCopy.AsbestosData.Count == 0) return false;
				return true;
			}
		}
		public bool FireExists
		{
			get
			{
				// Fire counts as present if either a summary or at least one assessment was found.
				if (ModuleCopy.FireData == null) return false;
				if (ModuleCopy.FireData.IsNull) return false;
				return true;
			}
		}
		public bool WaterExists
		{
			get
			{
				// Only the assessment itself is checked; its measures, samples and events are read
				// during CreateWater.
				if (ModuleCopy.WaterData == null) return false;
				return true;
			}
		}
		#endregion
		#region Copy classes
		/// <summary>
		/// Holds the maintenance headers of one property, each paired with its data rows, and
		/// writes copies under identity codes it assigns itself.
		/// </summary>
		public class PlannedMaintenanceCollection
		{
			public System.Collections.ArrayList Data;
			/// <summary>
			/// Next header and data codes to assign; -1 means not yet fetched, and once fetched the
			/// values keep advancing across CopyTo calls.
			/// </summary>
			public MaintenanceDao.DataCounter IdentityCounter;
			private MaintenanceDao dao = new MaintenanceDao();

			/// <summary>
			/// Pairs one header with the data rows that point at its MaintenanceHeaderCode.
			/// </summary>
			public struct MaintenanceStore
			{
				public Lifespan.Transfer_Objects.MaintenanceHeader PMHeader;
				public System.Collections.ArrayList PMData;
			}

			/// <summary>
			/// Leaves Data null, so IsNull reports true.
			/// </summary>
			public PlannedMaintenanceCollection()
			{
			}
			public PlannedMaintenanceCollection(int PropertyCode, Lifespan.Common.SQLServer server)
			{
				// Capacity is preset from the header count, and each header's data rows are
				// fetched by that header's code, one query per header.
				System.Collections.ArrayList hdr_list = dao.SelectMultipleMaintenanceHeader(PropertyCode, server);
				Data = new System.Collections.ArrayList(hdr_list.Count);

				for (int i = 0; i < hdr_list.Count; i++)
				{
					MaintenanceStore store = new MaintenanceStore();
					store.PMHeader = (Lifespan.Transfer_Objects.MaintenanceHeader)hdr_list[i];
					store.PMData = dao.SelectMultipleMaintenanceData(store.PMHeader.MaintenanceHeaderCode, server);
					Data.Add(store);
				}

				IdentityCounter = new MaintenanceDao.DataCounter();
				// Both counters start at -1 as the marker that CopyTo must ask the database for
				// the next free identities.
				IdentityCounter.HeaderCode = -1;
				IdentityCounter.DataCode = -1;
			}

			public void CopyTo(Lifespan.Common.SQLServer server, int PropertyCode)
			{
				// Only DataCode is tested for the marker; the fetched counter supplies both codes.
				if (IdentityCounter.DataCode == -1) IdentityCounter = dao.SelectNextAvaliableIdentity(server);
				System.Collections.ArrayList data_list;
				for (int i = 0; i < Data.Count; i++)
				{
					MaintenanceStore store = (MaintenanceStore)Data[i];
					store.PMHeader.PropertyCode = PropertyCode;
					// Codes are set here rather than by the database, so a header and its data
					// rows agree before insert. Example: counter 50/200 with two headers holding
					// three rows and one row gives header 50 with data 200 to 202 and header 51
					// with data 203, leaving the counter at 52/204.
					store.PMHeader.MaintenanceHeaderCode = IdentityCounter.HeaderCode;
					dao.CreateMaintenanceHeaderCopy(store.PMHeader, server);

					data_list = store.PMData;

					for (int j = 0; j < data_list.Count; j++)
					{
						Lifespan.Transfer_Objects.MaintenanceData d = (Lifespan.Transfer_Objects.MaintenanceData)data_list[j];
						d.PropertyCode = PropertyCode;
						d.MaintenanceHeaderCode = IdentityCounter.HeaderCode;
						d.MaintenanceDataCode = IdentityCounter.DataCode;
						dao.CreateMaintenanceDataCopy(d, server);
						IdentityCounter.DataCode++;
					}

					// Advancing only after the inner loop keeps all rows of one header under the
					// same header code.
					IdentityCounter.HeaderCode++;
				}
			}

			/// <summary>
			/// A null or empty header list both mean there is nothing to copy.
			/// </summary>
			public bool IsNull
			{
				get
				{
					if (Data == null) return true;
					if (Data.Count <= 0) return true;
					return false;
				}
			}
		}
		
		/// <summary>
		/// Holds one property's SAP2001 set: the main data row plus its intermediate, calculation,
		/// improvement and improved-intermediate rows, all joined by EnergyCode.
		/// </summary>
		internal class SAP2001Collection
		{
			private SAP2001DataDao data_dao = new SAP2001DataDao();
			private SAP2001EnergyDataIntermediateDao intermediate_dao = new SAP2001EnergyDataIntermediateDao();
			private SAP2001EnergyCalculationDao calculation_dao = new SAP2001EnergyCalculationDao();
			private SAP2001EnergyImprovementDao improvement_dao = new SAP2001EnergyImprovementDao();
			private SAP2001EnergyImprovementIntermediateDao improved_intermediate_dao = new SAP2001EnergyImprovementIntermediateDao();

			private SAP2001Store Data = new SAP2001Store();

			private struct SAP2001Store
			{
				public Lifespan.Transfer_Objects.SAP2001Data SAPData;
				public Lifespan.Transfer_Objects.SAP2001EnergyDataIntermediate Intermediate;
				public Lifespan.Transfer_Objects.SAP2001EnergyCalculation Calculation;
				public Lifespan.Transfer_Objects.SAP2001EnergyImprovement Improvement;
				public Lifespan.Transfer_Objects.SAP2001EnergyImprovementIntermediate ImprovedIntermediate;
			}

			/// <summary>
			/// Energy code used for the copy; -1 until CopyTo fetches the next free one.
			/// </summary>
			public int MaxEnergyCode = -1;
			public SAP2001Collection(int PropertyCode, Lifespan.Common.SQLServer server)
			{
				// The property code is passed as text and only the first returned row is used;
				// with no rows every part stays null, so IsNull reports true.
				ArrayList sap_collection = this.data_dao.SelectSAP2001DataIn(PropertyCode.ToString(), server);

				if (sap_collection.Count > 0)
				{
					this.Data.SAPData = (SAP2001Data)sap_collection[0];
					// The four dependent rows are each looked up by the main row's EnergyCode.
					this.Data.Intermediate = intermediate_dao.SelectSAP2001EnergyDataIntermediate(this.Data.SAPData.EnergyCode, server);
					this.Data.Calculation = calculation_dao.SelectSAP2001EnergyCalculation(this.Data.SAPData.EnergyCode, server);
					this.Data.Improvement = improvement_dao.SelectSAP2001EnergyImprovement(this.Data.SAPData.EnergyCode, server);
					this.Data.ImprovedIntermediate = improved_intermediate_dao.SelectSAP2001EnergyImprovementIntermediate(this.Data.SAPData.EnergyCode, server);
				}
			}
			/// <summary>
			/// Copies this collection of module data using the given property code.
			/// </summary>
			public void CopyTo(Lifespan.Common.SQLServer server, int PropertyCode)
			{
				if (this.IsNull)
				{
					throw new Exception("Unable to copy RdSAP2001 data since the source data is null.");
				}

				// One new energy code is shared by all five rows so they stay linked after the
				// copy.
				if (MaxEnergyCode == -1) MaxEnergyCode = data_dao.SelectNextAvaliableIdentity(server);
				//Edit SAP2001Data
				Data.SAPData.PropertyCode = PropertyCode;
				Data.Intermediate.PropertyCode = PropertyCode;
				Data.Calculation.PropertyCode = PropertyCode;
				Data.Improvement.PropertyCode = PropertyCode;
				Data.ImprovedIntermediate.PropertyCode = PropertyCode;
				//Edit Joint Data
				Data.SAPData.EnergyCode = MaxEnergyCode;
				Data.Intermediate.EnergyCode = MaxEnergyCode;
				Data.Calculation.EnergyCode = MaxEnergyCode;
				Data.Improvement.EnergyCode = MaxEnergyCode;
				Data.ImprovedIntermediate.EnergyCode = MaxEnergyCode;
				//Create objects in database.
				data_dao.CreateSAP2001Data(Data.SAPData, server);
				intermediate_dao.CreateSAP2001EnergyDataIntermediate(Data.Intermediate, server);
				calculation_dao.CreateSAP2001EnergyCalculation(Data.Calculation, server);
				improvement_dao.CreateSAP2001EnergyImprovement(Data.Improvement, server);
				improved_intermediate_dao.CreateSAP2001EnergyImprovementIntermediate(Data.ImprovedIntermediate, server);
			}

			/// <summary>
			/// A set counts as present only when the data, intermediate, calculation, improvement
			/// and improved-intermediate parts were all found.
			/// </summary>
			public bool IsNull
			{
				get
				{
					if (this.Data.SAPData == null) return true;
					if (this.Data.Intermediate == null) return true;
					if (this.Data.Calculation == null) return true;
					if (this.Data.ImprovedIntermediate == null) return true;
					if (this.Data.Improvement == null) return true;
					return false;
				}
			}
		}
		/// <summary>
		/// An inner class used to hold RdSAP2005 data.
		/// </summary>
		internal class SAP2005Collection
		{
			/// <summary>
			/// Two helpers from the RdSAP2005 side: one reads and builds the improvement rows, the
			/// other the reduced data.
			/// </summary>
			private SAP2005ImprovementMeasures improvement_dao = new SAP2005ImprovementMeasures();
			private SAP2005 reduced_dao = new SAP2005();

			private SAP2005Store Data = new SAP2005Store();

			private struct SAP2005Store
			{
				public SAP2005.SAP2005DataReduced ReducedData;
				public Lifespan.RdSAP2005WS.SAP2005Improvements Improvements;
			}
			/// <summary>
			/// Loads all data from the database using the property code.
			/// </summary>
			public SAP2005Collection(int PropertyCode, Lifespan.Common.SQLServer server)
			{
				// The reduced row must exist. If it is missing the constructor returns early,
				// ReducedData stays null, and IsNull reports true. The improvement row is optional.
				DataRow reduced_data = server.GetDataRow("select * from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + PropertyCode + ";");
				DataRow improvement_data = server.GetDataRow("select * from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [PropertyCode] = " + PropertyCode + ";");
				if (reduced_data == null) return;

				this.Data.ReducedData = SAP2005.SAP2005DataReduced_Return(reduced_data);
				if (improvement_data == null) return;
				this.Data.Improvements = improvement_dao.SAP2005Improvements_Return(improvement_data);
			}
			/// <summary>
			/// Copies this collection of module data using the given property code.
			/// </summary>
			public void CopyTo(Lifespan.Common.SQLServer server, int PropertyCode)
			{
				if (this.IsNull)
				{
					throw new Exception("Unable to copy RdSAP2005 data since the source data is null.");
				}

				this.Data.ReducedData.PropertyCode = PropertyCode;
				// CloneType 3 is set on the reduced data before insert; the RdSAP2009 collections
				// set the same value.
				this.Data.ReducedData.CloneType = 3;
				// Reduced data is inserted from SQL text built by the helper; improvements are
				// optional and are written with a separate parameter set.
				server.Execute(this.reduced_dao.CreateSAP2005DataReduced_SQL(Data.ReducedData));
				if (this.Data.Improvements == null) return;
				this.Data.Improvements.PropertyCode = PropertyCode;
				server.Execute(this.improvement_dao.CreateSAP2005Improvements_SQL(Data.Improvements), SAP2005ImprovementMeasures.Parameters(Data.Improvements));
			}

			public bool IsNull
			{
				get
				{
					if (this.Data.ReducedData == null) return true;
					return false;
				}
			}
		}
		/// <summary>
		/// An inner class used to hold RdSAP2009 data.
		/// </summary>
		internal class SAP2009Collection
		{
			RdSap2009ImprovementsLhDao improvement_dao = new RdSap2009ImprovementsLhDao();
			RdSap2009LhDao reduced_dao = new RdSap2009LhDao();
			private SAP2009Store Data = new SAP2009Store();

			private struct SAP2009Store
			{
				public RdSap2009Lh ReducedData;
				public RdSap2009ImprovementsLh Improvements;
			}
			/// <summary>
			/// Loads all data from the database using the property code.
			/// </summary>
			public SAP2009Collection(int PropertyCode, Lifespan.Common.SQLServer server)
			{
				// Both parts are read by property code; IsNull depends only on the reduced part.
				Data.ReducedData = reduced_dao.SelectRdSap2009Lh(PropertyCode, server);
				Data.Improvements = improvement_dao.SelectRdSap2009ImprovementsLh(PropertyCode, server);
			}
			/// <summary>
			/// Copies this collection of module data using the given property code.
			/// </summary>
			public void CopyTo(Lifespan.Common.SQLServer server, int PropertyCode)
			{
				// Throws when no reduced row was loaded; improvements are written only if they
				// were found.
				if (this.IsNull) throw new Exception("Unable to copy RdSAP2005 data since the source data is null.");
				Data.ReducedData.PropertyCode = PropertyCode;
				Data.ReducedData.CloneType = 3;
				reduced_dao.CreateRdSap2009Lh(Data.ReducedData, server);
				if (Data.Improvements == null) return;
				Data.Improvements.PropertyCode = PropertyCode;
				improvement_dao.CreateRdSap2009ImprovementsLh(Data.Improvements, server);
			}

			public bool IsNull
			{
				get
				{
					if (Data.ReducedData == null) return true;
					return false;
				}
			}
		}
		/// <summary>
		/// An inner class used to hold RdSAP2009_991 data.
		/// </summary>
		internal class SAP2009_991Collection
		{
			/// <summary>
			/// Holds the three joined data segments, their extra-field objects, and the improvement
			/// row with its own extra fields.
			/// </summary>
			private SAP2009Store Data = new SAP2009Store();

			private struct SAP2009Store
			{
				public RdSAP2009.SAP2009.RdSAP2009Data ReducedData;
				public RdSAP2009.SAP2009Calculations.SAP2009Improvements Improvements;
				public RdSap2009DataExtraFields_1 extra1;
				public RdSap2009DataExtraFields_2 extra2;
				public RdSap2009DataExtraFields_3 extra3;
				public RdSap2009ImprovementsExtraFields extraimprovements;
			}
			public SAP2009_991Collection(int PropertyCode, Lifespan.Common.SQLServer server)
			{
				string sql = @"
select 
    [991 RdSAP2009-P_Data_RDSAP_991_1].*,
    [991 RdSAP2009-P_Data_RDSAP_991_2].*,
    [991 RdSAP2009-P_Data_RDSAP_991_3].*

from [991 RdSAP2009-P_Data_RDSAP_991_1]
    inner join [991 RdSAP2009-P_Data_RDSAP_991_2]
    on [991 RdSAP2009-P_Data_RDSAP_991_2].[PropertyCode] = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]
    inner join [991 RdSAP2009-P_Data_RDSAP_991_3]
    on [991 RdSAP2009-P_Data_RDSAP_991_3].[PropertyCode] = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]

where [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode] = " + PropertyCode;

				//Load main data.
				DataRow data_row = server.GetDataRow(sql);
				// The same joined row feeds the main data object and all three extra-field
				// readers.
				this.Data.ReducedData = RdSapDataRowReaders.ToRdSAP2009Data(data_row);
				RdSap2009ExtraFieldsDao extra_dao = new RdSap2009ExtraFieldsDao();
				this.Data.extra1 = extra_dao.ToRdSap2009DataExtraFields_1(data_row);
				this.Data.extra2 = extra_dao.ToRdSap2009DataExtraFields_2(data_row);
				this.Data.extra3 = extra_dao.ToRdSap2009DataExtraFields_3(data_row);

				//Load improvement data
				sql = 
@"
select 
    [991 RdSAP2009-P_Improvements_RDSAP].*

from [991 RdSAP2009-P_Improvements_RDSAP]

where [991 RdSAP2009-P_Improvements_RDSAP].[PropertyCode] = " + PropertyCode;

				// Improvements come from a separate single-table query by the same property code.
				data_row = server.GetDataRow(sql);
				Data.Improvements = RdSapDataRowReaders.ToSAP2009Improvements(data_row);
				Data.extraimprovements = extra_dao.ToRdSap2009ImprovementsExtraFields(data_row);
			}
			public void CopyTo(Lifespan.Common.SQLServer server, int PropertyCode)
			{
				if (this.IsNull) throw new Exception("Unable to copy RdSAP2009_991 data since the source data is null.");
				// PropertyCode is changed on the loaded data, so the formatted INSERT values and
				// the later extra-field update both target the new property.
				Data.ReducedData.PropertyCode = PropertyCode;
				Data.extra3.CloneType = 3;

				string table, fields, values;
				RdSAP2009.RdSAP2009Calculations calc = new RdSAP2009.RdSAP2009Calculations();
				//Segment one
				table = "991 RdSAP2009-P_Data_RDSAP_991_1";
				// Field names and values are formatted by segment number 1 to 3, and each set is
				// inserted into the table with that number, in that order.
				fields = calc.FormatReducedEnergyFieldNames(1);
				values = calc.FormatReducedEnergyFieldValues(Data.ReducedData, 1);
				server.Execute("INSERT INTO [" + table + "] (" + fields + ") VALUES (" + values + ")");
				//Segment two
				table = "991 RdSAP2009-P_Data_RDSAP_991_2";
				fields = calc.FormatReducedEnergyFieldNames(2);
				values = calc.FormatReducedEnergyFieldValues(Data.ReducedData, 2);
				server.Execute("INSERT INTO [" + table + "] (" + fields + ") VALUES (" + values + ")");
				//Segment three
				table = "991 RdSAP2009-P_Data_RDSAP_991_3";
				fields = calc.FormatReducedEnergyFieldNames(3);
				values = calc.FormatReducedEnergyFieldValues(Data.ReducedData, 3);
				server.Execute("INSERT INTO [" + table + "] (" + fields + ") VALUES (" + values + ")");
				//Extra data.
				RdSap2009ExtraFieldsDao dao = new RdSap2009ExtraFieldsDao();
				// Extra fields are applied as an update after the three inserts, so the rows they
				// change already exist.
				dao.UpdateExtraFields(Data.extra1, Data.extra2, Data.extra3, Data.ReducedData.PropertyCode, server);

				//Improvement data
				if (Data.Improvements.PropertyCode <= 0) return;
				// Reaching this point means the loaded improvement row had a property code above
				// zero, which is what marks it as present.
				Data.Improvements.PropertyCode = PropertyCode;
				table = "991 RdSAP2009-P_Improvements_RDSAP";
				fields = calc.FormatReducedImprovementFieldNames();
				values = calc.FormatReducedImprovementFieldValues(Data.Improvements);
				server.Execute("INSERT INTO [" + table + "] (" + fields + ") VALUES (" + values + ")");
				// The improvement extra fields are updated after their row is inserted, keyed by
				// the new property code.
				dao.UpdateExtraFields(Data.extraimprovements, Data.ReducedData.PropertyCode, server);
			}
			public bool IsNull
			{
				get
				{
					// Presence is judged by a loaded PropertyCode above zero rather than by a null
					// check.
					if (Data.ReducedData.PropertyCode <= 0) return true;
					return false;
				}
			}
		}
		/// <summary>
		/// An inner class used to hold Fire data.
		/// </summary>
		internal class FireCollection
		{
			/// <summary>
			/// Assessments and the summary are loaded independently, and either may be missing.
			/// </summary>
			private ArrayList fireAssessments;
			private Lifespan.Transfer_Objects.FireSummary fireSummary;

			private FireDAO dao = new FireDAO();

			public FireCollection(int PropertyCode, Lifespan.Common.SQLServer server)
			{
				fireAssessments = dao.SelectMultipleFireAssessment(PropertyCode, server);
				fireSummary = dao.SelectFireSummary(PropertyCode, server);
			}

			public void CopyTo(Lifespan.Common.SQLServer server, int PropertyCode)
			{
				if (this.IsNull) throw new Exception("Unable to copy Fire data since the source data is null.");
				// Starting value for the property whose summary is re-read below; each assessment
				// overwrites it with the code the DAO reports for that assessment.
				int PrevPropertyCode = (fireSummary != null) ? fireSummary.PropertyCode : PropertyCode;

				for (int i = 0; i < fireAssessments.Count; i++)
				{
					FireAssessment obj = (FireAssessment)fireAssessments[i];

					// Hazards and protectors are fetched here at copy time by the source
					// assessment code and type; these DAO calls take no server argument.
					obj.IgnitionSources = dao.SelectMultipleFireHazard(obj.FireAssessmentCode, obj.AssessmentTypeCode, "Source of Ignition");
					obj.FuelSources = dao.SelectMultipleFireHazard(obj.FireAssessmentCode, obj.AssessmentTypeCode, "Source of Fuel");
					obj.OxygenSources = dao.SelectMultipleFireHazard(obj.FireAssessmentCode, obj.AssessmentTypeCode, "Source of Oxygen");
					obj.Protectors = dao.SelectMultipleFireProtector(obj.FireAssessmentCode, obj.AssessmentTypeCode);
					PrevPropertyCode = dao.getPropertyCode(obj.FireAssessmentCode);

					obj.PropertyCode = PropertyCode;
					// The children below take dao.assessmentCode as read after this create, so
					// each assessment must be written before its hazards and protectors.
					dao.CreateFireAssessment(obj, server);

					foreach (FireHazard data in obj.IgnitionSources)
					{
						data.FireAssessmentCode = dao.assessmentCode;
						dao.CreateFireHazard(data, server);
					}
					foreach (FireHazard data in obj.FuelSources)
					{
						data.FireAssessmentCode = dao.assessmentCode;
						dao.CreateFireHazard(data, server);
					}
					foreach (FireHazard data in obj.OxygenSources)
					{
						data.FireAssessmentCode = dao.assessmentCode;
						dao.CreateFireHazard(data, server);
					}
					foreach (FireProtector pr in obj.Protectors)
					{
						pr.FireAssessmentCode = dao.assessmentCode;
						// Protectors also carry a property code, so they get the new one as well.
						pr.PropertyCode = PropertyCode;
						dao.CreateFireProtector(pr, server);
					}
				}

				// The summary is re-read from the database at PrevPropertyCode and cloned rather
				// than taken from the loaded field. Example: with assessments, PrevPropertyCode is
				// what getPropertyCode returned for the last one; with none, it is the loaded
				// summary's own property code.
				if (this.fireSummary == null) return;
				FireSummary sum = (FireSummary)dao.SelectFireSummary(PrevPropertyCode, server).Clone();
				sum.PropertyCode = PropertyCode;
				dao.CreateFireSummary(sum, server);
			}

			public bool IsNull
			{
				get
				{
					// Absent only when there is neither a summary nor any assessment.
					if (this.fireSummary == null && (this.fireAssessments == null || this.fireAssessments.Count == 0)) return true;
					return false;
				}
			}
		}
		#endregion
		#region Internal holding structure
		/// <summary>
		/// Holds all module data available within dwellings, for use while copying other dwellings.
		/// </summary>
		public struct ModuleHolder
		{
			/// <summary>
			/// One member per module; a null member, or an empty list, is what the Exists
			/// properties treat as nothing to copy.
			/// </summary>
			public ArrayList PropertyAttributeData;
			/// <summary>
			/// Only one of DecentHomesData and WHQSData is filled per load, depending on the
			/// application mode.
			/// </summary>
			public Lifespan.Transfer_Objects.DecentHomes DecentHomesData;
			public SAP2001Collection SAP2001DataData;
			public SAP2005Collection SAP2005Data;
			public SAP2009Collection SAP2009Data;
			public SAP2009_991Collection SAP2009_991Data;
			public ArrayList SpecialistSurveyData;
			public ArrayList PhotographData;
			public ArrayList DrawingData;
			public Lifespan.Transfer_Objects.Hhsrs HhsrsData;
			public Lifespan.Transfer_Objects.Ecohomes EcohomesData;
			public Lifespan.Transfer_Objects.Whqs WHQSData;
			public ArrayList DocumentData;
			/// <summary>
			/// Filled only by the one-argument LoadAllSurveyInformation.
			/// </summary>
			public PlannedMaintenanceCollection MaintenanceHeaderData;
			public ArrayList ApplianceData;
			public ArrayList AsbestosData;
			public FireCollection FireData;
			public Lifespan.Transfer_Objects.WaterAssessment WaterData;
		}
		#endregion
	}
}
