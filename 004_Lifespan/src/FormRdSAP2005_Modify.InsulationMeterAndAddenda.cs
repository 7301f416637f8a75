namespace Lifespan
{
    public partial class FormRdSAP2005_Modify : System.Windows.Forms.Form
    {
        #region Event-handling methods
        private void GroundFloorInsulationExtension_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (GroundFloorInsulationExtension.Text == "Retro Fitted")
            {
                SAP2005General.FillListPA(ref GroundFloorInsulationEvidenceExtension,
                                          new string[] { "Observed", "Documentary" });
            }
            else
            {
                SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension);
            }
        }

        private void GroundFloorInsulationExtension2_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (GroundFloorInsulationExtension2.Text == "Retro Fitted")
            {
                SAP2005General.FillListPA(ref GroundFloorInsulationEvidenceExtension2,
                                          new string[] { "Observed", "Documentary" });
            }
            else
            {
                SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension2);
            }
        }

        private void RoomsInRoofInsulationTypeMain_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (RoomsInRoofInsulationTypeMain.Text == "Flat Ceiling Only")
            {
                SAP2005General.FillListPA(ref RoomsInRoofInsulationThicknessMain,
                                          new string[] {"12mm", "25mm", "50mm", "75mm",
                                                        "100mm", "150mm", "200mm", "250mm", "300mm"});
                SAP2005General.FillListPA(ref RoomsInRoofInsulationEvidenceMain,
                                          new string[] { "Observed", "Documentary" });
            }
            else if (RoomsInRoofInsulationTypeMain.Text == "All Elements")
            {
                SAP2005General.FillListPA(ref RoomsInRoofInsulationThicknessMain,
                                          new string[] {"12mm", "25mm", "50mm", "75mm",
                                                        "100mm", "150mm", "200mm", "250mm", "300mm",
                                                        "Not Applicable"});
                SAP2005General.FillListPA(ref RoomsInRoofInsulationEvidenceMain,
                                          new string[] { "Observed", "Documentary" });
            }
            else if (RoomsInRoofInsulationTypeMain.Text == "None" ||
                     RoomsInRoofInsulationTypeMain.Text == "Unknown")
            {
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessMain);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceMain);
            }
            else
            {
                SAP2005General.ClearList(ref RoomsInRoofInsulationThicknessMain);
                SAP2005General.ClearList(ref RoomsInRoofInsulationEvidenceMain);
            }
        }

        private void RoomsInRoofInsulationTypeExtension_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (RoomsInRoofInsulationTypeExtension.Text == "Flat Ceiling Only")
            {
                SAP2005General.FillListPA(ref RoomsInRoofInsulationThicknessExtension,
                                          new string[] {"12mm", "25mm", "50mm", "75mm",
                                                        "100mm", "150mm", "200mm", "250mm", "300mm"});
                SAP2005General.FillListPA(ref RoomsInRoofInsulationEvidenceExtension,
                                          new string[] { "Observed", "Documentary" });
            }
            else if (RoomsInRoofInsulationTypeExtension.Text == "All Elements")
            {
                SAP2005General.FillListPA(ref RoomsInRoofInsulationThicknessExtension,
                                          new string[] {"12mm", "25mm", "50mm", "75mm",
                                                        "100mm", "150mm", "200mm", "250mm", "300mm",
                                                        "Not Applicable"});
                SAP2005General.FillListPA(ref RoomsInRoofInsulationEvidenceExtension,
                                          new string[] { "Observed", "Documentary" });
            }
            else if (RoomsInRoofInsulationTypeExtension.Text == "None" ||
                     RoomsInRoofInsulationTypeExtension.Text == "Unknown")
            {
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessExtension);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceExtension);
            }
            else
            {
                SAP2005General.ClearList(ref RoomsInRoofInsulationThicknessExtension);
                SAP2005General.ClearList(ref RoomsInRoofInsulationEvidenceExtension);
            }
        }

        private void RoomsInRoofInsulationTypeExtension2_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (RoomsInRoofInsulationTypeExtension2.Text == "Flat Ceiling Only")
            {
                SAP2005General.FillListPA(ref RoomsInRoofInsulationThicknessExtension2,
                                          new string[] {"12mm", "25mm", "50mm", "75mm",
                                                        "100mm", "150mm", "200mm", "250mm", "300mm"});
                SAP2005General.FillListPA(ref RoomsInRoofInsulationEvidenceExtension2,
                                          new string[] { "Observed", "Documentary" });
            }
            else if (RoomsInRoofInsulationTypeExtension2.Text == "All Elements")
            {
                SAP2005General.FillListPA(ref RoomsInRoofInsulationThicknessExtension2,
                                          new string[] {"12mm", "25mm", "50mm", "75mm",
                                                        "100mm", "150mm", "200mm", "250mm", "300mm",
                                                        "Not Applicable"});
                SAP2005General.FillListPA(ref RoomsInRoofInsulationEvidenceExtension2,
                                          new string[] { "Observed", "Documentary" });
            }
            else if (RoomsInRoofInsulationTypeExtension2.Text == "None" ||
                     RoomsInRoofInsulationTypeExtension2.Text == "Unknown")
            {
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessExtension2);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceExtension2);
            }
            else
            {
                SAP2005General.ClearList(ref RoomsInRoofInsulationThicknessExtension2);
                SAP2005General.ClearList(ref RoomsInRoofInsulationEvidenceExtension2);
            }
        }
        
        private void MeterType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            string lstrTable = null;
            string lstrStructure = null;
            string lstrWhereIn = null;
            string lstrWhereOut = null;
            string lstrWhereFuel = null;
            string lstrSQL = null;

            object lvValue = null;
            bool tagFound = false;
            SAP2005SqlInterface lo983 = new SAP2005SqlInterface();

            if (PrimaryHeatingType2RDSAP.Text == "Electricity" && MeterType.Text != "")
            {
                lstrTable = "983 RdSAP2005-SAP - Heating Systems";
                lstrStructure = "PrimaryHeatingFuel";
                lstrWhereIn = "PrimaryHeatingType = " + lo983.sqlText(PrimaryHeatingType1.Text) + " AND ";

                lstrWhereOut = "";
                lstrWhereOut += "BoilerType = " + lo983.sqlText(PrimaryHeatingType3.Text) + " AND ";
                lstrWhereOut += "BoilerOptions = " + lo983.sqlText(PrimaryHeatingType4.Text) + " AND ";
                lstrWhereOut += "ExcludeRDSAP = 0";

                if (MeterType.Text == "Single")
                {
                    lstrWhereFuel = "PrimaryHeatingFuel = " + lo983.sqlText("Electricity (standard)") + " AND ";
                    lstrSQL = lstrWhereIn + lstrWhereFuel + lstrWhereOut;
                    if (lo983.sqlFindField(lstrTable, lstrStructure, ref lvValue, lstrSQL, ""))
                    {
                        PrimaryHeatingType2 = lvValue.ToString();
                    }
                }
                else if (MeterType.Text == "Dual" || MeterType.Text == "24-hour")
                {
                    lstrWhereFuel = "PrimaryHeatingFuel = " + lo983.sqlText("Electricity (7-hour off-peak)") + " AND ";
                    lstrSQL = lstrWhereIn + lstrWhereFuel + lstrWhereOut;
                    if (lo983.sqlFindField(lstrTable, lstrStructure, ref lvValue, lstrSQL, ""))
                    {
                        tagFound = true;
                        PrimaryHeatingType2 = lvValue.ToString();
                    }
                    if (!tagFound)
                    {
                        lstrWhereFuel = "PrimaryHeatingFuel = " + lo983.sqlText("Electricity (10-hour off-peak)") + " AND ";
                        lstrSQL = lstrWhereIn + lstrWhereFuel + lstrWhereOut;
                        if (lo983.sqlFindField(lstrTable, lstrStructure, ref lvValue, lstrSQL, ""))
                        {
                            PrimaryHeatingType2 = lvValue.ToString();
                        }
                    }
                }
                else if (MeterType.Text == "Unknown")
                {
                    lstrWhereFuel = "PrimaryHeatingFuel = " + lo983.sqlText("Electricity (standard)") + " AND ";
                    lstrSQL = lstrWhereIn + lstrWhereFuel + lstrWhereOut;
                    if (lo983.sqlFindField(lstrTable, lstrStructure, ref lvValue, lstrSQL, ""))
                    {
                        tagFound = true;
                        PrimaryHeatingType2 = lvValue.ToString();
                    }
                    if (!tagFound)
                    {
                        lstrWhereFuel = "PrimaryHeatingFuel = " + lo983.sqlText("Electricity (7-hour off-peak)") + " AND ";
                        lstrSQL = lstrWhereIn + lstrWhereFuel + lstrWhereOut;
                        if (lo983.sqlFindField(lstrTable, lstrStructure, ref lvValue, lstrSQL, ""))
                        {
                            tagFound = true;
                            PrimaryHeatingType2 = lvValue.ToString();
                        }
                    }
                    if (!tagFound)
                    {
                        lstrWhereFuel = "PrimaryHeatingFuel = " + lo983.sqlText("Electricity (10-hour off-peak)") + " AND ";
                        lstrSQL = lstrWhereIn + lstrWhereFuel + lstrWhereOut;
                        if (lo983.sqlFindField(lstrTable, lstrStructure, ref lvValue, lstrSQL, ""))
                        {
                            PrimaryHeatingType2 = lvValue.ToString();
                        }
                    }
                }
            }
            else if (PrimaryHeatingType2RDSAP.Text != "Electricity")
            {
                PrimaryHeatingType2 = PrimaryHeatingType2RDSAP.Text;
            }

            if (fCascade)
            {
                WaterHeatingTypeRDSAP_SelectedIndexChanged(new System.Object(), new System.EventArgs());
            }
        }
      
        private void DoubleGlazingPercentageMain100_Click(object sender, System.EventArgs e)
        {
            DoubleGlazingPercentageMain.Text = "100";
        }
        
        private void MainsDistributionType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
        }
        #endregion

        public delegate void UpdateHandler(int PropertyCode);

        private void LoadAddenda(params long[] aItems)
        {
            System.Data.SqlClient.SqlDataReader ldrAdd = null;
            int x = 0;
            bool fOK = false;
            SAP2005SqlInterface lo983 = new SAP2005SqlInterface();

            if (lo983.sqlOpenDR(ref ldrAdd, "983 RdSAP2005-SAP - Addenda", "", "", "", 0))
            {
                x = 1;
                fOK = true;
                while (fOK)
                {
                    System.Windows.Forms.CheckBox newCheckBox = new System.Windows.Forms.CheckBox();
                    if (aItems != null)
                    {
                        for (int i = 0; i < aItems.Length; i++)
                        {
                            if (aItems[i] == ((long)Lifespan.Common.ConvertAdapter.ToInt64(ldrAdd["Code"])))
                            {
                                newCheckBox.Checked = true;
                            }
                        }
                    }
                    newCheckBox.Text = ldrAdd["Circumstance"].ToString();
                    newCheckBox.Name = "Code" + ldrAdd["Code"].ToString();
                    newCheckBox.Font = new System.Drawing.Font("Tahoma", 8f, System.Drawing.FontStyle.Regular);
                    newCheckBox.Location = new System.Drawing.Point(0, (x - 1) * 20); // 20191023 displace the box vertically depending on its count
                    newCheckBox.Size = new System.Drawing.Size(PanelAddendum.Size.Width, 20); // 20191024 widen the boxes so that they are all uniformly the same size
                    PanelAddendum.Controls.Add(newCheckBox); // 20191023 add the box to the panel
                    x++;
                    fOK = ldrAdd.Read();
                }
                // 20191023 Resize the panel so that it can accommodate all the CheckBoxes
                PanelAddendum.Size = new System.Drawing.Size(221, x * 18);
            }
            lo983.sqlCloseDR(ref ldrAdd);
        }

        private long[] SaveAddenda()
        {
            long[] aReturn = new long[intCommunityIndex];
            int j = 0;
            for (int i = 0; i < PanelAddendum.Controls.Count; i++)
            {
                if (PanelAddendum.Controls[i].GetType().Name == "CheckBox")
                {
                    System.Windows.Forms.CheckBox c = (System.Windows.Forms.CheckBox)PanelAddendum.Controls[i];
                    if (c.Checked)
                    {
                        aReturn[j] = System.Convert.ToInt64(c.Name.Remove(0, 4));
                        j = j + 1;
                    }
                }
            }
            return aReturn;
        }
    }
}
