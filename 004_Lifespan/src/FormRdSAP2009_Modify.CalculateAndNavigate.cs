/*
 * Runs the SAP 2009 rating calculations for this form and keeps its navigation and control states
 * in step with the entered data. CalculateEnergyRatings chains several steps through objSAP: a
 * base calculation, an RHI variant, heat demand, improvement measures and energy banding. It stops
 * at the first failure and writes the results into the rating fields and the improvements list.
 * EnableControls either shows and colours index entries from the current data or, in a batch apply
 * mode, greys out everything except the entries and controls that mode edits. tcMain_Navigate
 * moves the tab control one step while skipping tabs that do not apply, and
 * tcMain_SelectedIndexChanged then focuses the tab's first field and sets the Previous and Next
 * buttons. Tab positions and lvMain items use the same index constants, so each tab has a list
 * entry at the same position.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;

using Aspose.Words;

using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;

using Lifespan.Business_Objects;

namespace Lifespan
{
  public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form
  {
    #region - Sub/Function - CalculateEnergyRatings

    /// <summary>
    /// Recomputes every result and returns true only when each step up to the improvement measures
    /// succeeded. Each step runs only if all earlier steps succeeded. Only the base step and the
    /// improvement step show an error message.
    /// </summary>
    private bool CalculateEnergyRatings()
    {
      string strErrorMessage;
      int intErrorPageIndex;

      bool fRevisedCylinderInsulation = false;
      bool fErrorFree;

      // Every result holder is replaced so no value from an earlier run survives. reNormal is not
      // recreated, so whatever it already holds goes into the first calculation.
      Project = new SAP2009Project();

      feNormal = new SAP2009Data();
      calcNormal = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

      reNormalRHI = new RdSAP2009Data();
      feNormalRHI = new SAP2009Data();
      calcNormalRHI = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

      reImproved = new RdSAP2009Data();
      feImproved = new SAP2009Data();
      calcImproved = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

      reImprovedRHI = new RdSAP2009Data();
      feImprovedRHI = new SAP2009Data();
      calcImprovedRHI = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

      im = new SAP2009Improvements();
      eb = new SAP2009EnergyBanding();

      EnergyUse = new SAP2009EnergyUse();
      HeatDemandRHI = new SAP2009HeatDemand();

      // Runs once per call, before any of the calculations below.
      objSAP.CalculateRDSAP2009_Initialise2();

      // Base calculation: fills reNormal, feNormal and calcNormal in place, and their values feed
      // the displayed ratings and every later step.
      fErrorFree = objSAP.CalculateRDSAP2009(ref reNormal, ref feNormal, ref calcNormal, sapCalculationType.Normal, true);
      if (!fErrorFree)
      {
        strErrorMessage = objSAP.ErrorMessage;
        intErrorPageIndex = objSAP.ErrorPageIndexRDSAP;

        // A negative page index means the error belongs to no page, so no lvMain entry is
        // selected.
        if (intErrorPageIndex >= 0)
        {
          lvMain.Items[intErrorPageIndex].Selected = true;
        }

        objSAP.InfoMessage("SAP 2009 CALCULATION ERROR : " + strErrorMessage);
      }

      if (fErrorFree)
      {
        // RdSAP2009Data is a structure, so this copies every field: the RHI calculation below
        // changes the copy, and the base results shown further down keep reNormal's values.
        reNormalRHI = reNormal;
        fErrorFree = objSAP.CalculateRDSAP2009(ref reNormalRHI, ref feNormalRHI, ref calcNormalRHI, sapCalculationType.WithChangedRHIHotWaterTypes, false);
      }

      if (fErrorFree)
      {
        // Heat demand works from the RHI results, not the base results. If this step or the RHI
        // calculation fails, no message is shown; the rating fields are blanked in the else branch
        // below instead.
        fErrorFree = objSAP.RDCalculateHeatDemand(reNormalRHI, ref reImprovedRHI, ref feImprovedRHI, ref calcImprovedRHI, ref HeatDemandRHI);
      }

      if (fErrorFree)
      {
        if (fTestVersion)
        {
          // In the test version the band is followed by the raw SAPValue and EIValue passed
          // through objGeneral.RoundUp with 4, rather than by the whole-number ratings used
          // otherwise.
          SAPrating.Text = reNormal.SAPBand + objGeneral.RoundUp(reNormal.SAPValue, 4).ToString();
          EIrating.Text = reNormal.EIBand + objGeneral.RoundUp(reNormal.EIValue, 4).ToString();
        }
        else
        {
          // Normal display: band followed by the rating number, for example a band string followed
          // by 65.
          SAPrating.Text = reNormal.SAPBand + reNormal.SAPrating.ToString();
          EIrating.Text = reNormal.EIBand + reNormal.EIRating.ToString();
        }
        CO2emissions.Text = reNormal.CO2Emissions.ToString();
        EnergyCost.Text = reNormal.EnergyCost.ToString();

        if (fErrorFree)
        {
          // Improvement measures start from the base results reNormal and calcNormal, not from the
          // RHI run. Results land in reImproved, feImproved, calcImproved, im and EnergyUse.
          fErrorFree = objSAP.RDCalculateImprovementMeasures(reNormal, calcNormal, ref reImproved, ref feImproved, ref calcImproved, ref im, ref EnergyUse, sapCalculationType.Normal, false);
          if (!fErrorFree)
          {
            strErrorMessage = objSAP.ErrorMessage;
            intErrorPageIndex = objSAP.ErrorPageIndexRDSAP;

            if (intErrorPageIndex >= 0)
            {
              lvMain.Items[intErrorPageIndex].Selected = true;
            }

            // The message names the failing measure through ErrorImprovementMeasureRDSAP. On this
            // path the base ratings stay on screen, but the method still returns false.
            objSAP.InfoMessage("SAP 2009 CALCULATION ERROR : Improvement Measure (" + objSAP.ErrorImprovementMeasureRDSAP + ") : " + strErrorMessage);
          }

          // fImprovementsFound is set only once an earlier run has loaded improvements. In that
          // case imOld is compared with the fresh im, so that measures cancelled earlier stay
          // cancelled.
          if ((fErrorFree) && (fImprovementsFound))
          {
            // Example: imOld.B_Status is "Recommendation Cancelled" and the new run returns B as
            // "Recommended". B is then unselected, takes imOld.B_Cancelled and goes back to
            // "Recommendation Cancelled". Measures A to V are handled alike, and any match sets
            // fRevisedCylinderInsulation whatever the letter.
            if ((im.A_Status.Equals("Recommended")) && (imOld.A_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.A_Selected = false; im.A_Cancelled = imOld.A_Cancelled; im.A_Status = "Recommendation Cancelled"; }
            if ((im.B_Status.Equals("Recommended")) && (imOld.B_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.B_Selected = false; im.B_Cancelled = imOld.B_Cancelled; im.B_Status = "Recommendation Cancelled"; }
            if ((im.C_Status.Equals("Recommended")) && (imOld.C_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.C_Selected = false; im.C_Cancelled = imOld.C_Cancelled; im.C_Status = "Recommendation Cancelled"; }
            if ((im.D_Status.Equals("Recommended")) && (imOld.D_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.D_Selected = false; im.D_Cancelled = imOld.D_Cancelled; im.D_Status = "Recommendation Cancelled"; }
            if ((im.E_Status.Equals("Recommended")) && (imOld.E_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.E_Selected = false; im.E_Cancelled = imOld.E_Cancelled; im.E_Status = "Recommendation Cancelled"; }
            if ((im.F_Status.Equals("Recommended")) && (imOld.F_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.F_Selected = false; im.F_Cancelled = imOld.F_Cancelled; im.F_Status = "Recommendation Cancelled"; }
            if ((im.G_Status.Equals("Recommended")) && (imOld.G_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.G_Selected = false; im.G_Cancelled = imOld.G_Cancelled; im.G_Status = "Recommendation Cancelled"; }
            if ((im.H_Status.Equals("Recommended")) && (imOld.H_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.H_Selected = false; im.H_Cancelled = imOld.H_Cancelled; im.H_Status = "Recommendation Cancelled"; }
            if ((im.I_Status.Equals("Recommended")) && (imOld.I_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.I_Selected = false; im.I_Cancelled = imOld.I_Cancelled; im.I_Status = "Recommendation Cancelled"; }
            if ((im.J_Status.Equals("Recommended")) && (imOld.J_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.J_Selected = false; im.J_Cancelled = imOld.J_Cancelled; im.J_Status = "Recommendation Cancelled"; }
            if ((im.K_Status.Equals("Recommended")) && (imOld.K_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.K_Selected = false; im.K_Cancelled = imOld.K_Cancelled; im.K_Status = "Recommendation Cancelled"; }
            if ((im.L_Status.Equals("Recommended")) && (imOld.L_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.L_Selected = false; im.L_Cancelled = imOld.L_Cancelled; im.L_Status = "Recommendation Cancelled"; }
            if ((im.M_Status.Equals("Recommended")) && (imOld.M_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.M_Selected = false; im.M_Cancelled = imOld.M_Cancelled; im.M_Status = "Recommendation Cancelled"; }
            if ((im.N_Status.Equals("Recommended")) && (imOld.N_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.N_Selected = false; im.N_Cancelled = imOld.N_Cancelled; im.N_Status = "Recommendation Cancelled"; }
            if ((im.O_Status.Equals("Recommended")) && (imOld.O_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.O_Selected = false; im.O_Cancelled = imOld.O_Cancelled; im.O_Status = "Recommendation Cancelled"; }
            if ((im.P_Status.Equals("Recommended")) && (imOld.P_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.P_Selected = false; im.P_Cancelled = imOld.P_Cancelled; im.P_Status = "Recommendation Cancelled"; }
            if ((im.Q_Status.Equals("Recommended")) && (imOld.Q_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.Q_Selected = false; im.Q_Cancelled = imOld.Q_Cancelled; im.Q_Status = "Recommendation Cancelled"; }
            if ((im.R_Status.Equals("Recommended")) && (imOld.R_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.R_Selected = false; im.R_Cancelled = imOld.R_Cancelled; im.R_Status = "Recommendation Cancelled"; }
            if ((im.S_Status.Equals("Recommended")) && (imOld.S_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.S_Selected = false; im.S_Cancelled = imOld.S_Cancelled; im.S_Status = "Recommendation Cancelled"; }
            if ((im.T_Status.Equals("Recommended")) && (imOld.T_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.T_Selected = false; im.T_Cancelled = imOld.T_Cancelled; im.T_Status = "Recommendation Cancelled"; }
            if ((im.U_Status.Equals("Recommended")) && (imOld.U_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.U_Selected = false; im.U_Cancelled = imOld.U_Cancelled; im.U_Status = "Recommendation Cancelled"; }
            if ((im.V_Status.Equals("Recommended")) && (imOld.V_Status.Equals("Recommendation Cancelled"))) { fRevisedCylinderInsulation = true; im.V_Selected = false; im.V_Cancelled = imOld.V_Cancelled; im.V_Status = "Recommendation Cancelled"; }

            // A restored cancellation changes im, so the improvement calculation reruns with fresh
            // result holders and the edited im passed back in. Its result replaces fErrorFree, and
            // a failure here shows no message.
            if (fRevisedCylinderInsulation)
            {
              reImproved = new RdSAP2009Data();
              feImproved = new SAP2009Data();
              calcImproved = new RdSAP2009.SAP2009Calculations.SAP2009Calc();
              EnergyUse = new SAP2009EnergyUse();
              fErrorFree = objSAP.RDCalculateImprovementMeasures(reNormal, calcNormal, ref reImproved, ref feImproved, ref calcImproved, ref im, ref EnergyUse, sapCalculationType.Normal, false);
            }
          }

          // fInvoke_SelectImprovement is false only while LoadImprovements fills the list and is
          // set back to true right after.
          if (fErrorFree)
          {
            fImprovementsFound = true;
            fInvoke_SelectImprovement = false;
            LoadImprovements(im);
            fInvoke_SelectImprovement = true;
          }

          if (fErrorFree)
          {
            // Banding uses the base results and writes into feNormal, calcNormal and eb.
            // fErrorFree is not updated from this call.
            objSAP.RDCalculateEnergyBanding(reNormal, ref feNormal, ref calcNormal, ref eb);
          }
        }
      }
      else
      {
        // Reached when the base, RHI or heat demand step failed.
        SAPrating.Text = "";
        EIrating.Text = "";
        CO2emissions.Text = "";

        // Same flag pattern as LoadImprovements above: the flag is false only for the duration of
        // ClearImprovements.
        fInvoke_SelectImprovement = false;
        ClearImprovements();
        fInvoke_SelectImprovement = true;
      }

      return fErrorFree;

    }
    #endregion

    #region - Sub/Function - EnableControls

    /// <summary>
    /// Brings visibility, enablement and index-entry colours in line with the form's mode. In
    /// normal mode the state follows the entered data. Otherwise intBatchApplyMode is in force, and
    /// this method only greys out and disables, leaving just what that mode edits untouched.
    /// </summary>
    private void EnableControls()
    {
      if (fModeNormal)
      {
        // Special index interactions
        tlpDimensionsExt1.Visible = !AgeBandExtension.Text.Equals("Not Applicable");
        tlpDimensionsExt2.Visible = !AgeBandExtension2.Text.Equals("Not Applicable");
        tlpDimensionsExt3.Visible = !AgeBandExtension3.Text.Equals("Not Applicable");
        tlpDimensionsExt4.Visible = !AgeBandExtension4.Text.Equals("Not Applicable");

        // The main heating 2 panel shows only when there is a primary heating type that is not
        // community heating; the community heating panel shows exactly when it is community.
        tlpMainHeating2.Visible = !PrimaryHeatingType1.Text.Equals("None") && !SAP2009.IsMH_Community(PrimaryHeatingType1.Text);
        tlpCommunityHeating.Visible = SAP2009.IsMH_Community(PrimaryHeatingType1.Text);

        tlpFlats.Visible = SAP2009.IsFlat(DwellingType1.Text);

        // The improvements panel appears only after a calculation has loaded improvements.
        tlpImprovementMeasures.Visible = fImprovementsFound;

        // Each index entry is drawn in WindowText when its panel applies and in ControlDark when
        // it does not. The tests are the same as the visibility settings above, so list colours
        // and panel visibility always agree.
        if (!AgeBandExtension.Text.Equals("Not Applicable"))
        {
          lvMain.Items[intDimensionsExtension1Index].ForeColor = System.Drawing.Color.FromName("WindowText");
        }
        else
        {
          lvMain.Items[intDimensionsExtension1Index].ForeColor = System.Drawing.Color.FromName("ControlDark");
        }

        if (!AgeBandExtension2.Text.Equals("Not Applicable"))
        {
          lvMain.Items[intDimensionsExtension2Index].ForeColor = System.Drawing.Color.FromName("WindowText");
        }
        else
        {
          lvMain.Items[intDimensionsExtension2Index].ForeColor = System.Drawing.Color.FromName("ControlDark");
        }

        if (!AgeBandExtension3.Text.Equals("Not Applicable"))
        {
          lvMain.Items[intDimensionsExtension3Index].ForeColor = System.Drawing.Color.FromName("WindowText");
        }
        else
        {
          lvMain.Items[intDimensionsExtension3Index].ForeColor = System.Drawing.Color.FromName("ControlDark");
        }

        if (!AgeBandExtension4.Text.Equals("Not Applicable"))
        {
          lvMain.Items[intDimensionsExtension4Index].ForeColor = System.Drawing.Color.FromName("WindowText");
        }
        else
        {
          lvMain.Items[intDimensionsExtension4Index].ForeColor = System.Drawing.Color.FromName("ControlDark");
        }
        
        if (!PrimaryHeatingType1.Text.Equals("None") && !SAP2009.IsMH_Community(PrimaryHeatingType1.Text))
        {
          lvMain.Items[intMainHeating2Index].ForeColor = System.Drawing.Color.FromName("WindowText");
        }
        else
        {
          lvMain.Items[intMainHeating2Index].ForeColor = System.Drawing.Color.FromName("ControlDark");
        }

        if (SAP2009.IsMH_Community(PrimaryHeatingType1.Text))
        {
          lvMain.Items[intCommunityHeatingIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
        }
        else
        {
          lvMain.Items[intCommunityHeatingIndex].ForeColor = System.Drawing.Color.FromName("ControlDark");
        }

        if (SAP2009.IsFlat(DwellingType1.Text))
        {
          lvMain.Items[intFlatsIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
        }
        else
        {
          lvMain.Items[intFlatsIndex].ForeColor = System.Drawing.Color.FromName("ControlDark");
        }

        if (fImprovementsFound)
        {
          lvMain.Items[intImprovementsIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
        }
        else
        {
          lvMain.Items[intImprovementsIndex].ForeColor = System.Drawing.Color.FromName("ControlDark");
        }
      }
      else
      {
        //Grey out all index entries
        foreach (ListViewItem j in lvMain.Items)
        {
          j.ForeColor = System.Drawing.Color.FromName("ControlDark");
        }

        // Wall, floor and roof batch edits all point to the main construction entry. Window
        // edits point to the windows entry.
        switch (intBatchApplyMode)
        {
          case RdSAP2005BusObj.BatchApplyMode.Walls:
          case RdSAP2005BusObj.BatchApplyMode.GroundFloor:
          case RdSAP2005BusObj.BatchApplyMode.Roof:
            lvMain.Items[intPropertyDetailsMainIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
            break;

          case RdSAP2005BusObj.BatchApplyMode.Windows:
            lvMain.Items[intWindowsIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
            break;

          // A main heating batch edit also lights the second main heating entry, or the community
          // heating entry when lblPrimaryHeatingType1's text is a community type, plus the water
          // heating entry.
          case RdSAP2005BusObj.BatchApplyMode.MainHeating:
            lvMain.Items[intMainHeating1Index].ForeColor = System.Drawing.Color.FromName("WindowText");
            if (!objSAP.IsMH_Community(lblPrimaryHeatingType1.Text))
            {
              lvMain.Items[intMainHeating2Index].ForeColor = System.Drawing.Color.FromName("WindowText");
            }
            else
            {
              lvMain.Items[intCommunityHeatingIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
            }
            // The secondary/other heating entry stays available during a main-heating batch edit.
            lvMain.Items[intSecondaryHeatingIndex].ForeColor = System.Drawing.Color.FromName("WindowText"); 
            lvMain.Items[intWaterHeatingIndex].ForeColor = System.Drawing.Color.FromName("WindowText"); 
            break;

          // Measures C and F light the water heating entry; the cylinder insulation controls (C)
          // and cylinder stat controls (F) are left enabled for them further down.
          case RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureC:
          case RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureF:
            lvMain.Items[intWaterHeatingIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
            break;

          // Measure E lights the lighting entry, and the lighting controls below stay enabled for
          // it.
          case RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureE:
            lvMain.Items[intLightingIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
            break;

          // Measures G and H light only the main heating entry, although the main heating controls
          // below stay enabled only for MainHeating.
          case RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureG:
          case RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureH:
            lvMain.Items[intMainHeating1Index].ForeColor = System.Drawing.Color.FromName("WindowText");
            break;

          // Measure N lights the water heating entry, and the solar heating controls stay enabled
          // for it.
          case RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureN:
            lvMain.Items[intWaterHeatingIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
            break;

          // U and V also light the lighting entry, while their own PV and WT controls are the ones
          // left enabled below.
          case RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureU:
          case RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureV:
            lvMain.Items[intLightingIndex].ForeColor = System.Drawing.Color.FromName("WindowText");
            break;

           // Any other mode leaves every index entry grey.
           default:
           break;
      }

        // Grey out all Dim'ed results 
        SAPrating.Text = "N/A";
        EIrating.Text = "N/A";
        CO2emissions.Text = "N/A";
        EnergyCost.Text = "N/A";

        // Buttons
        btnCalculate.Enabled = false;
      
        // Navigation is off for the whole batch edit; tcMain_SelectedIndexChanged also keeps both
        // buttons off outside normal mode.
        btnPrevious.Enabled = false;
        btnNext.Enabled = false;

        // Grey out Construction Tab
        lblRoofConstructionMain.Enabled = false; RoofConstructionMain.Enabled = false;
        // Construction controls are disabled in every batch mode, including Walls, GroundFloor and
        // Roof.
        lblRoofAccessMain.Enabled = false; RoofAccessMain.Enabled = false; 
        lblWallConstructionMain.Enabled = false; WallConstructionMain.Enabled = false; 
        lblWallLocationAlt.Enabled = false; WallLocationAlt.Enabled = false;
        lblWallConstructionAlt.Enabled = false; WallConstructionAlt.Enabled = false;
        lblWallAreaAlt.Enabled = false; WallAreaAlt.Enabled = false;

        // Grey out Main heating tab - 1
        if (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.MainHeating)
        {
          // The main heating controls stay enabled only for a MainHeating batch edit.
          lblPrimaryHeatingType1.Enabled = false;
          PrimaryHeatingType1.Enabled = false; 
          lblPrimaryHeatingType2.Enabled = false;
          PrimaryHeatingType2.Enabled = false;
          lblBoilerSelect.Enabled = false;
          BoilerSelect.Enabled = false;
          ProductDatabaseTitle.Enabled = false;
          lblBoilerManufacturer.Enabled = false;
          BoilerManufacturer.Enabled = false;
          lblBoilerModel.Enabled = false;
          BoilerModel.Enabled = false;
          lblBoilerVersion.Enabled = false;
          BoilerVersion.Enabled = false;
          BoilerTypeTitle.Enabled = false;
          lblPrimaryHeatingType3.Enabled = false; 
          PrimaryHeatingType3.Enabled = false;
          lblPrimaryHeatingType4.Enabled = false; PrimaryHeatingType4.Enabled = false;
          lblMainHeatingOptionsTitle.Enabled = false;
          lblFlueType.Enabled = false; FlueType.Enabled = false;
          lblFanAssistedPresent.Enabled = false; FanAssistedPresent.Enabled = false;
          lblPrimaryHeatingEmitterType.Enabled = false; PrimaryHeatingEmitterType.Enabled = false;
          lblMainHeatingOtherTitle.Enabled = false;
          lblMeterType.Enabled = false; MeterType.Enabled = false;
          lblMainsGasAvailable.Enabled = false; MainsGasAvailable.Enabled = false;
        }

        // Open chimneys
        lblNoOfOpenChimneys.Enabled = false;
        // Open chimney controls are disabled in every batch mode.
        NoOfOpenChimneys.Enabled = false;

        // Grey out Main heating tab - 2
        if (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.MainHeating)
        {
          // The water heating controls stay enabled only for MainHeating.
          lblWaterHeatingType.Enabled = false;
          WaterHeatingType.Enabled = false; 
          lblElectricImmersionSeparateCylinder.Enabled = false;
          ElectricImmersionSeparateCylinder.Enabled = false;
          lblElectricImmersionOffPeak.Enabled = false;
          ElectricImmersionOffPeak.Enabled = false;
          lblWaterHeatingFuel.Enabled = false;
          WaterHeatingFuel.Enabled = false;
          lblCylinderTitle.Enabled = false;
          lblCylinderSize.Enabled = false; CylinderSize.Enabled = false;
        }

        // Cylinder insulation stays editable for MainHeating and for measure C.
        if ((intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.MainHeating) && (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureC))
        {
          lblCylinderInsulationType.Enabled = false;
          CylinderInsulationType.Enabled = false;
          lblCylinderInsulationThickness.Enabled = false;
          CylinderInsulationThickness.Enabled = false;
        }
        // The cylinder stat stays editable for MainHeating and for measure F.
        if ((intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.MainHeating) && (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureF))
        {
          lblCylinderStatPresent.Enabled = false;
          CylinderStatPresent.Enabled = false;
        }

        // The solar heating controls stay enabled only for measure N.
        if (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureN)
        {
          lblSolarHeatingTitle.Enabled = false;
          lblSolarHeatingPresent.Enabled = false;
          SolarHeatingPresent.Enabled = false;
        }

        // The DHW-only controls stay enabled only for MainHeating.
        if (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.MainHeating)
        {
          lblDHWOnlyTitle.Enabled = false;
          lblDHWOnlySource.Enabled = false; DHWOnlySource.Enabled = false;
          lblDHWOnlyFuel.Enabled = false; DHWOnlyFuel.Enabled = false;
          lblDHWOnlyHeatEfficiency.Enabled = false; DHWOnlyHeatEfficiency.Enabled = false;
          lblDHWOnlyFraction.Enabled = false; DHWOnlyFraction.Enabled = false;
          lblDHWOnlyElectricalEfficiency.Enabled = false; DHWOnlyElectricalEfficiency.Enabled = false;
          lblDHWOnlyCharging.Enabled = false; DHWOnlyCharging.Enabled = false;
          lblDHWOnlyMainsDistributionType.Enabled = false; DHWOnlyMainsDistributionType.Enabled = false;
        }

        // The lighting controls, including CopyNoOfLights, stay enabled only for measure E.
        if (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureE)
        {
          lblLightingTitle.Enabled = false;
          lblNoOfLights.Enabled = false; NoOfLights.Enabled = false; CopyNoOfLights.Enabled = false;
          lblNoOfLEL.Enabled = false; NoOfLEL.Enabled = false;
          lblLELPercentage.Enabled = false; LELPercentage.Enabled = false;
        }

        // The PV controls stay enabled only for measure U.
        if (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureU)
        {
          lblPVTitle.Enabled = false;
          lblPVPresent.Enabled = false; PVPresent.Enabled = false;
          lblPVKnown.Enabled = false; PVKnown.Enabled = false;
          lblPVPower.Enabled = false; PVPower.Enabled = false;
          lblPVAngle.Enabled = false; PVAngle.Enabled = false;
          lblPVOrientation.Enabled = false; PVOrientation.Enabled = false;
          lblPVShading.Enabled = false; PVShading.Enabled = false;
          lblPVPercentage.Enabled = false; PVPercentage.Enabled = false;
        }

        // The WT controls stay enabled only for measure V.
        if (intBatchApplyMode != RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureV)
        {
          lblOtherTitle.Enabled = false;
          lblWTPresent.Enabled = false; WTPresent.Enabled = false;
        }
        // Fixed air conditioning is disabled in every batch mode.
        lblFixedAirConditioningPresent.Enabled = false; FixedAirConditioningPresent.Enabled = false;
      }

    }
    #endregion

    #region - Sub/Function - tcMain_Navigate

    /// <summary>
    /// Moves one tab forward or back from tcMain's current tab, skipping tabs that do not apply to
    /// the entered data, then selects the matching lvMain entry and the tab. At most one skip rule
    /// applies per call, and the tab reached is not tested again.
    /// </summary>
    private void tcMain_Navigate(bool fMoveForward)
    {
      int intSelectedIndex = tcMain.SelectedIndex;

      if (fMoveForward)
      {
        // Before the improvements tab, the next index is taken. From the improvements tab or
        // later, forward goes to improvements when they were found, or else to notes.
        if (intSelectedIndex < intImprovementsIndex)
        {
          // Skip hidden index tabs if necessary
          intSelectedIndex = intSelectedIndex + 1;

          // Each rule adds the count that lands just past extension 4's dimensions tab when the
          // four extension tabs are consecutive. Example: extensions 1 and 2 apply and 3 does not.
          // Stepping on from extension 2 reaches extension 3's tab, which jumps two more to the
          // tab after extension 4.
          if ((intSelectedIndex == intDimensionsExtension1Index) && (AgeBandExtension.Text.Equals("Not Applicable")))
          {
            intSelectedIndex = intSelectedIndex + 4;
          }
          else if ((intSelectedIndex == intDimensionsExtension2Index) && (AgeBandExtension2.Text.Equals("Not Applicable")))
          {
            intSelectedIndex = intSelectedIndex + 3;
          }
          else if ((intSelectedIndex == intDimensionsExtension3Index) && (AgeBandExtension3.Text.Equals("Not Applicable")))
          {
            intSelectedIndex = intSelectedIndex + 2;
          }
          else if ((intSelectedIndex == intDimensionsExtension4Index) && (AgeBandExtension4.Text.Equals("Not Applicable")))
          {
            intSelectedIndex = intSelectedIndex + 1;
          }
          else if ((intSelectedIndex == intMainHeating2Index) && (PrimaryHeatingType1.Text.Equals("None")))
          {
            intSelectedIndex = intSelectedIndex + 2;
          }
          else if ((intSelectedIndex == intMainHeating2Index) && (SAP2009.IsMH_Community(PrimaryHeatingType1.Text)))
          {
            intSelectedIndex = intSelectedIndex + 1;
          }
          else if ((intSelectedIndex == intCommunityHeatingIndex) && (!SAP2009.IsMH_Community(PrimaryHeatingType1.Text)))
          {
            intSelectedIndex = intSelectedIndex + 1;
          }
          else if ((intSelectedIndex == intFlatsIndex) && (!SAP2009.IsFlat(DwellingType1.Text)))
          {
            intSelectedIndex = intSelectedIndex + 1;
          }
        }
        else
        {
          if (fImprovementsFound)
          {
            intSelectedIndex = intImprovementsIndex;
          }
          else
          {
            intSelectedIndex = intNotesIndex;
          }
        }
      }
      else
      {
        // At the first tab, going back goes to intSurveyDetailsIndex.
        if (intSelectedIndex > 0)
        {
          // Skip hidden index tabs if necessary
          intSelectedIndex = intSelectedIndex - 1;

          // Stepping back onto extension 4's dimensions tab checks the extensions in order. It
          // goes back 4, 3, 2 or 1 for the first one marked not applicable, which is the tab
          // before that extension when the tabs are consecutive. Example: extensions 1 and 2 apply
          // and 3 does not, so the index drops by 2, to extension 2's tab.
          if (intSelectedIndex == intDimensionsExtension4Index)
          {
            if (AgeBandExtension.Text.Equals("Not Applicable"))
            {
              intSelectedIndex = intSelectedIndex - 4;
            }
            else if (AgeBandExtension2.Text.Equals("Not Applicable"))
            {
              intSelectedIndex = intSelectedIndex - 3;
            }
            else if (AgeBandExtension3.Text.Equals("Not Applicable"))
            {
              intSelectedIndex = intSelectedIndex - 2;
            }
            else if (AgeBandExtension4.Text.Equals("Not Applicable"))
            {
              intSelectedIndex = intSelectedIndex - 1;
            }
          }
          else if ((intSelectedIndex == intMainHeating2Index) && (SAP2009.IsMH_Community(PrimaryHeatingType1.Text)))
          {
            intSelectedIndex = intSelectedIndex - 1;
          }
          else if ((intSelectedIndex == intCommunityHeatingIndex) && (PrimaryHeatingType1.Text.Equals("None")))
          {
            intSelectedIndex = intSelectedIndex - 2;
          }
          else if ((intSelectedIndex == intCommunityHeatingIndex) && (!SAP2009.IsMH_Community(PrimaryHeatingType1.Text)))
          {
            intSelectedIndex = intSelectedIndex - 1;
          }
          else if ((intSelectedIndex == intFlatsIndex) && (!SAP2009.IsFlat(DwellingType1.Text)))
          {
            intSelectedIndex = intSelectedIndex - 1;
          }
        }
        else
        {
          intSelectedIndex = intSurveyDetailsIndex;
        }
      }

      // The list selection is cleared first so only the entry for the new tab is selected; a
      // negative index selects nothing.
      lvMain.SelectedItems.Clear();

      if (intSelectedIndex >= 0)
      {
        lvMain.Items[intSelectedIndex].Selected = true;
      }

      // Assigning the index raises tcMain's SelectedIndexChanged when the tab actually changes,
      // which sets the focus and the Previous and Next buttons.
      tcMain.SelectedIndex = intSelectedIndex;
    }
    #endregion

    #region - Sub/Function - tcMain_SelectedIndexChanged

    /// <summary>
    /// Runs on each tab change: puts focus on the first input of the new tab, then sets Previous
    /// and Next. Index values with no case get no focus change.
    /// </summary>
    private void tcMain_SelectedIndexChanged(object sender, System.EventArgs e)
    {
      int intSelectedIndex = tcMain.SelectedIndex;

      switch (intSelectedIndex)
      {
     case intSurveyDetailsIndex: //basic
      SurveyDate.Focus();
      break;
	 case intGeneralDetailsIndex: //geometric
      DwellingType1.Focus();
      break;
	 case intPropertyDetailsMainIndex: //construction
      AgeBandMain.Focus();
      break;
	 case intPropertyDetailsExtension1Index: //construction ext1
      AgeBandExtension.Focus();
      break;
	 case intPropertyDetailsExtension2Index: //construction ext2
      AgeBandExtension2.Focus();
      break;
	 case intPropertyDetailsExtension3Index: //construction ext3
      AgeBandExtension3.Focus();
      break;
	 case intPropertyDetailsExtension4Index: //construction ext4
      AgeBandExtension4.Focus();
      break;
	 case intWindowsIndex: //windows
      WindowAreaMain.Focus();
      break;
	 case intDimensionsMainIndex: //dimensions main
      DimensionType.Focus();
      break;
	 case intDimensionsExtension1Index: //dimensions ext1
      GroundFloorAreaExtension.Focus();
      break;
	 case intDimensionsExtension2Index: //dimensions ext2
      GroundFloorAreaExtension2.Focus();
      break;
	 case intDimensionsExtension3Index: //dimensions ext3
      GroundFloorAreaExtension3.Focus();
      break;
	 case intDimensionsExtension4Index: //dimensions ext4
      GroundFloorAreaExtension4.Focus();
      break;
	 case intMainHeating1Index: //main heating
      PrimaryHeatingType1.Focus();
      break;
	 case intMainHeating2Index: //main heating 2
      PrimaryHeatingType1_2.Focus();
      break;
	 case intCommunityHeatingIndex: //community heating
      MainsDistributionType.Focus();
      break;
	 case intSecondaryHeatingIndex: //secondary/other heating
      SecondaryHeatingType1.Focus();
      break;
	 case intWaterHeatingIndex: //water heating
      WaterHeatingType.Focus();
      break;
	 case intLightingIndex: //lighting
      NoOfLights.Focus();
      break;
	 case intConservatoryIndex: //conservatory
      ConservatoryType.Focus();
      break;
	 case intFlatsIndex: //flats
      BlockCorridorType.Focus();
      break;
	 case intNotesIndex: //notes
      Comments.Focus();
      break;
	 // The improvements tab has no focus target, since the improvements list is picked from directly.
	 case intImprovementsIndex:
      break;
      }

      // In normal mode the survey tab has Next only. The improvements tab, or notes when there are
      // no improvements, has Previous only, so Next is off at the end of the sequence.
      if (fModeNormal)
      {
        if (intSelectedIndex == intSurveyDetailsIndex)
        {
          btnNext.Enabled = true;
          btnPrevious.Enabled = false;
        }
        else if ((intSelectedIndex == intImprovementsIndex) || ((intSelectedIndex == intNotesIndex) && (!fImprovementsFound)))
        {
          btnNext.Enabled = false;
          btnPrevious.Enabled = true;
        }
        else
        {
          btnNext.Enabled = true;
          btnPrevious.Enabled = true;
        }
      }
      else
      {
        // Outside normal mode both buttons stay off, matching what EnableControls sets for a batch
        // edit.
        btnNext.Enabled = false;
        btnPrevious.Enabled = false;
      }
    }
    #endregion
  }
}
