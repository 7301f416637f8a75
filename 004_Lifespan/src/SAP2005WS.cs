/*
 * Sends a locally held reduced SAP 2005 survey record to a remote RdSAP 2005 SOAP service and
 * returns what the service computes: a set of improvement measures, a recalculated set, a report
 * string, or a success flag for storing the survey in an online account. Each operation creates a
 * fresh TransferData client and gives it the proxy that Utilities.SetupProxyAccessAsRequired
 * returns for the service URL. When an operation starts from local data, it first copies that data
 * into the service's own SAP2005DataReduced type through
 * SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS. Every step is written to the one LogFile
 * created in the constructor, between section header and footer entries. The operations differ in
 * how failures reach the user: some show a message box and return null or false, one wraps the
 * error with the property's UPRN and rethrows it, and one lets exceptions pass straight to its
 * caller.
 */
using System;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// Each method creates its own service client as a local variable. Only the log and the most
    /// recently converted record persist between calls, so the public methods can be called in any
    /// order.
    /// </summary>
    public class SAP2005WS
    {
        public Lifespan.RdSAP2005WS.SAP2005Improvements SAP2005ImprovementsWS;
        /// <summary>
        /// Overwritten with the service-side copy of the input every time RdSAP2005_Improvement,
        /// RdSAP2005_Improvement_EPCReport or RdSAP2005_PostToCompanyAccount converts local data.
        /// Conversion happens before the service call, so the field holds the new record even when
        /// that call then fails. Its type is the one RdSAP2005_Improvement_Recalculate takes as its
        /// first argument.
        /// </summary>
        public Lifespan.RdSAP2005WS.SAP2005DataReduced SAP2005DataReducedWS;
        /// <summary>
        /// Shared by every method, the converters included, so all their entries go to the same
        /// log; each method brackets its entries with section header and footer calls.
        /// </summary>
        LogFile mLogs;

        public SAP2005WS()
        {
            // One LogFile per instance, constructed with this class's name; every method below
            // writes to it.
            mLogs = new Lifespan.Core.LogFile("SAP2005WS");
        }


        /// <summary>
        /// Converts the local record, sends it to the service's RdSAP2005_Improvement operation and
        /// returns the improvement set the service answers with. A null record skips the service
        /// entirely and returns null. A WebException is shown to the user and also yields null, so
        /// a null return does not tell the caller which of the two happened. Any other exception is
        /// logged and rethrown, wrapped in a new Exception whose message is the property's UPRN,
        /// with the original as InnerException.
        /// </summary>
        public Lifespan.RdSAP2005WS.SAP2005Improvements RdSAP2005_Improvement(SAP2005.SAP2005DataReduced SAP2005DataReduced)
        {
            mLogs.WriteLogSectionHeader("RdSAP2005_Improvement Started...");
            // Checked before any client is created, so null input costs no proxy detection or
            // network work.
            if (SAP2005DataReduced != null)
            {
                try
                {
                    // A new client per call; its Url, Timeout and UserAgent are whatever the
                    // generated class starts with, and they are logged so a failed call can be
                    // matched to the endpoint and settings it used.
                    RdSAP2005WS.TransferData transferData = new Lifespan.RdSAP2005WS.TransferData();

                    mLogs.WriteToLog("Timeout of service is " + transferData.Timeout);
                    mLogs.WriteToLog("User Agent is " + transferData.UserAgent);

                    mLogs.WriteToLog("Setting proxy for URL " + transferData.Url);
                    System.Net.IWebProxy systemWebProxy;
                    // Returns the proxy to use for this URL, or null when none is detected; both
                    // outcomes are logged below, and the result is assigned to the client either
                    // way.
                    systemWebProxy = Lifespan.Core.Utilities.SetupProxyAccessAsRequired(mLogs, transferData.Url);

                    if (systemWebProxy != null)
                    {
                        mLogs.WriteToLog("Proxy has been set.");
                        // GetProxy gives the proxy address resolved for this exact URL. Building
                        // the Uri here throws if transferData.Url is not a valid absolute URI, and
                        // that exception ends up in the general catch below.
                        mLogs.WriteToLog("Proxy for URL is " + systemWebProxy.GetProxy(new Uri(transferData.Url)));
                    }
                    else
                    {
                        mLogs.WriteToLog("Not using a proxy.  None detected.");
                    }

                    // Must be set before the service call for the request to use it.
                    transferData.Proxy = systemWebProxy;

                    // Convert SAP2005DataReduced data...
                    mLogs.WriteToLog("Converting data...");
                    // Stored in the public field as well as sent, so SAP2005DataReducedWS reflects
                    // this input from here on.
                    SAP2005DataReducedWS = SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS(SAP2005DataReduced);
                    mLogs.WriteToLog("Data converted.");

                    mLogs.WriteToLog("Calling RdSAP2005_Improvement...");
                    // Blocking web service call; its result is returned as it arrives, without
                    // inspection.
                    RdSAP2005WS.SAP2005Improvements returnValue = transferData.RdSAP2005_Improvement(SAP2005DataReducedWS);
                    mLogs.WriteToLog("Call to RdSAP2005_Improvement Completed.");
                    mLogs.WriteLogSectionFooter("RdSAP2005_Improvement Finished");
                    return returnValue;
                }
                catch (System.Net.WebException ex)
                {
                    // This clause must come before the general Exception clause, because the
                    // compiler rejects a specific catch placed after a more general one.
                    mLogs.WriteExceptionToLog(ex.ToString());
                    // The user is asked to check the internet connection and is shown the
                    // exception's own message; the full exception text has already gone to the
                    // log.
                    MessageBox.Show("A connection error was detected when attempting to connect to sapservice.example.\r\nPlease ensure you are connected to the internet.\r\n\r\n" + ex.Message,
                                     "Connection Error",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error);
                    // There is no finally block in this method, so each exit path writes its own
                    // footer before it returns or throws.
                    mLogs.WriteLogSectionFooter("RdSAP2005_Improvement Finished");
                    return null;
                }
                catch (Exception ex)
                {
                    // Any other failure lands here, for example a fault returned by the service or
                    // an invalid URL while logging the proxy.
                    mLogs.WriteExceptionToLog(ex.ToString());

                    // The UPRN lookup runs inside the catch. If the lookup itself throws, that new
                    // exception propagates in place of the original one, and the footer below is
                    // not written.
                    Lifespan.Data_Access_Objects.AddressDao addressDao = new Lifespan.Data_Access_Objects.AddressDao();
                    // PropertyCode goes through ConvertAdapter.ToInt32 because GetUprn is called
                    // with an int key.
                    string UPRN = addressDao.GetUprn(Lifespan.Common.ConvertAdapter.ToInt32(SAP2005DataReduced.PropertyCode));

                    mLogs.WriteToLog("Re-throwing Exception with UPRN " + UPRN);
                    mLogs.WriteLogSectionFooter("RdSAP2005_Improvement Finished");
                    // The UPRN becomes the new exception's Message and the original is kept as
                    // InnerException. Callers that catch it can therefore tell which property
                    // failed and still reach the underlying cause.
                    throw new Exception(UPRN, ex);
                }
            }
            else
            {
                // A null record produces no message box; only this log entry records it.
                mLogs.WriteToLog("Data was NULL.");
                mLogs.WriteLogSectionFooter("RdSAP2005_Improvement Finished");
                return null;
            }
        }

        /// <summary>
        /// Sends already converted service-side data, plus an existing improvement set, to the
        /// RdSAP2005_Improvement_Recalculate operation and returns the recalculated set. Nothing is
        /// converted here, so callers pass objects of the service's own types, for example
        /// SAP2005DataReducedWS after an earlier conversion and a set returned by
        /// RdSAP2005_Improvement. A null data argument returns null. Any exception is logged and
        /// shown in a message box, then null is returned.
        /// </summary>
        public Lifespan.RdSAP2005WS.SAP2005Improvements RdSAP2005_Improvement_Recalculate(Lifespan.RdSAP2005WS.SAP2005DataReduced SAP2005DataReducedWSIn, Lifespan.RdSAP2005WS.SAP2005Improvements SAP2005ImprovementsWSIn)
        {
            // The section header is written inside the try as well, so even a logging failure
            // there is reported to the user as a calculation problem.
            try
            {
                mLogs.WriteLogSectionHeader("RdSAP2005_Improvement_Recalculate Started...");

                // Only the data argument is checked; the improvement set is passed to the service
                // as given, whether or not it is null.
                if (SAP2005DataReducedWSIn != null)
                {
                    // Created only after the null check, so null data never builds a client.
                    Lifespan.RdSAP2005WS.TransferData transferData = new Lifespan.RdSAP2005WS.TransferData();

                    mLogs.WriteToLog("Calling RdSAP Web Service...");
                    mLogs.WriteToLog("Url: " + transferData.Url);
                    mLogs.WriteToLog("Timeout: " + transferData.Timeout);
                    mLogs.WriteToLog("Detecting proxy...");
                    // The detected proxy is assigned without logging whether one was found, unlike
                    // the first operation above.
                    transferData.Proxy = Utilities.SetupProxyAccessAsRequired(mLogs, transferData.Url);
                    mLogs.WriteToLog("Calling WS RdSAP2005_Improvement_Recalculate...");

                    Lifespan.RdSAP2005WS.SAP2005Improvements returnValue = transferData.RdSAP2005_Improvement_Recalculate(SAP2005DataReducedWSIn, SAP2005ImprovementsWSIn);

                    mLogs.WriteToLog("Call WS RdSAP2005_Improvement_Recalculate Completed.");

                    // A successful call returns here, before the footer below, so its log section
                    // has no closing footer entry.
                    return returnValue;
                }
            }
            catch (Exception ex)
            {
                // Every exception type, WebException and SOAP faults included, takes this one
                // path: it is logged, shown, then null is returned.
                mLogs.WriteExceptionToLog(ex.ToString());

                // ex.Message is appended as it is here, whereas the account-posting path passes
                // SOAP fault text through Utilities.ParseSoapExceptionText first.
                MessageBox.Show("Sorry we experienced difficulties calculating your improvement measures.\r\n\r\n" + ex.Message,
                                "Unable to calculate",
                                System.Windows.Forms.MessageBoxButtons.OK,
                                System.Windows.Forms.MessageBoxIcon.Error);
            }

            // Reached only when the data argument was null or an exception was caught; both cases
            // return null.
            mLogs.WriteLogSectionFooter("RdSAP2005_Improvement_Recalculate Complete.");
            return null;
        }

        /// <summary>
        /// Asks the service for an EPC report built from the local record, the property address and
        /// the improvements already chosen, and returns the string the service sends back. This
        /// method has no try/catch and no null checks. A null record or address, a proxy or
        /// conversion failure, or a service error therefore surfaces as an exception to the caller,
        /// and in that case the section footer is not written.
        /// </summary>
        public string RdSAP2005_Improvement_EPCReport(SAP2005.SAP2005DataReduced SAP2005DataReduced, Lifespan.Transfer_Objects.Address EPCAddress, Lifespan.RdSAP2005WS.SAP2005Improvements CurrentImprovements)
        {
            mLogs.WriteLogSectionHeader("RdSAP2005_Improvement_EPCReport");
            Lifespan.RdSAP2005WS.TransferData transferData = new Lifespan.RdSAP2005WS.TransferData();

            mLogs.WriteToLog("Configuring Proxy...");
            transferData.Proxy = Utilities.SetupProxyAccessAsRequired(mLogs, transferData.Url);
            // Also replaces SAP2005DataReducedWS, and the replaced value is what gets sent below.
            SAP2005DataReducedWS = SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS(SAP2005DataReduced);

            mLogs.WriteToLog("Setting Survey Address details (" + EPCAddress.UPRN + ")...");
            // Only the five address fields below are copied into the survey details; any other
            // members of SAP2005SurveyDetails keep the values a new instance has.
            Lifespan.RdSAP2005WS.SAP2005SurveyDetails sap2005SurveyDetails = new Lifespan.RdSAP2005WS.SAP2005SurveyDetails();
            sap2005SurveyDetails.address1 = EPCAddress.Address1;
            sap2005SurveyDetails.address2 = EPCAddress.Address2;
            sap2005SurveyDetails.town = EPCAddress.Town;
            sap2005SurveyDetails.postcode = EPCAddress.Postcode;
            // The report call receives the address's UPRN field, whereas the account-posting path
            // sends GovernmentUPRN as its UPRN.
            sap2005SurveyDetails.uprn = EPCAddress.UPRN;

            mLogs.WriteToLog("Calling Service RdSAP2005_Improvement_EPCReport...");
            // CurrentImprovements is forwarded without a null check.
            string returnValue = transferData.RdSAP2005_Improvement_EPCReport(SAP2005DataReducedWS, sap2005SurveyDetails, CurrentImprovements);

            mLogs.WriteToLog("Call RdSAP2005_Improvement_EPCReport Complete.");
            mLogs.WriteLogSectionFooter("RdSAP2005_Improvement_EPCReport");
            return returnValue;
        }

        /// <summary>
        /// Stores the survey in an online account. It sends the converted record, a
        /// SurveysProperties object built from the address and survey data, and the username and
        /// password held in SystemSettings, then returns the service's success flag. JobID and
        /// UserID are copied into that object unchanged. Any exception shows a message box and
        /// returns false, so false means either that the service answered false or that the call
        /// failed. The finally block writes the section footer on every path.
        /// </summary>
        public bool RdSAP2005_PostToCompanyAccount(SAP2005.SAP2005DataReduced sAP2005DataReduced, Transfer_Objects.Address address, int JobID, int UserID)
        {
            // The section header is inside the try, so even a logging failure there ends in the
            // message box and a false return, and the finally block still writes the footer.
            try
            {
                mLogs.WriteLogSectionHeader("RdSAP2005_PostToCompanyAccount");
                Lifespan.RdSAP2005WS.TransferData transferData = new Lifespan.RdSAP2005WS.TransferData();

                mLogs.WriteToLog("Detecting proxy...");
                transferData.Proxy = Utilities.SetupProxyAccessAsRequired(mLogs, transferData.Url);

                // Replaces SAP2005DataReducedWS before anything is posted, so the field changes
                // even if the post later fails.
                SAP2005DataReducedWS = SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS(sAP2005DataReduced);

                // The converter fills the address fields and survey date; the four assignments
                // after it add values it does not set and replace one it did.
                Lifespan.RdSAP2005WS.SurveysProperties surveysProperties_WS = SurveysProperties_ConvertTo_SurveysPropertiesWS(sAP2005DataReduced, address);
                surveysProperties_WS.JobID = JobID;
                surveysProperties_WS.UserID = UserID;
                surveysProperties_WS.SurveyorName = sAP2005DataReduced.SurveyorName;
                // Replaces the Comments value the converter took from the address, so the survey
                // record's own comments are what get posted.
                surveysProperties_WS.Comments =     sAP2005DataReduced.Comments;

                mLogs.WriteToLog("Calling RdSAP2005_PostToCompanyAccount...");
                mLogs.WriteToLog("Timeout: " + transferData.Timeout);
                mLogs.WriteToLog("Url: " + transferData.Url);

                // The credentials are read from SystemSettings at call time, so a change to those
                // settings applies to the next post without a new instance.
                bool returnValue = transferData.RdSAP2005_PostToCompanyAccount(SAP2005DataReducedWS, surveysProperties_WS, Lifespan.SystemSettings.RdSap2005Username, Lifespan.SystemSettings.RdSap2005Password);

                mLogs.WriteToLog("Call to RdSAP2005_PostToCompanyAccount Completed.");

                return returnValue;
            }
            catch (System.Web.Services.Protocols.SoapException ex)
            {
                // A fault returned by the service arrives as SoapException. Its Message goes
                // through Utilities.ParseSoapExceptionText before display, while the log keeps the
                // full unparsed exception text.
                mLogs.WriteExceptionToLog(ex.ToString());

                MessageBox.Show("Sorry we experienced difficulties storing this property into your sapservice.example account.\r\n\r\n" + Utilities.ParseSoapExceptionText(ex.Message),
                                "Survey copy failed",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error);

                return false;
            }
            catch (Exception ex)
            {
                // Everything else, including connection failures and conversion errors, shows the
                // raw exception message.
                mLogs.WriteExceptionToLog(ex.ToString());

                MessageBox.Show("Sorry we experienced difficulties storing this property into your sapservice.example account.\r\n\r\n" + ex.Message,
                                "Survey copy failed",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
                return false;
            }
            finally
            {
                // Runs after the return in the try or in either catch, so the footer is written
                // once per call whatever the outcome.
                mLogs.WriteLogSectionFooter("RdSAP2005_PostToCompanyAccount");
            }
        }

        /// <summary>
        /// Builds a new service-side SAP2005DataReduced by copying each listed property, by plain
        /// assignment, from the local record's property of the same name; no value is validated or
        /// changed. Three nullable dates, SurveyDate, BoilerDatabaseDate and EDDate, are copied
        /// only when they hold a value; otherwise the target keeps what a new instance holds. A
        /// null argument throws NullReferenceException at the first copy, after the header and
        /// before any footer. A property missing from this list keeps its default and is sent that
        /// way.
        /// </summary>
        public Lifespan.RdSAP2005WS.SAP2005DataReduced SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS(SAP2005.SAP2005DataReduced SAP2005DataReduced)
        {
            mLogs.WriteLogSectionHeader("SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS");

            Lifespan.RdSAP2005WS.SAP2005DataReduced toReturn;
            // Always a fresh object, so nothing from an earlier conversion, including the current
            // SAP2005DataReducedWS value, carries into this one.
            toReturn = new Lifespan.RdSAP2005WS.SAP2005DataReduced();
            {
                toReturn.AgeBandExtension = SAP2005DataReduced.AgeBandExtension;
                toReturn.AgeBandMain = SAP2005DataReduced.AgeBandMain;
                toReturn.AgeBandRoof = SAP2005DataReduced.AgeBandRoof;
                toReturn.BasementFloorArea = SAP2005DataReduced.BasementFloorArea;
                toReturn.BasementFloorHeight = SAP2005DataReduced.BasementFloorHeight;
                toReturn.BasementFloorPerimeter = SAP2005DataReduced.BasementFloorPerimeter;
                toReturn.BasementPresent = SAP2005DataReduced.BasementPresent;
                toReturn.BlockCorridorType = SAP2005DataReduced.BlockCorridorType;
                toReturn.BlockFloorLevel = SAP2005DataReduced.BlockFloorLevel;
                toReturn.BlockFloorType = SAP2005DataReduced.BlockFloorType;
                toReturn.BlockNoOfStoreys = SAP2005DataReduced.BlockNoOfStoreys;
                toReturn.BlockWallLength = SAP2005DataReduced.BlockWallLength;
                toReturn.BoilerEfficiency = SAP2005DataReduced.BoilerEfficiency;
                toReturn.BoilerManufacturer = SAP2005DataReduced.BoilerManufacturer;
                toReturn.BoilerModel = SAP2005DataReduced.BoilerModel;
                toReturn.BoilerSelect = SAP2005DataReduced.BoilerSelect;
                toReturn.BoilerVersion = SAP2005DataReduced.BoilerVersion;
                toReturn.CO2Emissions = SAP2005DataReduced.CO2Emissions;
                toReturn.Competency = SAP2005DataReduced.Competency;
                toReturn.ConservatoryArea = SAP2005DataReduced.ConservatoryArea;
                toReturn.ConservatoryDoubleGlazed = SAP2005DataReduced.ConservatoryDoubleGlazed;
                toReturn.ConservatoryHeight = SAP2005DataReduced.ConservatoryHeight;
                toReturn.ConservatoryPerimeter = SAP2005DataReduced.ConservatoryPerimeter;
                toReturn.ConservatoryPresent = SAP2005DataReduced.ConservatoryPresent;
                toReturn.CylinderInsulationThickness = SAP2005DataReduced.CylinderInsulationThickness;
                toReturn.CylinderInsulationType = SAP2005DataReduced.CylinderInsulationType;
                toReturn.CylinderSize = SAP2005DataReduced.CylinderSize;
                toReturn.CylinderStatPresent = SAP2005DataReduced.CylinderStatPresent;
                toReturn.DERrating = SAP2005DataReduced.DERrating;
                toReturn.DERValue = SAP2005DataReduced.DERValue;
                toReturn.DimensionType = SAP2005DataReduced.DimensionType;
                toReturn.DoubleGlazingInstalledMain = SAP2005DataReduced.DoubleGlazingInstalledMain;
                toReturn.DoubleGlazingPercentageMain = SAP2005DataReduced.DoubleGlazingPercentageMain;
                toReturn.DwellingType1 = SAP2005DataReduced.DwellingType1;
                toReturn.DwellingType2 = SAP2005DataReduced.DwellingType2;
                toReturn.EIBand = SAP2005DataReduced.EIBand;
                toReturn.EIRating = SAP2005DataReduced.EIRating;
                toReturn.EIValue = SAP2005DataReduced.EIValue;
                toReturn.EnergyCode = SAP2005DataReduced.EnergyCode;
                toReturn.EnergyCost = SAP2005DataReduced.EnergyCost;
                toReturn.FirstFloorArea = SAP2005DataReduced.FirstFloorArea;
                toReturn.FirstFloorAreaExtension = SAP2005DataReduced.FirstFloorAreaExtension;
                toReturn.FirstFloorHeight = SAP2005DataReduced.FirstFloorHeight;
                toReturn.FirstFloorHeightExtension = SAP2005DataReduced.FirstFloorHeightExtension;
                toReturn.GroundFloorArea = SAP2005DataReduced.GroundFloorArea;
                toReturn.GroundFloorAreaExtension = SAP2005DataReduced.GroundFloorAreaExtension;
                toReturn.GroundFloorHeight = SAP2005DataReduced.GroundFloorHeight;
                toReturn.GroundFloorHeightExtension = SAP2005DataReduced.GroundFloorHeightExtension;
                toReturn.GroundFloorPerimeter = SAP2005DataReduced.GroundFloorPerimeter;
                toReturn.GroundFloorPerimeterExtension = SAP2005DataReduced.GroundFloorPerimeterExtension;
                toReturn.LELPercentage = SAP2005DataReduced.LELPercentage;
                toReturn.MainsGasAvailable = SAP2005DataReduced.MainsGasAvailable;
                toReturn.NoOfOpenChimneys = SAP2005DataReduced.NoOfOpenChimneys;
                toReturn.NoOfRooms = SAP2005DataReduced.NoOfRooms;
                toReturn.NoOfStoreys = SAP2005DataReduced.NoOfStoreys;
                toReturn.NoOfStoreysExtension = SAP2005DataReduced.NoOfStoreysExtension;
                toReturn.PrimaryEnergy = SAP2005DataReduced.PrimaryEnergy;
                toReturn.PrimaryEnergyM2 = SAP2005DataReduced.PrimaryEnergyM2;
                toReturn.PrimaryHeatingControlType = SAP2005DataReduced.PrimaryHeatingControlType;
                toReturn.PrimaryHeatingEmitterType = SAP2005DataReduced.PrimaryHeatingEmitterType;
                toReturn.PrimaryHeatingType1 = SAP2005DataReduced.PrimaryHeatingType1;
                toReturn.PrimaryHeatingType2 = SAP2005DataReduced.PrimaryHeatingType2;
                toReturn.PrimaryHeatingType3 = SAP2005DataReduced.PrimaryHeatingType3;
                toReturn.PrimaryHeatingType4 = SAP2005DataReduced.PrimaryHeatingType4;
                toReturn.PropertyCode = SAP2005DataReduced.PropertyCode;
                toReturn.PVPercentage = SAP2005DataReduced.PVPercentage;
                toReturn.PVPresent = SAP2005DataReduced.PVPresent;
                toReturn.Region = SAP2005DataReduced.Region;
                toReturn.RoofConstructionExtension = SAP2005DataReduced.RoofConstructionExtension;
                toReturn.RoofConstructionMain = SAP2005DataReduced.RoofConstructionMain;
                toReturn.RoofFloorArea = SAP2005DataReduced.RoofFloorArea;
                toReturn.RoofInsulationThicknessExtension = SAP2005DataReduced.RoofInsulationThicknessExtension;
                toReturn.RoofInsulationThicknessMain = SAP2005DataReduced.RoofInsulationThicknessMain;
                toReturn.RoofInsulationTypeExtension = SAP2005DataReduced.RoofInsulationTypeExtension;
                toReturn.RoofInsulationTypeMain = SAP2005DataReduced.RoofInsulationTypeMain;
                toReturn.SAPBand = SAP2005DataReduced.SAPBand;
                toReturn.SAPrating = SAP2005DataReduced.SAPrating;
                toReturn.SAPSystem = SAP2005DataReduced.SAPSystem;
                toReturn.SAPValue = SAP2005DataReduced.SAPValue;
                toReturn.SAPversion = SAP2005DataReduced.SAPversion;
                toReturn.SecondaryHeatingType1 = SAP2005DataReduced.SecondaryHeatingType1;
                toReturn.SecondaryHeatingType2 = SAP2005DataReduced.SecondaryHeatingType2;
                toReturn.SecondFloorArea = SAP2005DataReduced.SecondFloorArea;
                toReturn.SecondFloorAreaExtension = SAP2005DataReduced.SecondFloorAreaExtension;
                toReturn.SecondFloorHeight = SAP2005DataReduced.SecondFloorHeight;
                toReturn.SecondFloorHeightExtension = SAP2005DataReduced.SecondFloorHeightExtension;
                toReturn.SolarHeatingPresent = SAP2005DataReduced.SolarHeatingPresent;

                // The local survey date is nullable, and reading Value on an empty one would throw
                // InvalidOperationException, so an absent date is simply not copied.
                if (SAP2005DataReduced.SurveyDate.HasValue)
                {
                    toReturn.SurveyDate = SAP2005DataReduced.SurveyDate.Value;
                }

                toReturn.TERRating = SAP2005DataReduced.TERRating;
                toReturn.TERValue = SAP2005DataReduced.TERValue;
                toReturn.ThirdFloorArea = SAP2005DataReduced.ThirdFloorArea;
                toReturn.ThirdFloorAreaExtension = SAP2005DataReduced.ThirdFloorAreaExtension;
                toReturn.ThirdFloorHeight = SAP2005DataReduced.ThirdFloorHeight;
                toReturn.ThirdFloorHeightExtension = SAP2005DataReduced.ThirdFloorHeightExtension;
                toReturn.VentilationType = SAP2005DataReduced.VentilationType;
                toReturn.WallAreaAlt = SAP2005DataReduced.WallAreaAlt;
                toReturn.WallConstructionAlt = SAP2005DataReduced.WallConstructionAlt;
                toReturn.WallConstructionExtension = SAP2005DataReduced.WallConstructionExtension;
                toReturn.WallConstructionMain = SAP2005DataReduced.WallConstructionMain;
                toReturn.WallInsulationAlt = SAP2005DataReduced.WallInsulationAlt;
                toReturn.WallInsulationExtension = SAP2005DataReduced.WallInsulationExtension;
                toReturn.WallInsulationMain = SAP2005DataReduced.WallInsulationMain;
                toReturn.WallLocationAlt = SAP2005DataReduced.WallLocationAlt;
                toReturn.WaterHeatingType = SAP2005DataReduced.WaterHeatingType;
                toReturn.WindowAreaMain = SAP2005DataReduced.WindowAreaMain;
                toReturn.BoilerDatabaseVersion = SAP2005DataReduced.BoilerDatabaseVersion;

                // Same rule as SurveyDate: an empty boiler database date leaves the target's
                // default in place.
                if (SAP2005DataReduced.BoilerDatabaseDate.HasValue)
                {
                    toReturn.BoilerDatabaseDate = SAP2005DataReduced.BoilerDatabaseDate.Value;
                }

                toReturn.BoilerCode = SAP2005DataReduced.BoilerCode;
                toReturn.AutoFanAssisted = SAP2005DataReduced.AutoFanAssisted;
                toReturn.NoOfWarmAir = SAP2005DataReduced.NoOfWarmAir;
                toReturn.CHPFuel = SAP2005DataReduced.CHPFuel;
                toReturn.MainsDistributionType = SAP2005DataReduced.MainsDistributionType;
                toReturn.CHPfraction = SAP2005DataReduced.CHPfraction;
                toReturn.CHPElectricalEfficiency = SAP2005DataReduced.CHPElectricalEfficiency;
                toReturn.CHPHeatEfficiency = SAP2005DataReduced.CHPHeatEfficiency;
                toReturn.FlueType = SAP2005DataReduced.FlueType;
                toReturn.FanAssistedPresent = SAP2005DataReduced.FanAssistedPresent;
                toReturn.MeterType = SAP2005DataReduced.MeterType;
                toReturn.NoOfHeatedRooms = SAP2005DataReduced.NoOfHeatedRooms;
                toReturn.FirstFloorPerimeter = SAP2005DataReduced.FirstFloorPerimeter;
                toReturn.SecondFloorPerimeter = SAP2005DataReduced.SecondFloorPerimeter;
                toReturn.ThirdFloorPerimeter = SAP2005DataReduced.ThirdFloorPerimeter;
                toReturn.FirstFloorPerimeterExtension = SAP2005DataReduced.FirstFloorPerimeterExtension;
                toReturn.SecondFloorPerimeterExtension = SAP2005DataReduced.SecondFloorPerimeterExtension;
                toReturn.ThirdFloorPerimeterExtension = SAP2005DataReduced.ThirdFloorPerimeterExtension;
                toReturn.PrimaryHeatingGroup = SAP2005DataReduced.PrimaryHeatingGroup;
                toReturn.CondensingBoiler = SAP2005DataReduced.CondensingBoiler;
                toReturn.AgeBandExtension2 = SAP2005DataReduced.AgeBandExtension2;
                toReturn.NoOfStoreysExtension2 = SAP2005DataReduced.NoOfStoreysExtension2;
                toReturn.WallConstructionExtension2 = SAP2005DataReduced.WallConstructionExtension2;
                toReturn.WallInsulationExtension2 = SAP2005DataReduced.WallInsulationExtension2;
                toReturn.RoofConstructionExtension2 = SAP2005DataReduced.RoofConstructionExtension2;
                toReturn.RoofInsulationTypeExtension2 = SAP2005DataReduced.RoofInsulationTypeExtension2;
                toReturn.RoofInsulationThicknessExtension2 = SAP2005DataReduced.RoofInsulationThicknessExtension2;
                toReturn.WindowLocation1 = SAP2005DataReduced.WindowLocation1;
                toReturn.WindowLocation2 = SAP2005DataReduced.WindowLocation2;
                toReturn.WindowLocation3 = SAP2005DataReduced.WindowLocation3;
                toReturn.WindowLocation4 = SAP2005DataReduced.WindowLocation4;
                toReturn.WindowLocation5 = SAP2005DataReduced.WindowLocation5;
                toReturn.WindowLocation6 = SAP2005DataReduced.WindowLocation6;
                toReturn.WindowLocation7 = SAP2005DataReduced.WindowLocation7;
                toReturn.WindowLocation8 = SAP2005DataReduced.WindowLocation8;
                toReturn.WindowLocation9 = SAP2005DataReduced.WindowLocation9;
                toReturn.WindowLocation10 = SAP2005DataReduced.WindowLocation10;
                toReturn.WindowLocation11 = SAP2005DataReduced.WindowLocation11;
                toReturn.WindowLocation12 = SAP2005DataReduced.WindowLocation12;
                toReturn.WindowType1 = SAP2005DataReduced.WindowType1;
                toReturn.WindowType2 = SAP2005DataReduced.WindowType2;
                toReturn.WindowType3 = SAP2005DataReduced.WindowType3;
                toReturn.WindowType4 = SAP2005DataReduced.WindowType4;
                toReturn.WindowType5 = SAP2005DataReduced.WindowType5;
                toReturn.WindowType6 = SAP2005DataReduced.WindowType6;
                toReturn.WindowType7 = SAP2005DataReduced.WindowType7;
                toReturn.WindowType8 = SAP2005DataReduced.WindowType8;
                toReturn.WindowType9 = SAP2005DataReduced.WindowType9;
                toReturn.WindowType10 = SAP2005DataReduced.WindowType10;
                toReturn.WindowType11 = SAP2005DataReduced.WindowType11;
                toReturn.WindowType12 = SAP2005DataReduced.WindowType12;
                toReturn.WindowArea1 = SAP2005DataReduced.WindowArea1;
                toReturn.WindowArea2 = SAP2005DataReduced.WindowArea2;
                toReturn.WindowArea3 = SAP2005DataReduced.WindowArea3;
                toReturn.WindowArea4 = SAP2005DataReduced.WindowArea4;
                toReturn.WindowArea5 = SAP2005DataReduced.WindowArea5;
                toReturn.WindowArea6 = SAP2005DataReduced.WindowArea6;
                toReturn.WindowArea7 = SAP2005DataReduced.WindowArea7;
                toReturn.WindowArea8 = SAP2005DataReduced.WindowArea8;
                toReturn.WindowArea9 = SAP2005DataReduced.WindowArea9;
                toReturn.WindowArea10 = SAP2005DataReduced.WindowArea10;
                toReturn.WindowArea11 = SAP2005DataReduced.WindowArea11;
                toReturn.WindowArea12 = SAP2005DataReduced.WindowArea12;
                toReturn.FourthFloorArea = SAP2005DataReduced.FourthFloorArea;
                toReturn.FifthFloorArea = SAP2005DataReduced.FifthFloorArea;
                toReturn.SixthFloorArea = SAP2005DataReduced.SixthFloorArea;
                toReturn.SeventhFloorArea = SAP2005DataReduced.SeventhFloorArea;
                toReturn.FourthFloorHeight = SAP2005DataReduced.FourthFloorHeight;
                toReturn.FifthFloorHeight = SAP2005DataReduced.FifthFloorHeight;
                toReturn.SixthFloorHeight = SAP2005DataReduced.SixthFloorHeight;
                toReturn.SeventhFloorHeight = SAP2005DataReduced.SeventhFloorHeight;
                toReturn.FourthFloorPerimeter = SAP2005DataReduced.FourthFloorPerimeter;
                toReturn.FifthFloorPerimeter = SAP2005DataReduced.FifthFloorPerimeter;
                toReturn.SixthFloorPerimeter = SAP2005DataReduced.SixthFloorPerimeter;
                toReturn.SeventhFloorPerimeter = SAP2005DataReduced.SeventhFloorPerimeter;
                toReturn.FourthFloorAreaExtension = SAP2005DataReduced.FourthFloorAreaExtension;
                toReturn.FifthFloorAreaExtension = SAP2005DataReduced.FifthFloorAreaExtension;
                toReturn.SixthFloorAreaExtension = SAP2005DataReduced.SixthFloorAreaExtension;
                toReturn.SeventhFloorAreaExtension = SAP2005DataReduced.SeventhFloorAreaExtension;
                toReturn.FourthFloorHeightExtension = SAP2005DataReduced.FourthFloorHeightExtension;
                toReturn.FifthFloorHeightExtension = SAP2005DataReduced.FifthFloorHeightExtension;
                toReturn.SixthFloorHeightExtension = SAP2005DataReduced.SixthFloorHeightExtension;
                toReturn.SeventhFloorHeightExtension = SAP2005DataReduced.SeventhFloorHeightExtension;
                toReturn.FourthFloorPerimeterExtension = SAP2005DataReduced.FourthFloorPerimeterExtension;
                toReturn.FifthFloorPerimeterExtension = SAP2005DataReduced.FifthFloorPerimeterExtension;
                toReturn.SixthFloorPerimeterExtension = SAP2005DataReduced.SixthFloorPerimeterExtension;
                toReturn.SeventhFloorPerimeterExtension = SAP2005DataReduced.SeventhFloorPerimeterExtension;
                toReturn.GroundFloorAreaExtension2 = SAP2005DataReduced.GroundFloorAreaExtension2;
                toReturn.FirstFloorAreaExtension2 = SAP2005DataReduced.FirstFloorAreaExtension2;
                toReturn.SecondFloorAreaExtension2 = SAP2005DataReduced.SecondFloorAreaExtension2;
                toReturn.ThirdFloorAreaExtension2 = SAP2005DataReduced.ThirdFloorAreaExtension2;
                toReturn.FourthFloorAreaExtension2 = SAP2005DataReduced.FourthFloorAreaExtension2;
                toReturn.FifthFloorAreaExtension2 = SAP2005DataReduced.FifthFloorAreaExtension2;
                toReturn.SixthFloorAreaExtension2 = SAP2005DataReduced.SixthFloorAreaExtension2;
                toReturn.SeventhFloorAreaExtension2 = SAP2005DataReduced.SeventhFloorAreaExtension2;
                toReturn.GroundFloorHeightExtension2 = SAP2005DataReduced.GroundFloorHeightExtension2;
                toReturn.FirstFloorHeightExtension2 = SAP2005DataReduced.FirstFloorHeightExtension2;
                toReturn.SecondFloorHeightExtension2 = SAP2005DataReduced.SecondFloorHeightExtension2;
                toReturn.ThirdFloorHeightExtension2 = SAP2005DataReduced.ThirdFloorHeightExtension2;
                toReturn.FourthFloorHeightExtension2 = SAP2005DataReduced.FourthFloorHeightExtension2;
                toReturn.FifthFloorHeightExtension2 = SAP2005DataReduced.FifthFloorHeightExtension2;
                toReturn.SixthFloorHeightExtension2 = SAP2005DataReduced.SixthFloorHeightExtension2;
                toReturn.SeventhFloorHeightExtension2 = SAP2005DataReduced.SeventhFloorHeightExtension2;
                toReturn.GroundFloorPerimeterExtension2 = SAP2005DataReduced.GroundFloorPerimeterExtension2;
                toReturn.FirstFloorPerimeterExtension2 = SAP2005DataReduced.FirstFloorPerimeterExtension2;
                toReturn.SecondFloorPerimeterExtension2 = SAP2005DataReduced.SecondFloorPerimeterExtension2;
                toReturn.ThirdFloorPerimeterExtension2 = SAP2005DataReduced.ThirdFloorPerimeterExtension2;
                toReturn.FourthFloorPerimeterExtension2 = SAP2005DataReduced.FourthFloorPerimeterExtension2;
                toReturn.FifthFloorPerimeterExtension2 = SAP2005DataReduced.FifthFloorPerimeterExtension2;
                toReturn.SixthFloorPerimeterExtension2 = SAP2005DataReduced.SixthFloorPerimeterExtension2;
                toReturn.SeventhFloorPerimeterExtension2 = SAP2005DataReduced.SeventhFloorPerimeterExtension2;
                toReturn._StoreType = SAP2005DataReduced._StoreType;
                toReturn._MainType = SAP2005DataReduced._MainType;
                toReturn._AutoCombi = SAP2005DataReduced._AutoCombi;
                toReturn._StorageCombi = SAP2005DataReduced._StorageCombi;
                toReturn._Combi = SAP2005DataReduced._Combi;
                toReturn._FlueType = SAP2005DataReduced._FlueType;
                toReturn._FanAssisted = SAP2005DataReduced._FanAssisted;
                toReturn._StoreVolume = SAP2005DataReduced._StoreVolume;
                toReturn._StoreInsulationType = SAP2005DataReduced._StoreInsulationType;
                toReturn._StoreInsulationThickness = SAP2005DataReduced._StoreInsulationThickness;
                toReturn._LastYearOfManufacture = SAP2005DataReduced._LastYearOfManufacture;
                toReturn.Rooflight1 = SAP2005DataReduced.Rooflight1;
                toReturn.Rooflight2 = SAP2005DataReduced.Rooflight2;
                toReturn.Rooflight3 = SAP2005DataReduced.Rooflight3;
                toReturn.Rooflight4 = SAP2005DataReduced.Rooflight4;
                toReturn.Rooflight5 = SAP2005DataReduced.Rooflight5;
                toReturn.Rooflight6 = SAP2005DataReduced.Rooflight6;
                toReturn.Rooflight7 = SAP2005DataReduced.Rooflight7;
                toReturn.Rooflight8 = SAP2005DataReduced.Rooflight8;
                toReturn.Rooflight9 = SAP2005DataReduced.Rooflight9;
                toReturn.Rooflight10 = SAP2005DataReduced.Rooflight10;
                toReturn.Rooflight11 = SAP2005DataReduced.Rooflight11;
                toReturn.Rooflight12 = SAP2005DataReduced.Rooflight12;
                toReturn.AgeBandRoofExtension = SAP2005DataReduced.AgeBandRoofExtension;
                toReturn.AgeBandRoofExtension2 = SAP2005DataReduced.AgeBandRoofExtension2;
                toReturn.RoofFloorAreaExtension = SAP2005DataReduced.RoofFloorAreaExtension;
                toReturn.RoofFloorAreaExtension2 = SAP2005DataReduced.RoofFloorAreaExtension2;
                toReturn.HeatingCodePrimary = SAP2005DataReduced.HeatingCodePrimary;
                toReturn.FuelCodePrimary = SAP2005DataReduced.FuelCodePrimary;
                toReturn.HeatingCodeControls = SAP2005DataReduced.HeatingCodeControls;
                toReturn.HeatingCodeSecondary = SAP2005DataReduced.HeatingCodeSecondary;
                toReturn.FuelCodeSecondary = SAP2005DataReduced.FuelCodeSecondary;
                toReturn.HeatingCodeWater = SAP2005DataReduced.HeatingCodeWater;
                toReturn.FuelCodeWater = SAP2005DataReduced.FuelCodeWater;
                toReturn.WaterHeatingFuel = SAP2005DataReduced.WaterHeatingFuel;
                toReturn.TransactionType = SAP2005DataReduced.TransactionType;
                toReturn.ConservatoryType = SAP2005DataReduced.ConservatoryType;
                toReturn.TerrainType = SAP2005DataReduced.TerrainType;
                toReturn.WTPresent = SAP2005DataReduced.WTPresent;
                toReturn.BasementFloorInsulation = SAP2005DataReduced.BasementFloorInsulation;
                toReturn.GroundFloorConstruction = SAP2005DataReduced.GroundFloorConstruction;
                toReturn.GroundFloorInsulation = SAP2005DataReduced.GroundFloorInsulation;
                toReturn.GroundFloorConstructionExtension = SAP2005DataReduced.GroundFloorConstructionExtension;
                toReturn.GroundFloorInsulationExtension = SAP2005DataReduced.GroundFloorInsulationExtension;
                toReturn.GroundFloorConstructionExtension2 = SAP2005DataReduced.GroundFloorConstructionExtension2;
                toReturn.GroundFloorInsulationExtension2 = SAP2005DataReduced.GroundFloorInsulationExtension2;
                toReturn.RoomsInRoofInsulationTypeMain = SAP2005DataReduced.RoomsInRoofInsulationTypeMain;
                toReturn.RoomsInRoofInsulationThicknessMain = SAP2005DataReduced.RoomsInRoofInsulationThicknessMain;
                toReturn.RoomsInRoofInsulationTypeExtension = SAP2005DataReduced.RoomsInRoofInsulationTypeExtension;
                toReturn.RoomsInRoofInsulationThicknessExtension = SAP2005DataReduced.RoomsInRoofInsulationThicknessExtension;
                toReturn.RoomsInRoofInsulationTypeExtension2 = SAP2005DataReduced.RoomsInRoofInsulationTypeExtension2;
                toReturn.RoomsInRoofInsulationThicknessExtension2 = SAP2005DataReduced.RoomsInRoofInsulationThicknessExtension2;
                toReturn.DoubleGlazingTypeMain = SAP2005DataReduced.DoubleGlazingTypeMain;
                toReturn.DoubleGlazingMultipleMain = SAP2005DataReduced.DoubleGlazingMultipleMain;
                toReturn.RoofAccessMain = SAP2005DataReduced.RoofAccessMain;
                toReturn.RoofAccessExtension = SAP2005DataReduced.RoofAccessExtension;
                toReturn.RoofAccessExtension2 = SAP2005DataReduced.RoofAccessExtension2;
                toReturn.RoofInsulationExtraMain = SAP2005DataReduced.RoofInsulationExtraMain;
                toReturn.RoofInsulationExtraExtension = SAP2005DataReduced.RoofInsulationExtraExtension;
                toReturn.RoofInsulationExtraExtension2 = SAP2005DataReduced.RoofInsulationExtraExtension2;
                toReturn.FirstFloorInsulation = SAP2005DataReduced.FirstFloorInsulation;
                toReturn.WelshEPC = SAP2005DataReduced.WelshEPC;
                toReturn.ScotlandCR = SAP2005DataReduced.ScotlandCR;
                toReturn.ScotlandER = SAP2005DataReduced.ScotlandER;
                toReturn.PrimaryHeatingType2RDSAP = SAP2005DataReduced.PrimaryHeatingType2RDSAP;
                toReturn.WaterHeatingTypeRDSAP = SAP2005DataReduced.WaterHeatingTypeRDSAP;
                toReturn.WallInsulationEvidenceMain = SAP2005DataReduced.WallInsulationEvidenceMain;
                toReturn.WallInsulationEvidenceExtension = SAP2005DataReduced.WallInsulationEvidenceExtension;
                toReturn.WallInsulationEvidenceExtension2 = SAP2005DataReduced.WallInsulationEvidenceExtension2;
                toReturn.WallInsulationEvidenceAlt = SAP2005DataReduced.WallInsulationEvidenceAlt;
                toReturn.BasementFloorInsulationEvidence = SAP2005DataReduced.BasementFloorInsulationEvidence;
                toReturn.GroundFloorInsulationEvidence = SAP2005DataReduced.GroundFloorInsulationEvidence;
                toReturn.FirstFloorInsulationEvidence = SAP2005DataReduced.FirstFloorInsulationEvidence;
                toReturn.GroundFloorInsulationEvidenceExtension = SAP2005DataReduced.GroundFloorInsulationEvidenceExtension;
                toReturn.GroundFloorInsulationEvidenceExtension2 = SAP2005DataReduced.GroundFloorInsulationEvidenceExtension2;
                toReturn.RoofInsulationEvidenceMain = SAP2005DataReduced.RoofInsulationEvidenceMain;
                toReturn.RoofInsulationEvidenceExtension = SAP2005DataReduced.RoofInsulationEvidenceExtension;
                toReturn.RoofInsulationEvidenceExtension2 = SAP2005DataReduced.RoofInsulationEvidenceExtension2;
                toReturn.RoomsInRoofInsulationEvidenceMain = SAP2005DataReduced.RoomsInRoofInsulationEvidenceMain;
                toReturn.RoomsInRoofInsulationEvidenceExtension = SAP2005DataReduced.RoomsInRoofInsulationEvidenceExtension;
                toReturn.RoomsInRoofInsulationEvidenceExtension2 = SAP2005DataReduced.RoomsInRoofInsulationEvidenceExtension2;

                toReturn.RPD = SAP2005DataReduced.RPD;
                toReturn.EDVersion = SAP2005DataReduced.EDVersion;
                // EDDate follows the same HasValue rule as the other two dates.
                if (SAP2005DataReduced.EDDate.HasValue) { toReturn.EDDate = SAP2005DataReduced.EDDate.Value; }
                toReturn.Addenda1 = SAP2005DataReduced.Addenda1;
                toReturn.Addenda2 = SAP2005DataReduced.Addenda2;
                toReturn.Addenda3 = SAP2005DataReduced.Addenda3;
                toReturn.Addenda4 = SAP2005DataReduced.Addenda4;
                toReturn.Addenda5 = SAP2005DataReduced.Addenda5;
                toReturn.Addenda6 = SAP2005DataReduced.Addenda6;
                toReturn.Addenda7 = SAP2005DataReduced.Addenda7;
                toReturn.Addenda8 = SAP2005DataReduced.Addenda8;
                toReturn.Addenda9 = SAP2005DataReduced.Addenda9;
                toReturn.Addenda10 = SAP2005DataReduced.Addenda10;
                toReturn._BoilerECase = SAP2005DataReduced._BoilerECase;
                toReturn._BoilerEWater = SAP2005DataReduced._BoilerEWater;
                toReturn._TimerPresent = SAP2005DataReduced._TimerPresent;
            }
            // Reached only when every assignment succeeded. The result is not stored here; callers
            // assign it to SAP2005DataReducedWS themselves.
            mLogs.WriteLogSectionFooter("SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS");
            return toReturn;
        }

        /// <summary>
        /// Builds the SurveysProperties record that the account-posting call sends. Address and
        /// reference fields come from the address object, and only the survey date comes from the
        /// survey record. Neither argument is checked for null. JobID, UserID and SurveyorName are
        /// not set here; RdSAP2005_PostToCompanyAccount fills them and then replaces Comments.
        /// </summary>
        public Lifespan.RdSAP2005WS.SurveysProperties SurveysProperties_ConvertTo_SurveysPropertiesWS(SAP2005.SAP2005DataReduced sAP2005DataReduced, Transfer_Objects.Address address)
        {
            mLogs.WriteLogSectionHeader("SurveysProperties_ConvertTo_SurveysPropertiesWS");

            Lifespan.RdSAP2005WS.SurveysProperties surveysProperties_WS = new Lifespan.RdSAP2005WS.SurveysProperties();

            surveysProperties_WS.Address1 = address.Address1;
            surveysProperties_WS.Address2 = address.Address2;
            // The service's third address line receives the county; the town goes to Town further
            // down.
            surveysProperties_WS.Address3 = address.County;
            surveysProperties_WS.Comments = address.Comments;
            surveysProperties_WS.ConsultantName = address.ConsultantName;
            // Two different identifiers are sent: the address's UPRN goes out as HAUPRN here,
            // while its GovernmentUPRN goes out as UPRN below.
            surveysProperties_WS.HAUPRN = address.UPRN;
            surveysProperties_WS.Postcode = address.Postcode;
            surveysProperties_WS.PropertyCode = address.PropertyCode;

            // A missing survey date leaves SurveyDate at the new object's default instead of
            // throwing.
            if (sAP2005DataReduced.SurveyDate.HasValue)
            {
                surveysProperties_WS.SurveyDate = sAP2005DataReduced.SurveyDate.Value;
            }

            surveysProperties_WS.Town = address.Town;
            surveysProperties_WS.UPRN = address.GovernmentUPRN;

            mLogs.WriteLogSectionFooter("SurveysProperties_ConvertTo_SurveysPropertiesWS");

            return surveysProperties_WS;
        }
    }
}
