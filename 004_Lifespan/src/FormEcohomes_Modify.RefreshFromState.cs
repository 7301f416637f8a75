/*
 * Copies the values already held in CurrentEcohomes onto the form's text boxes and compliance
 * check boxes, and recomputes that object when the user picks a different age band.
 * RefreshFormFromCurrentState only reads. It does no calculation, so the user sees whatever
 * CurrentEcohomes holds at the moment it is called. AgeBand_SelectedIndexChanged is the path that
 * changes state: it writes the new age band into CurrentEcohomes, passes the object and a database
 * command to EcohomesBusObj.CalculateEcohomesAssessment, replaces CurrentEcohomes with the result
 * and then calls RefreshFormFromCurrentState. The shared StopEvents flag lets that handler return
 * at once while other code is changing controls.
 */
using System;
using System.Windows.Forms;


namespace Lifespan
{
    public partial class FormEcohomes_Modify : System.Windows.Forms.Form
    {
        // ################ MEMBER VARIABLES ############################################################################
        // ##############################################################################################################
        public delegate void UpdateHandler(int PropertyCode);




        /// <summary>
        /// Refresh the entire form (doesn't recalculate the values in the transfer
        /// object but uses what is already there
        /// </summary>
        private void RefreshFormFromCurrentState()
        {
            // MAN TAB
            Man1.Text = CurrentEcohomes.Man1.ToString();            
            // Each text box takes the ToString of the field with the same name, so it shows that
            // field type's default formatting. The first half of the method sets the text for
            // every section and the second half sets the check boxes, and both halves read the
            // same fields separately.
            Man1a.Text = CurrentEcohomes.Man1a.ToString();            
            Man1b.Text = CurrentEcohomes.Man1b.ToString();
            // Option rows are filled from their own fields, not copied from the parent item's
            // value, so each option box reflects only what the object stored for that option.
            Man1bOption1.Text = CurrentEcohomes.Man1bOption1.ToString(); 
            Man1bOption2.Text = CurrentEcohomes.Man1bOption2.ToString(); 
            Man2.Text = CurrentEcohomes.Man2.ToString();   
            Man2a.Text = CurrentEcohomes.Man2a.ToString();  
            Man2b.Text = CurrentEcohomes.Man2b.ToString();   
            Man3.Text = CurrentEcohomes.Man3.ToString();   
            Man3a.Text = CurrentEcohomes.Man3a.ToString();
            Man3b.Text = CurrentEcohomes.Man3b.ToString();
            Man4.Text = CurrentEcohomes.Man4.ToString();
            Man4a.Text = CurrentEcohomes.Man4a.ToString();
            Man4aOption1a.Text = CurrentEcohomes.Man4aOption1a.ToString();
            Man4aOption1b.Text = CurrentEcohomes.Man4aOption1b.ToString();
            Man4aOption2.Text = CurrentEcohomes.Man4aOption2.ToString();                        
            // Section totals are read straight from CurrentEcohomes and are not summed from the
            // boxes above. A total therefore shows the value the last calculation stored, even if
            // the user has typed into the boxes since.
            ManTotal.Text = CurrentEcohomes.ManTotal.ToString();
            
            
            // ENERGY TAB
            Ene1.Text = CurrentEcohomes.Ene1.ToString();
            // The energy section follows the same order as the others: the item, its lettered
            // sub-items, any numbered options under a sub-item, and the section total last.
            Ene1a.Text = CurrentEcohomes.Ene1a.ToString();
            Ene1aOption1.Text = CurrentEcohomes.Ene1aOption1.ToString(); 
            Ene1aOption2.Text = CurrentEcohomes.Ene1aOption2.ToString(); 
            Ene1b.Text = CurrentEcohomes.Ene1b.ToString();
            Ene1bOption1.Text = CurrentEcohomes.Ene1bOption1.ToString(); 
            Ene1bOption2.Text = CurrentEcohomes.Ene1bOption2.ToString(); 
            Ene1bOption3.Text = CurrentEcohomes.Ene1bOption3.ToString(); 
            Ene1c.Text = CurrentEcohomes.Ene1c.ToString();
            Ene1d.Text = CurrentEcohomes.Ene1d.ToString();
            Ene1e.Text = CurrentEcohomes.Ene1e.ToString();            
            Ene1eOption1.Text = CurrentEcohomes.Ene1eOption1.ToString();            
            Ene1eOption2.Text = CurrentEcohomes.Ene1eOption2.ToString();  
            Ene1eOption3.Text = CurrentEcohomes.Ene1eOption3.ToString();             
            Ene1f.Text = CurrentEcohomes.Ene1f.ToString();
            Ene2.Text = CurrentEcohomes.Ene2.ToString();
            Ene2a.Text = CurrentEcohomes.Ene2a.ToString();            
            Ene2b.Text = CurrentEcohomes.Ene2b.ToString();
            Ene2c.Text = CurrentEcohomes.Ene2c.ToString();            
            Ene2d.Text = CurrentEcohomes.Ene2d.ToString();
            Ene3.Text = CurrentEcohomes.Ene3.ToString();
            Ene3a.Text = CurrentEcohomes.Ene3a.ToString();
            Ene3aOption1.Text = CurrentEcohomes.Ene3aOption1.ToString();
            Ene3aOption2.Text = CurrentEcohomes.Ene3aOption2.ToString();
            Ene3b.Text = CurrentEcohomes.Ene3b.ToString();
            Ene4.Text = CurrentEcohomes.Ene4.ToString();
            // The current RdSAP value and the typical SAP value are shown as text only. This
            // method sets no compliance box for either of them.
            Ene4CurrentRdSapValue.Text = CurrentEcohomes.Ene4CurrentRdSapValue.ToString();
            // The control is named Ene4TypicalSapRating while the field it reads is
            // Ene4TypicalSapValue, so a search for one name will not find this line under the
            // other.
            Ene4TypicalSapRating.Text = CurrentEcohomes.Ene4TypicalSapValue.ToString();
            Ene4a.Text = CurrentEcohomes.Ene4a.ToString();
            Ene4aOption1.Text = CurrentEcohomes.Ene4aOption1.ToString();
            Ene4aOption2.Text = CurrentEcohomes.Ene4aOption2.ToString();
            Ene5.Text = CurrentEcohomes.Ene5.ToString();
            Ene5a.Text = CurrentEcohomes.Ene5a.ToString();
            Ene6.Text = CurrentEcohomes.Ene6.ToString();   
            Ene6a.Text = CurrentEcohomes.Ene6a.ToString();   
            Ene6b.Text = CurrentEcohomes.Ene6b.ToString();   
            EneTotal.Text = CurrentEcohomes.EneTotal.ToString();

            // TRANSPORT TAB
            Tra1.Text = CurrentEcohomes.Tra1.ToString();
            // Tra1IsRural decides which pair of Tra1 controls, rural or urban, receives the Tra1
            // score. Only one pair is written on each refresh.
            if (CurrentEcohomes.Tra1IsRural)
            {
                // This copies Tra1.Text, which was set on the line just above the if, so that
                // assignment has to come first. If the order were swapped, the rural box would get
                // the text from the previous refresh.
                Tra1Rural.Text = Tra1.Text;
                // The chosen pair's compliance box is derived from the same Tra1 field through
                // Common.ConvertAdapter.ToBoolean, the same way as every other compliance box in
                // this method.
                Tra1RuralCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Tra1);
            }
            else
            {
                // In the urban case the rural pair is not written, so Tra1Rural and
                // Tra1RuralCompliant keep whatever they held before this call. In the rural case
                // the urban pair is left the same way.
                Tra1Urban.Text = Tra1.Text;
                Tra1UrbanCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Tra1);
            }
            // All urban and rural option fields are written whatever Tra1IsRural says, so both
            // sets of option boxes mirror the object on every refresh.
            Tra1UrbanOption1.Text = CurrentEcohomes.Tra1UrbanOption1.ToString();
            Tra1UrbanOption2.Text = CurrentEcohomes.Tra1UrbanOption2.ToString();
            Tra1RuralOption1.Text = CurrentEcohomes.Tra1RuralOption1.ToString();
            Tra1RuralOption2.Text = CurrentEcohomes.Tra1RuralOption2.ToString();
            Tra1RuralOption3.Text = CurrentEcohomes.Tra1RuralOption3.ToString();
            Tra1RuralOption4.Text = CurrentEcohomes.Tra1RuralOption4.ToString();      
            TraTotal.Text = CurrentEcohomes.TraTotal.ToString();

            // POLLUTION TAB
            Pol1.Text = CurrentEcohomes.Pol1.ToString();
            // Pollution has a single item with one sub-item and two options, so Pol1a and PolTotal
            // are the only values in this section that do not come from an option.
            Pol1a.Text = CurrentEcohomes.Pol1a.ToString();
            Pol1aOption1.Text = CurrentEcohomes.Pol1aOption1.ToString();
            Pol1aOption2.Text = CurrentEcohomes.Pol1aOption2.ToString();
            PolTotal.Text = CurrentEcohomes.PolTotal.ToString();

            // WATER TAB
            Wat1.Text = CurrentEcohomes.Wat1.ToString();
            // Water sub-items Wat1a to Wat1i are each written, with the three Wat1c options placed
            // between Wat1c and Wat1d. This matches the order the check boxes use further down.
            Wat1a.Text = CurrentEcohomes.Wat1a.ToString();
            Wat1b.Text = CurrentEcohomes.Wat1b.ToString();
            Wat1c.Text = CurrentEcohomes.Wat1c.ToString();
            Wat1cOption1.Text = CurrentEcohomes.Wat1cOption1.ToString();
            Wat1cOption2.Text = CurrentEcohomes.Wat1cOption2.ToString();
            Wat1cOption3.Text = CurrentEcohomes.Wat1cOption3.ToString();
            Wat1d.Text = CurrentEcohomes.Wat1d.ToString();
            Wat1e.Text = CurrentEcohomes.Wat1e.ToString();
            Wat1f.Text = CurrentEcohomes.Wat1f.ToString();
            Wat1g.Text = CurrentEcohomes.Wat1g.ToString();
            Wat1h.Text = CurrentEcohomes.Wat1h.ToString();
            Wat1i.Text = CurrentEcohomes.Wat1i.ToString();
            Wat2.Text = CurrentEcohomes.Wat2.ToString();
            Wat2a.Text = CurrentEcohomes.Wat2a.ToString();
            // WatTotal, like the other section totals, has no compliance box and is written as
            // text only.
            WatTotal.Text = CurrentEcohomes.WatTotal.ToString();

            // HEALTH AND WELL BEING TAB
            Hea1.Text = CurrentEcohomes.Hea1.ToString();
            // The health section has three items. Only Hea3a carries options, four of them.
            Hea1a.Text = CurrentEcohomes.Hea1a.ToString();
            Hea2.Text = CurrentEcohomes.Hea2.ToString();
            Hea2a.Text = CurrentEcohomes.Hea2a.ToString();
            Hea3.Text = CurrentEcohomes.Hea3.ToString();
            Hea3a.Text = CurrentEcohomes.Hea3a.ToString();
            Hea3aOption1.Text = CurrentEcohomes.Hea3aOption1.ToString();
            Hea3aOption2.Text = CurrentEcohomes.Hea3aOption2.ToString();
            Hea3aOption3.Text = CurrentEcohomes.Hea3aOption3.ToString();
            Hea3aOption4.Text = CurrentEcohomes.Hea3aOption4.ToString();
            HeaTotal.Text = CurrentEcohomes.HeaTotal.ToString();

            // WASTE TAB
            Was1.Text = CurrentEcohomes.Was1.ToString();
            // In the waste section, Was1 has four lettered sub-items, Was2a carries two options,
            // and Was3 has one sub-item.
            Was1a.Text = CurrentEcohomes.Was1a.ToString();
            Was1b.Text = CurrentEcohomes.Was1b.ToString();
            Was1c.Text = CurrentEcohomes.Was1c.ToString();
            Was1d.Text = CurrentEcohomes.Was1d.ToString();
            Was2.Text = CurrentEcohomes.Was2.ToString();
            Was2a.Text = CurrentEcohomes.Was2a.ToString();
            Was2aOption1.Text = CurrentEcohomes.Was2aOption1.ToString();
            Was2aOption2.Text = CurrentEcohomes.Was2aOption2.ToString();
            Was3.Text = CurrentEcohomes.Was3.ToString();
            Was3a.Text = CurrentEcohomes.Was3a.ToString();
            // WasTotal is the last section total. The overall Total that follows is read from its
            // own field and is not added up from the section totals here.
            WasTotal.Text = CurrentEcohomes.WasTotal.ToString();

            // OVERALL TOTAL
            Total.Text = CurrentEcohomes.Total.ToString();


            // ########################################################################################################
            // #####################################  MAN CHECK BOXES #################################################
            Man1aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man1a);
            // Only lettered sub-items and their options get a compliance box. Top-level items such
            // as Man1 and all totals appear as text alone. Each Checked value comes from the field
            // through Common.ConvertAdapter.ToBoolean, not from the text box set earlier.
            Man1bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man1b);
            Man1bOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man1bOption1);
            Man1bOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man1bOption2);
            Man2aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man2a);
            Man2bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man2b);
            Man3aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man3a);
            Man3bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man3b);
            Man4aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man4a);
            // Man4a's options use the suffixes 1a, 1b and 2, matching the text boxes above, so
            // each box pairs with the field of the same name.
            Man4aOption1aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man4aOption1a);
            Man4aOption1bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man4aOption1b);
            Man4aOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Man4aOption2);
            // ########################################################################################################
            // #####################################  ENERGY CHECK BOXES ##############################################
            Ene1aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1a);
            // Energy has the longest run of compliance boxes, and they follow the same order as
            // the energy text boxes.
            Ene1aOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1aOption1);
            Ene1aOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1aOption2);
            Ene1bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1b);
            Ene1bOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1bOption1);
            Ene1bOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1bOption2);
            Ene1bOption3Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1bOption3);
            Ene1cCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1c);
            Ene1dCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1d);
            Ene1eCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1e);
            Ene1eOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1eOption1);
            Ene1eOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1eOption2);
            Ene1eOption3Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1eOption3);
            Ene1fCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene1f);
            Ene2aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene2a);
            Ene2bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene2b);
            Ene2cCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene2c);
            Ene2dCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene2d);
            Ene3aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene3a);
            Ene3aOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene3aOption1);
            Ene3aOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene3aOption2);
            Ene3bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene3b);
            // After Ene3b this run moves straight to Ene5a. No compliance box is set here for
            // Ene4a or its two options, although their text was refreshed above.
            Ene5aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene5a);
            Ene6aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene6a);
            Ene6bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Ene6b);
            // ########################################################################################################
            // #####################################  TRANSPORT CHECK BOXES ###########################################
            Tra1UrbanOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Tra1UrbanOption1);
            // All six transport option boxes are set. The top-level Tra1 compliance box was
            // already handled inside the rural/urban branch above.
            Tra1UrbanOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Tra1UrbanOption2);
            Tra1RuralOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Tra1RuralOption1);
            Tra1RuralOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Tra1RuralOption2);
            Tra1RuralOption3Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Tra1RuralOption3);
            Tra1RuralOption4Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Tra1RuralOption4);
            // ########################################################################################################
            // #####################################  POLLUTION CHECK BOXES ###########################################
            Pol1aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Pol1a);
            // The pollution boxes cover Pol1a and its two options, one box for each text box
            // except the item and the total.
            Pol1aOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Pol1aOption1);
            Pol1aOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Pol1aOption2);
            // ########################################################################################################
            // #####################################  WATER CHECK BOXES ###############################################
            Wat1aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1a);
            // The water boxes cover every sub-item from Wat1a to Wat1i, the three Wat1c options
            // and Wat2a.
            Wat1bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1b);
            Wat1cCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1c);
            Wat1cOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1cOption1);
            Wat1cOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1cOption2);
            Wat1cOption3Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1cOption3);
            Wat1dCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1d);
            Wat1eCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1e);
            Wat1fCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1f);
            Wat1gCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1g);
            Wat1hCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1h);
            Wat1iCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat1i);
            Wat2aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Wat2a);
            // ########################################################################################################
            // #####################################  HEALTH CHECK BOXES ##############################################
            Hea1aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Hea1a);
            // The health boxes cover the three lettered sub-items and the four Hea3a options.
            Hea2aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Hea2a);
            Hea3aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Hea3a);
            Hea3aOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Hea3aOption1);
            Hea3aOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Hea3aOption2);
            Hea3aOption3Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Hea3aOption3);
            Hea3aOption4Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Hea3aOption4);
            // ########################################################################################################
            // #####################################  WASTE CHECK BOXES ###############################################
            Was1aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Was1a);
            // The waste boxes cover Was1a to Was1d, Was2a with its two options, and Was3a.
            Was1bCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Was1b);
            Was1cCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Was1c);
            Was1dCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Was1d);
            Was2aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Was2a);
            Was2aOption1Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Was2aOption1);
            Was2aOption2Compliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Was2aOption2);
            // The method ends without saving anything and without setting StopEvents. Any
            // TextChanged or CheckedChanged handlers on these controls will run as each value
            // changes, unless they test a guard themselves.
            Was3aCompliant.Checked = Common.ConvertAdapter.ToBoolean(CurrentEcohomes.Was3a);
        }


       /// <summary>
        /// Changes the AgeBand object to the value the user changed it to in the ComboBox
        /// It then refreshes the total calculations
        /// </summary>
       private void AgeBand_SelectedIndexChanged(object sender, EventArgs e)
       {
           //This is to prevent the form from looping in the refreshes
           if (StopEvents) return;

           // Change the age band
           CurrentEcohomes.AgeBand = AgeBand.Text;
           //Send this CurrentEcohomes to the business object to recalculate it
           Business_Objects.EcohomesBusObj oEcohomBus = new Lifespan.Business_Objects.EcohomesBusObj();

           // The command is created before the try, so an exception from CreateSqlServer is not
           // caught by the message box below and leaves the handler. Once the command exists, the
           // finally block disposes it on both the success and failure paths.
           Common.SQLServer pCommand = Core.Utilities.CreateSqlServer();
          // The age band was written into CurrentEcohomes before this block, and CurrentEcohomes
          // is replaced only when CalculateEcohomesAssessment returns. If the calculation throws,
          // the object keeps the new age band while its totals stay as before. The refresh must
          // come after the calculation because it only displays stored values.
          try
          {
              // Calculate the totals from these new inputs (This will refresh all totals and compliance levels)
              CurrentEcohomes = oEcohomBus.CalculateEcohomesAssessment(CurrentEcohomes, pCommand);

              // Refresh the form (all the textboxes and checkboxes)
              // a full refresh is needed when a value that changes an age band making it worth more
              // will make all those answers compliant
              RefreshFormFromCurrentState();
              
          }//try
          catch (Exception ex)
          {
              // Failures from both the calculation and the refresh end up here. Only the exception
              // message is shown, and the handler then returns normally with the new selection
              // still in the combo box. If the refresh failed partway, the controls it had already
              // set show new values and the rest show old ones.
              System.Windows.Forms.MessageBox.Show("Unable to Refresh form after a change to Age Band:\r\n\r\n" + ex.Message.ToString());
          }
           finally
           {
               // Dispose runs whether or not the calculation succeeded, so the command is released
               // after every age band change that got past the StopEvents check.
               pCommand.Dispose();
           }
       }//AgeBand_SelectedIndexChanged
    }
}
