namespace Lifespan
{
    public partial class UserControlRdSAP2009_991 : System.Windows.Forms.UserControl
    {
        private void InitializeComponentPart4()
        {
            this.T2_Cancelled.Location = new System.Drawing.Point(925, 626);
            this.T2_Cancelled.Name = "T2_Cancelled";
            this.T2_Cancelled.ReadOnly = true;
            this.T2_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.T2_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.T2_Cancelled.TabIndex = 381;
            // 
            // A2_Cancelled
            // 
            this.A2_Cancelled.BackColor = System.Drawing.Color.White;
            this.A2_Cancelled.Location = new System.Drawing.Point(925, 158);
            this.A2_Cancelled.Name = "A2_Cancelled";
            this.A2_Cancelled.ReadOnly = true;
            this.A2_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.A2_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.A2_Cancelled.TabIndex = 382;
            // 
            // A3_Cancelled
            // 
            this.A3_Cancelled.BackColor = System.Drawing.Color.White;
            this.A3_Cancelled.Location = new System.Drawing.Point(925, 184);
            this.A3_Cancelled.Name = "A3_Cancelled";
            this.A3_Cancelled.ReadOnly = true;
            this.A3_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.A3_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.A3_Cancelled.TabIndex = 383;
            // 
            // W_Cancelled
            // 
            this.W_Cancelled.BackColor = System.Drawing.Color.White;
            this.W_Cancelled.Location = new System.Drawing.Point(925, 288);
            this.W_Cancelled.Name = "W_Cancelled";
            this.W_Cancelled.ReadOnly = true;
            this.W_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.W_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.W_Cancelled.TabIndex = 384;
            // 
            // Q2_Status
            // 
            this.Q2_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Q2_Status.AutoSize = true;
            this.Q2_Status.ForeColor = System.Drawing.Color.Gray;
            this.Q2_Status.Location = new System.Drawing.Point(433, 906);
            this.Q2_Status.Name = "Q2_Status";
            this.Q2_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.Q2_Status.Size = new System.Drawing.Size(76, 19);
            this.Q2_Status.TabIndex = 385;
            this.Q2_Status.Text = "Not Applicable";
            // 
            // J2_Status
            // 
            this.J2_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J2_Status.AutoSize = true;
            this.J2_Status.ForeColor = System.Drawing.Color.Gray;
            this.J2_Status.Location = new System.Drawing.Point(433, 932);
            this.J2_Status.Name = "J2_Status";
            this.J2_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.J2_Status.Size = new System.Drawing.Size(76, 19);
            this.J2_Status.TabIndex = 386;
            this.J2_Status.Text = "Not Applicable";
            // 
            // Z2_Status
            // 
            this.Z2_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z2_Status.AutoSize = true;
            this.Z2_Status.ForeColor = System.Drawing.Color.Gray;
            this.Z2_Status.Location = new System.Drawing.Point(433, 984);
            this.Z2_Status.Name = "Z2_Status";
            this.Z2_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.Z2_Status.Size = new System.Drawing.Size(76, 19);
            this.Z2_Status.TabIndex = 387;
            this.Z2_Status.Text = "Not Applicable";
            // 
            // Z2_IndicativeCost
            // 
            this.Z2_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z2_IndicativeCost.AutoSize = true;
            this.Z2_IndicativeCost.Location = new System.Drawing.Point(581, 987);
            this.Z2_IndicativeCost.Name = "Z2_IndicativeCost";
            this.Z2_IndicativeCost.Size = new System.Drawing.Size(13, 13);
            this.Z2_IndicativeCost.TabIndex = 272;
            this.Z2_IndicativeCost.Text = "0";
            // 
            // Z3_Status
            // 
            this.Z3_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z3_Status.AutoSize = true;
            this.Z3_Status.ForeColor = System.Drawing.Color.Gray;
            this.Z3_Status.Location = new System.Drawing.Point(433, 1010);
            this.Z3_Status.Name = "Z3_Status";
            this.Z3_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.Z3_Status.Size = new System.Drawing.Size(76, 19);
            this.Z3_Status.TabIndex = 388;
            this.Z3_Status.Text = "Not Applicable";
            // 
            // Z1_Status
            // 
            this.Z1_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z1_Status.AutoSize = true;
            this.Z1_Status.ForeColor = System.Drawing.Color.Gray;
            this.Z1_Status.Location = new System.Drawing.Point(433, 958);
            this.Z1_Status.Name = "Z1_Status";
            this.Z1_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.Z1_Status.Size = new System.Drawing.Size(76, 19);
            this.Z1_Status.TabIndex = 389;
            this.Z1_Status.Text = "Not Applicable";
            // 
            // Q2_EIchange
            // 
            this.Q2_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Q2_EIchange.AutoSize = true;
            this.Q2_EIchange.Location = new System.Drawing.Point(873, 909);
            this.Q2_EIchange.Name = "Q2_EIchange";
            this.Q2_EIchange.Size = new System.Drawing.Size(13, 13);
            this.Q2_EIchange.TabIndex = 390;
            this.Q2_EIchange.Text = "0";
            // 
            // J2_EIchange
            // 
            this.J2_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J2_EIchange.AutoSize = true;
            this.J2_EIchange.Location = new System.Drawing.Point(873, 935);
            this.J2_EIchange.Name = "J2_EIchange";
            this.J2_EIchange.Size = new System.Drawing.Size(13, 13);
            this.J2_EIchange.TabIndex = 391;
            this.J2_EIchange.Text = "0";
            // 
            // Z1_EIchange
            // 
            this.Z1_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z1_EIchange.AutoSize = true;
            this.Z1_EIchange.Location = new System.Drawing.Point(873, 961);
            this.Z1_EIchange.Name = "Z1_EIchange";
            this.Z1_EIchange.Size = new System.Drawing.Size(13, 13);
            this.Z1_EIchange.TabIndex = 392;
            this.Z1_EIchange.Text = "0";
            // 
            // Z2_EIchange
            // 
            this.Z2_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z2_EIchange.AutoSize = true;
            this.Z2_EIchange.Location = new System.Drawing.Point(873, 987);
            this.Z2_EIchange.Name = "Z2_EIchange";
            this.Z2_EIchange.Size = new System.Drawing.Size(13, 13);
            this.Z2_EIchange.TabIndex = 393;
            this.Z2_EIchange.Text = "0";
            // 
            // Z3_EIchange
            // 
            this.Z3_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z3_EIchange.AutoSize = true;
            this.Z3_EIchange.Location = new System.Drawing.Point(873, 1013);
            this.Z3_EIchange.Name = "Z3_EIchange";
            this.Z3_EIchange.Size = new System.Drawing.Size(13, 13);
            this.Z3_EIchange.TabIndex = 394;
            this.Z3_EIchange.Text = "0";
            // 
            // Z3_IndicativeCost
            // 
            this.Z3_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z3_IndicativeCost.AutoSize = true;
            this.Z3_IndicativeCost.Location = new System.Drawing.Point(581, 1013);
            this.Z3_IndicativeCost.Name = "Z3_IndicativeCost";
            this.Z3_IndicativeCost.Size = new System.Drawing.Size(13, 13);
            this.Z3_IndicativeCost.TabIndex = 395;
            this.Z3_IndicativeCost.Text = "0";
            // 
            // Z1_IndicativeCost
            // 
            this.Z1_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z1_IndicativeCost.AutoSize = true;
            this.Z1_IndicativeCost.Location = new System.Drawing.Point(581, 961);
            this.Z1_IndicativeCost.Name = "Z1_IndicativeCost";
            this.Z1_IndicativeCost.Size = new System.Drawing.Size(13, 13);
            this.Z1_IndicativeCost.TabIndex = 396;
            this.Z1_IndicativeCost.Text = "0";
            // 
            // J2_IndicativeCost
            // 
            this.J2_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J2_IndicativeCost.AutoSize = true;
            this.J2_IndicativeCost.Location = new System.Drawing.Point(581, 935);
            this.J2_IndicativeCost.Name = "J2_IndicativeCost";
            this.J2_IndicativeCost.Size = new System.Drawing.Size(13, 13);
            this.J2_IndicativeCost.TabIndex = 397;
            this.J2_IndicativeCost.Text = "0";
            // 
            // Q2_IndicativeCost
            // 
            this.Q2_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Q2_IndicativeCost.AutoSize = true;
            this.Q2_IndicativeCost.Location = new System.Drawing.Point(581, 909);
            this.Q2_IndicativeCost.Name = "Q2_IndicativeCost";
            this.Q2_IndicativeCost.Size = new System.Drawing.Size(13, 13);
            this.Q2_IndicativeCost.TabIndex = 398;
            this.Q2_IndicativeCost.Text = "0";
            // 
            // Q2_CostSaving
            // 
            this.Q2_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Q2_CostSaving.AutoSize = true;
            this.Q2_CostSaving.Location = new System.Drawing.Point(675, 909);
            this.Q2_CostSaving.Name = "Q2_CostSaving";
            this.Q2_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.Q2_CostSaving.TabIndex = 399;
            this.Q2_CostSaving.Text = "0";
            // 
            // J2_CostSaving
            // 
            this.J2_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J2_CostSaving.AutoSize = true;
            this.J2_CostSaving.Location = new System.Drawing.Point(675, 935);
            this.J2_CostSaving.Name = "J2_CostSaving";
            this.J2_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.J2_CostSaving.TabIndex = 400;
            this.J2_CostSaving.Text = "0";
            // 
            // Z1_CostSaving
            // 
            this.Z1_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z1_CostSaving.AutoSize = true;
            this.Z1_CostSaving.Location = new System.Drawing.Point(675, 961);
            this.Z1_CostSaving.Name = "Z1_CostSaving";
            this.Z1_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.Z1_CostSaving.TabIndex = 401;
            this.Z1_CostSaving.Text = "0";
            // 
            // Z2_CostSaving
            // 
            this.Z2_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z2_CostSaving.AutoSize = true;
            this.Z2_CostSaving.Location = new System.Drawing.Point(675, 987);
            this.Z2_CostSaving.Name = "Z2_CostSaving";
            this.Z2_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.Z2_CostSaving.TabIndex = 402;
            this.Z2_CostSaving.Text = "0";
            // 
            // Z3_CostSaving
            // 
            this.Z3_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z3_CostSaving.AutoSize = true;
            this.Z3_CostSaving.Location = new System.Drawing.Point(675, 1013);
            this.Z3_CostSaving.Name = "Z3_CostSaving";
            this.Z3_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.Z3_CostSaving.TabIndex = 403;
            this.Z3_CostSaving.Text = "0";
            // 
            // Q2_CO2reduction
            // 
            this.Q2_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Q2_CO2reduction.AutoSize = true;
            this.Q2_CO2reduction.Location = new System.Drawing.Point(729, 909);
            this.Q2_CO2reduction.Name = "Q2_CO2reduction";
            this.Q2_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.Q2_CO2reduction.TabIndex = 404;
            this.Q2_CO2reduction.Text = "0";
            // 
            // J2_CO2reduction
            // 
            this.J2_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J2_CO2reduction.AutoSize = true;
            this.J2_CO2reduction.Location = new System.Drawing.Point(729, 935);
            this.J2_CO2reduction.Name = "J2_CO2reduction";
            this.J2_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.J2_CO2reduction.TabIndex = 405;
            this.J2_CO2reduction.Text = "0";
            // 
            // Z1_CO2reduction
            // 
            this.Z1_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z1_CO2reduction.AutoSize = true;
            this.Z1_CO2reduction.Location = new System.Drawing.Point(729, 961);
            this.Z1_CO2reduction.Name = "Z1_CO2reduction";
            this.Z1_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.Z1_CO2reduction.TabIndex = 406;
            this.Z1_CO2reduction.Text = "0";
            // 
            // Z2_CO2reduction
            // 
            this.Z2_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z2_CO2reduction.AutoSize = true;
            this.Z2_CO2reduction.Location = new System.Drawing.Point(729, 987);
            this.Z2_CO2reduction.Name = "Z2_CO2reduction";
            this.Z2_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.Z2_CO2reduction.TabIndex = 407;
            this.Z2_CO2reduction.Text = "0";
            // 
            // Z3_CO2reduction
            // 
            this.Z3_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z3_CO2reduction.AutoSize = true;
            this.Z3_CO2reduction.Location = new System.Drawing.Point(729, 1013);
            this.Z3_CO2reduction.Name = "Z3_CO2reduction";
            this.Z3_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.Z3_CO2reduction.TabIndex = 408;
            this.Z3_CO2reduction.Text = "0";
            // 
            // Q2_SAPchange
            // 
            this.Q2_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Q2_SAPchange.AutoSize = true;
            this.Q2_SAPchange.Location = new System.Drawing.Point(821, 909);
            this.Q2_SAPchange.Name = "Q2_SAPchange";
            this.Q2_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.Q2_SAPchange.TabIndex = 409;
            this.Q2_SAPchange.Text = "0";
            // 
            // J2_SAPchange
            // 
            this.J2_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J2_SAPchange.AutoSize = true;
            this.J2_SAPchange.Location = new System.Drawing.Point(821, 935);
            this.J2_SAPchange.Name = "J2_SAPchange";
            this.J2_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.J2_SAPchange.TabIndex = 410;
            this.J2_SAPchange.Text = "0";
            // 
            // Z1_SAPchange
            // 
            this.Z1_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z1_SAPchange.AutoSize = true;
            this.Z1_SAPchange.Location = new System.Drawing.Point(821, 961);
            this.Z1_SAPchange.Name = "Z1_SAPchange";
            this.Z1_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.Z1_SAPchange.TabIndex = 411;
            this.Z1_SAPchange.Text = "0";
            // 
            // Z2_SAPchange
            // 
            this.Z2_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z2_SAPchange.AutoSize = true;
            this.Z2_SAPchange.Location = new System.Drawing.Point(821, 987);
            this.Z2_SAPchange.Name = "Z2_SAPchange";
            this.Z2_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.Z2_SAPchange.TabIndex = 412;
            this.Z2_SAPchange.Text = "0";
            // 
            // Z3_SAPchange
            // 
            this.Z3_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Z3_SAPchange.AutoSize = true;
            this.Z3_SAPchange.Location = new System.Drawing.Point(821, 1013);
            this.Z3_SAPchange.Name = "Z3_SAPchange";
            this.Z3_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.Z3_SAPchange.TabIndex = 413;
            this.Z3_SAPchange.Text = "0";
            // 
            // W_Measure
            // 
            this.W_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.W_Measure.AutoSize = true;
            this.W_Measure.Location = new System.Drawing.Point(51, 288);
            this.W_Measure.Name = "W_Measure";
            this.W_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.W_Measure.Size = new System.Drawing.Size(78, 19);
            this.W_Measure.TabIndex = 415;
            this.W_Measure.Text = "Floor Insulation";
            // 
            // M_Status
            // 
            this.M_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.M_Status.AutoSize = true;
            this.M_Status.ForeColor = System.Drawing.Color.Gray;
            this.M_Status.Location = new System.Drawing.Point(433, 678);
            this.M_Status.Name = "M_Status";
            this.M_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.M_Status.Size = new System.Drawing.Size(76, 19);
            this.M_Status.TabIndex = 114;
            this.M_Status.Text = "Not Applicable";
            // 
            // W_Status
            // 
            this.W_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.W_Status.AutoSize = true;
            this.W_Status.ForeColor = System.Drawing.Color.Gray;
            this.W_Status.Location = new System.Drawing.Point(433, 288);
            this.W_Status.Name = "W_Status";
            this.W_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.W_Status.Size = new System.Drawing.Size(76, 19);
            this.W_Status.TabIndex = 414;
            this.W_Status.Text = "Not Applicable";
            // 
            // T2_Status
            // 
            this.T2_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T2_Status.AutoSize = true;
            this.T2_Status.ForeColor = System.Drawing.Color.Gray;
            this.T2_Status.Location = new System.Drawing.Point(433, 626);
            this.T2_Status.Name = "T2_Status";
            this.T2_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.T2_Status.Size = new System.Drawing.Size(76, 19);
            this.T2_Status.TabIndex = 416;
            this.T2_Status.Text = "Not Applicable";
            // 
            // X_Status
            // 
            this.X_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.X_Status.AutoSize = true;
            this.X_Status.ForeColor = System.Drawing.Color.Gray;
            this.X_Status.Location = new System.Drawing.Point(433, 808);
            this.X_Status.Name = "X_Status";
            this.X_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.X_Status.Size = new System.Drawing.Size(76, 19);
            this.X_Status.TabIndex = 417;
            this.X_Status.Text = "Not Applicable";
            // 
            // D_IndicativeCost
            // 
            this.D_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.D_IndicativeCost.AutoSize = true;
            this.D_IndicativeCost.Location = new System.Drawing.Point(581, 343);
            this.D_IndicativeCost.Name = "D_IndicativeCost";
            this.D_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.D_IndicativeCost.TabIndex = 418;
            this.D_IndicativeCost.Text = "£10";
            // 
            // Y_Cancelled
            // 
            this.Y_Cancelled.BackColor = System.Drawing.Color.White;
            this.Y_Cancelled.Location = new System.Drawing.Point(925, 730);
            this.Y_Cancelled.Name = "Y_Cancelled";
            this.Y_Cancelled.ReadOnly = true;
            this.Y_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.Y_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.Y_Cancelled.TabIndex = 419;
            // 
            // A2_IndicativeCost
            // 
            this.A2_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A2_IndicativeCost.AutoSize = true;
            this.A2_IndicativeCost.Location = new System.Drawing.Point(581, 161);
            this.A2_IndicativeCost.Name = "A2_IndicativeCost";
            this.A2_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.A2_IndicativeCost.TabIndex = 420;
            this.A2_IndicativeCost.Text = "£10";
            // 
            // A3_IndicativeCost
            // 
            this.A3_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A3_IndicativeCost.AutoSize = true;
            this.A3_IndicativeCost.Location = new System.Drawing.Point(581, 187);
            this.A3_IndicativeCost.Name = "A3_IndicativeCost";
            this.A3_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.A3_IndicativeCost.TabIndex = 421;
            this.A3_IndicativeCost.Text = "£10";
            // 
            // T2_IndicativeCost
            // 
            this.T2_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T2_IndicativeCost.AutoSize = true;
            this.T2_IndicativeCost.Location = new System.Drawing.Point(581, 629);
            this.T2_IndicativeCost.Name = "T2_IndicativeCost";
            this.T2_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.T2_IndicativeCost.TabIndex = 422;
            this.T2_IndicativeCost.Text = "£10";
            // 
            // X_IndicativeCost
            // 
            this.X_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.X_IndicativeCost.AutoSize = true;
            this.X_IndicativeCost.Location = new System.Drawing.Point(581, 811);
            this.X_IndicativeCost.Name = "X_IndicativeCost";
            this.X_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.X_IndicativeCost.TabIndex = 423;
            this.X_IndicativeCost.Text = "£10";
            // 
            // X_CostSaving
            // 
            this.X_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.X_CostSaving.AutoSize = true;
            this.X_CostSaving.Location = new System.Drawing.Point(675, 811);
            this.X_CostSaving.Name = "X_CostSaving";
            this.X_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.X_CostSaving.TabIndex = 424;
            this.X_CostSaving.Text = "0";
            // 
            // X_CO2reduction
            // 
            this.X_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.X_CO2reduction.AutoSize = true;
            this.X_CO2reduction.Location = new System.Drawing.Point(729, 811);
            this.X_CO2reduction.Name = "X_CO2reduction";
            this.X_CO2reduction.Size = new System.Drawing.Size(22, 13);
            this.X_CO2reduction.TabIndex = 425;
            this.X_CO2reduction.Text = "0.9";
            // 
            // X_SAPchange
            // 
            this.X_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.X_SAPchange.AutoSize = true;
            this.X_SAPchange.Location = new System.Drawing.Point(821, 811);
            this.X_SAPchange.Name = "X_SAPchange";
            this.X_SAPchange.Size = new System.Drawing.Size(22, 13);
            this.X_SAPchange.TabIndex = 426;
            this.X_SAPchange.Text = "5.6";
            // 
            // X_EIchange
            // 
            this.X_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.X_EIchange.AutoSize = true;
            this.X_EIchange.Location = new System.Drawing.Point(873, 811);
            this.X_EIchange.Name = "X_EIchange";
            this.X_EIchange.Size = new System.Drawing.Size(22, 13);
            this.X_EIchange.TabIndex = 427;
            this.X_EIchange.Text = "4.6";
            // 
            // Y_EIchange
            // 
            this.Y_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Y_EIchange.AutoSize = true;
            this.Y_EIchange.Location = new System.Drawing.Point(873, 733);
            this.Y_EIchange.Name = "Y_EIchange";
            this.Y_EIchange.Size = new System.Drawing.Size(13, 13);
            this.Y_EIchange.TabIndex = 428;
            this.Y_EIchange.Text = "0";
            // 
            // S_EIchange
            // 
            this.S_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.S_EIchange.AutoSize = true;
            this.S_EIchange.Location = new System.Drawing.Point(873, 577);
            this.S_EIchange.Name = "S_EIchange";
            this.S_EIchange.Size = new System.Drawing.Size(13, 13);
            this.S_EIchange.TabIndex = 430;
            this.S_EIchange.Text = "0";
            // 
            // R_SAPchange
            // 
            this.R_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R_SAPchange.AutoSize = true;
            this.R_SAPchange.Location = new System.Drawing.Point(821, 551);
            this.R_SAPchange.Name = "R_SAPchange";
            this.R_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.R_SAPchange.TabIndex = 180;
            this.R_SAPchange.Text = "0";
            // 
            // R_EIchange
            // 
            this.R_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R_EIchange.AutoSize = true;
            this.R_EIchange.Location = new System.Drawing.Point(873, 551);
            this.R_EIchange.Name = "R_EIchange";
            this.R_EIchange.Size = new System.Drawing.Size(13, 13);
            this.R_EIchange.TabIndex = 181;
            this.R_EIchange.Text = "0";
            // 
            // R_CO2reduction
            // 
            this.R_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R_CO2reduction.AutoSize = true;
            this.R_CO2reduction.Location = new System.Drawing.Point(729, 551);
            this.R_CO2reduction.Name = "R_CO2reduction";
            this.R_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.R_CO2reduction.TabIndex = 332;
            this.R_CO2reduction.Text = "0";
            // 
            // R_CostSaving
            // 
            this.R_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R_CostSaving.AutoSize = true;
            this.R_CostSaving.Location = new System.Drawing.Point(675, 551);
            this.R_CostSaving.Name = "R_CostSaving";
            this.R_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.R_CostSaving.TabIndex = 179;
            this.R_CostSaving.Text = "0";
            // 
            // R_IndicativeCost
            // 
            this.R_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R_IndicativeCost.AutoSize = true;
            this.R_IndicativeCost.Location = new System.Drawing.Point(581, 551);
            this.R_IndicativeCost.Name = "R_IndicativeCost";
            this.R_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.R_IndicativeCost.TabIndex = 431;
            this.R_IndicativeCost.Text = "£10";
            // 
            // A3_Status
            // 
            this.A3_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A3_Status.AutoSize = true;
            this.A3_Status.ForeColor = System.Drawing.Color.Gray;
            this.A3_Status.Location = new System.Drawing.Point(433, 184);
            this.A3_Status.Name = "A3_Status";
            this.A3_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.A3_Status.Size = new System.Drawing.Size(76, 19);
            this.A3_Status.TabIndex = 432;
            this.A3_Status.Text = "Not Applicable";
            // 
            // S_SAPchange
            // 
            this.S_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.S_SAPchange.AutoSize = true;
            this.S_SAPchange.Location = new System.Drawing.Point(821, 577);
            this.S_SAPchange.Name = "S_SAPchange";
            this.S_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.S_SAPchange.TabIndex = 433;
            this.S_SAPchange.Text = "0";
            // 
            // I_IndicativeCost
            // 
            this.I_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.I_IndicativeCost.AutoSize = true;
            this.I_IndicativeCost.Location = new System.Drawing.Point(581, 525);
            this.I_IndicativeCost.Name = "I_IndicativeCost";
            this.I_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.I_IndicativeCost.TabIndex = 434;
            this.I_IndicativeCost.Text = "£10";
            // 
            // I_CostSaving
            // 
            this.I_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.I_CostSaving.AutoSize = true;
            this.I_CostSaving.Location = new System.Drawing.Point(675, 525);
            this.I_CostSaving.Name = "I_CostSaving";
            this.I_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.I_CostSaving.TabIndex = 435;
            this.I_CostSaving.Text = "0";
            // 
            // I_CO2reduction
            // 
            this.I_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.I_CO2reduction.AutoSize = true;
            this.I_CO2reduction.Location = new System.Drawing.Point(729, 525);
            this.I_CO2reduction.Name = "I_CO2reduction";
            this.I_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.I_CO2reduction.TabIndex = 436;
            this.I_CO2reduction.Text = "0";
            // 
            // I_SAPchange
            // 
            this.I_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.I_SAPchange.AutoSize = true;
            this.I_SAPchange.Location = new System.Drawing.Point(821, 525);
            this.I_SAPchange.Name = "I_SAPchange";
            this.I_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.I_SAPchange.TabIndex = 437;
            this.I_SAPchange.Text = "0";
            // 
            // I_EIchange
            // 
            this.I_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.I_EIchange.AutoSize = true;
            this.I_EIchange.Location = new System.Drawing.Point(873, 525);
            this.I_EIchange.Name = "I_EIchange";
            this.I_EIchange.Size = new System.Drawing.Size(13, 13);
            this.I_EIchange.TabIndex = 438;
            this.I_EIchange.Text = "0";
            // 
            // A2_CostSaving
            // 
            this.A2_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A2_CostSaving.AutoSize = true;
            this.A2_CostSaving.Location = new System.Drawing.Point(675, 161);
            this.A2_CostSaving.Name = "A2_CostSaving";
            this.A2_CostSaving.Size = new System.Drawing.Size(19, 13);
            this.A2_CostSaving.TabIndex = 439;
            this.A2_CostSaving.Text = "83";
            // 
            // A3_CostSaving
            // 
            this.A3_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A3_CostSaving.AutoSize = true;
            this.A3_CostSaving.Location = new System.Drawing.Point(675, 187);
            this.A3_CostSaving.Name = "A3_CostSaving";
            this.A3_CostSaving.Size = new System.Drawing.Size(19, 13);
            this.A3_CostSaving.TabIndex = 440;
            this.A3_CostSaving.Text = "83";
            // 
            // A2_CO2reduction
            // 
            this.A2_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A2_CO2reduction.AutoSize = true;
            this.A2_CO2reduction.Location = new System.Drawing.Point(729, 161);
            this.A2_CO2reduction.Name = "A2_CO2reduction";
            this.A2_CO2reduction.Size = new System.Drawing.Size(22, 13);
            this.A2_CO2reduction.TabIndex = 441;
            this.A2_CO2reduction.Text = "0.6";
            // 
            // A3_CO2reduction
            // 
            this.A3_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A3_CO2reduction.AutoSize = true;
            this.A3_CO2reduction.Location = new System.Drawing.Point(729, 187);
            this.A3_CO2reduction.Name = "A3_CO2reduction";
            this.A3_CO2reduction.Size = new System.Drawing.Size(22, 13);
            this.A3_CO2reduction.TabIndex = 442;
            this.A3_CO2reduction.Text = "0.6";
            // 
            // A3_SAPchange
            // 
            this.A3_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A3_SAPchange.AutoSize = true;
            this.A3_SAPchange.Location = new System.Drawing.Point(821, 187);
            this.A3_SAPchange.Name = "A3_SAPchange";
            this.A3_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.A3_SAPchange.TabIndex = 444;
            this.A3_SAPchange.Text = "0";
            // 
            // A2_SAPchange
            // 
            this.A2_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A2_SAPchange.AutoSize = true;
            this.A2_SAPchange.Location = new System.Drawing.Point(821, 161);
            this.A2_SAPchange.Name = "A2_SAPchange";
            this.A2_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.A2_SAPchange.TabIndex = 443;
            this.A2_SAPchange.Text = "0";
            // 
            // A2_EIchange
            // 
            this.A2_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A2_EIchange.AutoSize = true;
            this.A2_EIchange.Location = new System.Drawing.Point(873, 161);
            this.A2_EIchange.Name = "A2_EIchange";
            this.A2_EIchange.Size = new System.Drawing.Size(13, 13);
            this.A2_EIchange.TabIndex = 446;
            this.A2_EIchange.Text = "0";
            // 
            // A3_EIchange
            // 
            this.A3_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A3_EIchange.AutoSize = true;
            this.A3_EIchange.Location = new System.Drawing.Point(873, 187);
            this.A3_EIchange.Name = "A3_EIchange";
            this.A3_EIchange.Size = new System.Drawing.Size(13, 13);
            this.A3_EIchange.TabIndex = 445;
            this.A3_EIchange.Text = "0";
            // 
            // T2_SAPchange
            // 
            this.T2_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T2_SAPchange.AutoSize = true;
            this.T2_SAPchange.Location = new System.Drawing.Point(821, 629);
            this.T2_SAPchange.Name = "T2_SAPchange";
            this.T2_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.T2_SAPchange.TabIndex = 447;
            this.T2_SAPchange.Text = "0";
            // 
            // T2_EIchange
            // 
            this.T2_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T2_EIchange.AutoSize = true;
            this.T2_EIchange.Location = new System.Drawing.Point(873, 629);
            this.T2_EIchange.Name = "T2_EIchange";
            this.T2_EIchange.Size = new System.Drawing.Size(13, 13);
            this.T2_EIchange.TabIndex = 448;
            this.T2_EIchange.Text = "0";
            // 
            // Y_IndicativeCost
            // 
            this.Y_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Y_IndicativeCost.AutoSize = true;
            this.Y_IndicativeCost.Location = new System.Drawing.Point(581, 733);
            this.Y_IndicativeCost.Name = "Y_IndicativeCost";
            this.Y_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.Y_IndicativeCost.TabIndex = 449;
            this.Y_IndicativeCost.Text = "£10";
            // 
            // V_IndicativeCost
            // 
            this.V_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.V_IndicativeCost.AutoSize = true;
            this.V_IndicativeCost.Location = new System.Drawing.Point(581, 863);
            this.V_IndicativeCost.Name = "V_IndicativeCost";
            this.V_IndicativeCost.Size = new System.Drawing.Size(13, 13);
            this.V_IndicativeCost.TabIndex = 281;
            this.V_IndicativeCost.Text = "0";
            // 
            // T2_CostSaving
            // 
            this.T2_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T2_CostSaving.AutoSize = true;
            this.T2_CostSaving.Location = new System.Drawing.Point(675, 629);
            this.T2_CostSaving.Name = "T2_CostSaving";
            this.T2_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.T2_CostSaving.TabIndex = 450;
            this.T2_CostSaving.Text = "0";
            // 
            // T2_CO2reduction
            // 
            this.T2_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T2_CO2reduction.AutoSize = true;
            this.T2_CO2reduction.Location = new System.Drawing.Point(729, 629);
            this.T2_CO2reduction.Name = "T2_CO2reduction";
            this.T2_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.T2_CO2reduction.TabIndex = 451;
            this.T2_CO2reduction.Text = "0";
            // 
            // W_CostSaving
            // 
            this.W_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.W_CostSaving.AutoSize = true;
            this.W_CostSaving.Location = new System.Drawing.Point(675, 291);
            this.W_CostSaving.Name = "W_CostSaving";
            this.W_CostSaving.Size = new System.Drawing.Size(19, 13);
            this.W_CostSaving.TabIndex = 452;
            this.W_CostSaving.Text = "33";
            // 
            // W_IndicativeCost
            // 
            this.W_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.W_IndicativeCost.AutoSize = true;
            this.W_IndicativeCost.Location = new System.Drawing.Point(581, 291);
            this.W_IndicativeCost.Name = "W_IndicativeCost";
            this.W_IndicativeCost.Size = new System.Drawing.Size(13, 13);
            this.W_IndicativeCost.TabIndex = 453;
            this.W_IndicativeCost.Text = "0";
            // 
            // W_CO2reduction
            // 
            this.W_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.W_CO2reduction.AutoSize = true;
            this.W_CO2reduction.Location = new System.Drawing.Point(729, 291);
            this.W_CO2reduction.Name = "W_CO2reduction";
            this.W_CO2reduction.Size = new System.Drawing.Size(22, 13);
            this.W_CO2reduction.TabIndex = 454;
            this.W_CO2reduction.Text = "0.2";
            // 
            // W_SAPchange
            // 
            this.W_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.W_SAPchange.AutoSize = true;
            this.W_SAPchange.Location = new System.Drawing.Point(821, 291);
            this.W_SAPchange.Name = "W_SAPchange";
            this.W_SAPchange.Size = new System.Drawing.Size(28, 13);
            this.W_SAPchange.TabIndex = 455;
            this.W_SAPchange.Text = "1.26";
            // 
            // W_EIchange
            // 
            this.W_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.W_EIchange.AutoSize = true;
            this.W_EIchange.Location = new System.Drawing.Point(873, 291);
            this.W_EIchange.Name = "W_EIchange";
            this.W_EIchange.Size = new System.Drawing.Size(28, 13);
            this.W_EIchange.TabIndex = 456;
            this.W_EIchange.Text = "0.95";
            // 
            // S_IndicativeCost
            // 
            this.S_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.S_IndicativeCost.AutoSize = true;
            this.S_IndicativeCost.Location = new System.Drawing.Point(581, 577);
            this.S_IndicativeCost.Name = "S_IndicativeCost";
            this.S_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.S_IndicativeCost.TabIndex = 457;
            this.S_IndicativeCost.Text = "£10";
            // 
            // T_IndicativeCost
            // 
            this.T_IndicativeCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T_IndicativeCost.AutoSize = true;
            this.T_IndicativeCost.Location = new System.Drawing.Point(581, 603);
            this.T_IndicativeCost.Name = "T_IndicativeCost";
            this.T_IndicativeCost.Size = new System.Drawing.Size(25, 13);
            this.T_IndicativeCost.TabIndex = 458;
            this.T_IndicativeCost.Text = "£10";
            // 
            // S_CostSaving
            // 
            this.S_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.S_CostSaving.AutoSize = true;
            this.S_CostSaving.Location = new System.Drawing.Point(675, 577);
            this.S_CostSaving.Name = "S_CostSaving";
            this.S_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.S_CostSaving.TabIndex = 459;
            this.S_CostSaving.Text = "0";
            // 
            // T_CostSaving
            // 
            this.T_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T_CostSaving.AutoSize = true;
            this.T_CostSaving.Location = new System.Drawing.Point(675, 603);
            this.T_CostSaving.Name = "T_CostSaving";
            this.T_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.T_CostSaving.TabIndex = 460;
            this.T_CostSaving.Text = "0";
            // 
            // Y_CostSaving
            // 
            this.Y_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Y_CostSaving.AutoSize = true;
            this.Y_CostSaving.Location = new System.Drawing.Point(675, 733);
            this.Y_CostSaving.Name = "Y_CostSaving";
            this.Y_CostSaving.Size = new System.Drawing.Size(13, 13);
            this.Y_CostSaving.TabIndex = 461;
            this.Y_CostSaving.Text = "0";
            // 
            // Y_CO2reduction
            // 
            this.Y_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Y_CO2reduction.AutoSize = true;
            this.Y_CO2reduction.Location = new System.Drawing.Point(729, 733);
            this.Y_CO2reduction.Name = "Y_CO2reduction";
            this.Y_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.Y_CO2reduction.TabIndex = 462;
            this.Y_CO2reduction.Text = "0";
            // 
            // S_CO2reduction
            // 
            this.S_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.S_CO2reduction.AutoSize = true;
            this.S_CO2reduction.Location = new System.Drawing.Point(729, 577);
            this.S_CO2reduction.Name = "S_CO2reduction";
            this.S_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.S_CO2reduction.TabIndex = 463;
            this.S_CO2reduction.Text = "0";
            // 
            // T_CO2reduction
            // 
            this.T_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.T_CO2reduction.AutoSize = true;
            this.T_CO2reduction.Location = new System.Drawing.Point(729, 603);
            this.T_CO2reduction.Name = "T_CO2reduction";
            this.T_CO2reduction.Size = new System.Drawing.Size(13, 13);
            this.T_CO2reduction.TabIndex = 464;
            this.T_CO2reduction.Text = "0";
            // 
            // Y_SAPchange
            // 
            this.Y_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Y_SAPchange.AutoSize = true;
            this.Y_SAPchange.Location = new System.Drawing.Point(821, 733);
            this.Y_SAPchange.Name = "Y_SAPchange";
            this.Y_SAPchange.Size = new System.Drawing.Size(13, 13);
            this.Y_SAPchange.TabIndex = 465;
            this.Y_SAPchange.Text = "0";
            // 
            // gbLodgement
            // 
            this.gbLodgement.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.gbLodgement.Controls.Add(this.tlpLodgement);
            this.gbLodgement.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gbLodgement.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gbLodgement.ForeColor = System.Drawing.Color.MidnightBlue;
            this.gbLodgement.Location = new System.Drawing.Point(263, 3);
            this.gbLodgement.Name = "gbLodgement";
            this.gbLodgement.Size = new System.Drawing.Size(988, 127);
            this.gbLodgement.TabIndex = 2;
            this.gbLodgement.TabStop = false;
            this.gbLodgement.Text = "Last Lodged EPC";
            // 
            // tlpLodgement
            // 
            this.tlpLodgement.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tlpLodgement.ColumnCount = 2;
            this.tlpLodgement.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpLodgement.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpLodgement.Controls.Add(this.label7, 0, 0);
            this.tlpLodgement.Controls.Add(this.LodgedDate, 1, 0);
            this.tlpLodgement.Controls.Add(this.RRN, 1, 1);
            this.tlpLodgement.Controls.Add(this.labelRRN, 0, 1);
            this.tlpLodgement.Controls.Add(this.label10, 0, 2);
            this.tlpLodgement.Controls.Add(this.label11, 0, 3);
            this.tlpLodgement.Controls.Add(this.DEAName, 1, 2);
            this.tlpLodgement.Controls.Add(this.DEACertificateNumber, 1, 3);
            this.tlpLodgement.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpLodgement.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tlpLodgement.ForeColor = System.Drawing.SystemColors.ControlText;
            this.tlpLodgement.Location = new System.Drawing.Point(3, 16);
            this.tlpLodgement.Name = "tlpLodgement";
            this.tlpLodgement.RowCount = 4;
            this.tlpLodgement.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpLodgement.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpLodgement.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpLodgement.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpLodgement.Size = new System.Drawing.Size(982, 108);
            this.tlpLodgement.TabIndex = 0;
            // 
            // label7
            // 
            this.label7.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(3, 6);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(86, 13);
            this.label7.TabIndex = 8;
            this.label7.Text = "Lodgement Date";
            // 
            // LodgedDate
            // 
            this.LodgedDate.BackColor = System.Drawing.Color.White;
            this.LodgedDate.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LodgedDate.Location = new System.Drawing.Point(134, 3);
            this.LodgedDate.Name = "LodgedDate";
            this.LodgedDate.ReadOnly = true;
            this.LodgedDate.Size = new System.Drawing.Size(873, 20);
            this.LodgedDate.TabIndex = 0;
            // 
            // RRN
            // 
            this.RRN.BackColor = System.Drawing.Color.White;
            this.RRN.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RRN.Location = new System.Drawing.Point(134, 29);
            this.RRN.Name = "RRN";
            this.RRN.ReadOnly = true;
            this.RRN.Size = new System.Drawing.Size(873, 20);
            this.RRN.TabIndex = 1;
            // 
            // labelRRN
            // 
            this.labelRRN.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelRRN.AutoSize = true;
            this.labelRRN.Location = new System.Drawing.Point(3, 32);
            this.labelRRN.Name = "labelRRN";
            this.labelRRN.Size = new System.Drawing.Size(125, 13);
            this.labelRRN.TabIndex = 10;
            this.labelRRN.Text = "Report Reference (RRN)";
            this.labelRRN.Click += new System.EventHandler(this.viewLastLodgedEPCToolStripMenuItem_Click);
            // 
            // label10
            // 
            this.label10.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(3, 58);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(60, 13);
            this.label10.TabIndex = 12;
            this.label10.Text = "DEA Name";
            // 
            // label11
            // 
            this.label11.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label11.AutoSize = true;
            this.label11.Location = new System.Drawing.Point(3, 86);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(107, 13);
            this.label11.TabIndex = 14;
            this.label11.Text = "DEA Certification No.";
            // 
            // DEAName
            // 
            this.DEAName.BackColor = System.Drawing.Color.White;
            this.DEAName.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DEAName.Location = new System.Drawing.Point(134, 55);
            this.DEAName.Name = "DEAName";
            this.DEAName.ReadOnly = true;
            this.DEAName.Size = new System.Drawing.Size(873, 20);
            this.DEAName.TabIndex = 2;
            // 
            // DEACertificateNumber
            // 
            this.DEACertificateNumber.BackColor = System.Drawing.Color.White;
            this.DEACertificateNumber.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DEACertificateNumber.Location = new System.Drawing.Point(134, 81);
            this.DEACertificateNumber.Name = "DEACertificateNumber";
            this.DEACertificateNumber.ReadOnly = true;
            this.DEACertificateNumber.Size = new System.Drawing.Size(873, 20);
            this.DEACertificateNumber.TabIndex = 3;
            // 
            // gbRatings
            // 
            this.gbRatings.Controls.Add(this.tlpRatings);
            this.gbRatings.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gbRatings.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gbRatings.ForeColor = System.Drawing.Color.MidnightBlue;
            this.gbRatings.Location = new System.Drawing.Point(3, 3);
            this.gbRatings.Name = "gbRatings";
            this.gbRatings.Size = new System.Drawing.Size(254, 127);
            this.gbRatings.TabIndex = 1;
            this.gbRatings.TabStop = false;
            this.gbRatings.Text = "Energy Efficiency Ratings (Local)";
            // 
            // tlpRatings
            // 
            this.tlpRatings.ColumnCount = 4;
            this.tlpRatings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpRatings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpRatings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpRatings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpRatings.Controls.Add(this.CO2emissionsEnhanced, 3, 3);
            this.tlpRatings.Controls.Add(this.CO2emissionsPotential, 2, 3);
            this.tlpRatings.Controls.Add(this.lblCO2emissionsCurrent, 0, 3);
            this.tlpRatings.Controls.Add(this.label12, 1, 0);
            this.tlpRatings.Controls.Add(this.EIRatingPotential, 2, 2);
            this.tlpRatings.Controls.Add(this.label13, 2, 0);
            this.tlpRatings.Controls.Add(this.EIRatingCurrent, 1, 2);
            this.tlpRatings.Controls.Add(this.label23, 0, 2);
            this.tlpRatings.Controls.Add(this.SAPRatingPotential, 2, 1);
            this.tlpRatings.Controls.Add(this.label4, 0, 1);
            this.tlpRatings.Controls.Add(this.SAPRatingCurrent, 1, 1);
            this.tlpRatings.Controls.Add(this.SAPRatingEnhanced, 3, 1);
            this.tlpRatings.Controls.Add(this.EIRatingEnhanced, 3, 2);
            this.tlpRatings.Controls.Add(this.label217, 3, 0);
            this.tlpRatings.Controls.Add(this.CO2emissionsCurrent, 1, 3);
            this.tlpRatings.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpRatings.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tlpRatings.ForeColor = System.Drawing.SystemColors.ControlText;
            this.tlpRatings.Location = new System.Drawing.Point(3, 16);
            this.tlpRatings.Name = "tlpRatings";
            this.tlpRatings.RowCount = 5;
            this.tlpRatings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpRatings.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpRatings.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpRatings.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpRatings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpRatings.Size = new System.Drawing.Size(248, 108);
            this.tlpRatings.TabIndex = 0;
            // 
            // CO2emissionsEnhanced
            // 
            this.CO2emissionsEnhanced.BackColor = System.Drawing.Color.Ivory;
            this.CO2emissionsEnhanced.Dock = System.Windows.Forms.DockStyle.Fill;
            this.CO2emissionsEnhanced.Location = new System.Drawing.Point(188, 75);
            this.CO2emissionsEnhanced.Name = "CO2emissionsEnhanced";
            this.CO2emissionsEnhanced.ReadOnly = true;
            this.CO2emissionsEnhanced.Size = new System.Drawing.Size(471, 20);
            this.CO2emissionsEnhanced.TabIndex = 19;
            // 
            // CO2emissionsPotential
            // 
            this.CO2emissionsPotential.BackColor = System.Drawing.Color.Ivory;
            this.CO2emissionsPotential.Dock = System.Windows.Forms.DockStyle.Fill;
            this.CO2emissionsPotential.Location = new System.Drawing.Point(134, 75);
            this.CO2emissionsPotential.Name = "CO2emissionsPotential";
            this.CO2emissionsPotential.ReadOnly = true;
            this.CO2emissionsPotential.Size = new System.Drawing.Size(48, 20);
            this.CO2emissionsPotential.TabIndex = 18;
            // 
            // lblCO2emissionsCurrent
            // 
            this.lblCO2emissionsCurrent.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCO2emissionsCurrent.AutoSize = true;
            this.lblCO2emissionsCurrent.Location = new System.Drawing.Point(3, 72);
            this.lblCO2emissionsCurrent.Name = "lblCO2emissionsCurrent";
            this.lblCO2emissionsCurrent.Size = new System.Drawing.Size(74, 26);
            this.lblCO2emissionsCurrent.TabIndex = 16;
        }
    }
}
