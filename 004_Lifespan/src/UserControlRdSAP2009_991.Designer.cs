namespace Lifespan
{
    partial class UserControlRdSAP2009_991
    {
        #region Vom Komponenten-Designer generierter Code

        /// <summary> 
        /// Erforderliche Methode für die Designerunterstützung. 
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponentPart2()
        {
            this.tlpImprovementMeasures.Controls.Add(this.W_CostSaving, 5, 17);
            this.tlpImprovementMeasures.Controls.Add(this.W_IndicativeCost, 4, 17);
            this.tlpImprovementMeasures.Controls.Add(this.W_CO2reduction, 6, 17);
            this.tlpImprovementMeasures.Controls.Add(this.W_SAPchange, 7, 17);
            this.tlpImprovementMeasures.Controls.Add(this.W_EIchange, 8, 17);
            this.tlpImprovementMeasures.Controls.Add(this.S_IndicativeCost, 4, 33);
            this.tlpImprovementMeasures.Controls.Add(this.T_IndicativeCost, 4, 34);
            this.tlpImprovementMeasures.Controls.Add(this.S_CostSaving, 5, 33);
            this.tlpImprovementMeasures.Controls.Add(this.T_CostSaving, 5, 34);
            this.tlpImprovementMeasures.Controls.Add(this.Y_CostSaving, 5, 39);
            this.tlpImprovementMeasures.Controls.Add(this.Y_CO2reduction, 6, 39);
            this.tlpImprovementMeasures.Controls.Add(this.S_CO2reduction, 6, 33);
            this.tlpImprovementMeasures.Controls.Add(this.T_CO2reduction, 6, 34);
            this.tlpImprovementMeasures.Controls.Add(this.Y_SAPchange, 7, 39);
            this.tlpImprovementMeasures.Location = new System.Drawing.Point(3, 136);
            this.tlpImprovementMeasures.Name = "tlpImprovementMeasures";
            this.tlpImprovementMeasures.RowCount = 54;
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22F));
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35F));
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10F));
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 14F));
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10F));
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5F));
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpImprovementMeasures.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpImprovementMeasures.Size = new System.Drawing.Size(1248, 610);
            this.tlpImprovementMeasures.TabIndex = 3;
            // 
            // Current_CO2emissions
            // 
            this.Current_CO2emissions.AutoSize = true;
            this.Current_CO2emissions.BackColor = System.Drawing.Color.WhiteSmoke;
            this.tlpImprovementMeasures.SetColumnSpan(this.Current_CO2emissions, 3);
            this.Current_CO2emissions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Current_CO2emissions.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.Current_CO2emissions.ForeColor = System.Drawing.Color.MidnightBlue;
            this.Current_CO2emissions.Location = new System.Drawing.Point(578, 67);
            this.Current_CO2emissions.Margin = new System.Windows.Forms.Padding(0);
            this.Current_CO2emissions.Name = "Current_CO2emissions";
            this.Current_CO2emissions.Size = new System.Drawing.Size(240, 14);
            this.Current_CO2emissions.TabIndex = 337;
            this.Current_CO2emissions.Text = "CO₂ Emissions : 9.6";
            this.Current_CO2emissions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // V_CO2reduction
            // 
            this.V_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.V_CO2reduction.AutoSize = true;
            this.V_CO2reduction.Location = new System.Drawing.Point(729, 863);
            this.V_CO2reduction.Name = "V_CO2reduction";
            this.V_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.V_CO2reduction.TabIndex = 336;
            // 
            // U_CO2reduction
            // 
            this.U_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.U_CO2reduction.AutoSize = true;
            this.U_CO2reduction.Location = new System.Drawing.Point(729, 837);
            this.U_CO2reduction.Name = "U_CO2reduction";
            this.U_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.U_CO2reduction.TabIndex = 335;
            // 
            // P_CO2reduction
            // 
            this.P_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.P_CO2reduction.AutoSize = true;
            this.P_CO2reduction.Location = new System.Drawing.Point(729, 785);
            this.P_CO2reduction.Name = "P_CO2reduction";
            this.P_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.P_CO2reduction.TabIndex = 330;
            // 
            // O_CO2reduction
            // 
            this.O_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.O_CO2reduction.AutoSize = true;
            this.O_CO2reduction.Location = new System.Drawing.Point(729, 759);
            this.O_CO2reduction.Name = "O_CO2reduction";
            this.O_CO2reduction.Size = new System.Drawing.Size(22, 13);
            this.O_CO2reduction.TabIndex = 329;
            this.O_CO2reduction.Text = "0.9";
            // 
            // N_CO2reduction
            // 
            this.N_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.N_CO2reduction.AutoSize = true;
            this.N_CO2reduction.Location = new System.Drawing.Point(729, 707);
            this.N_CO2reduction.Name = "N_CO2reduction";
            this.N_CO2reduction.Size = new System.Drawing.Size(22, 13);
            this.N_CO2reduction.TabIndex = 328;
            this.N_CO2reduction.Text = "0.5";
            // 
            // M_CO2reduction
            // 
            this.M_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.M_CO2reduction.AutoSize = true;
            this.M_CO2reduction.Location = new System.Drawing.Point(729, 681);
            this.M_CO2reduction.Name = "M_CO2reduction";
            this.M_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.M_CO2reduction.TabIndex = 327;
            // 
            // L_CO2reduction
            // 
            this.L_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.L_CO2reduction.AutoSize = true;
            this.L_CO2reduction.Location = new System.Drawing.Point(729, 655);
            this.L_CO2reduction.Name = "L_CO2reduction";
            this.L_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.L_CO2reduction.TabIndex = 326;
            // 
            // K_CO2reduction
            // 
            this.K_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.K_CO2reduction.AutoSize = true;
            this.K_CO2reduction.Location = new System.Drawing.Point(729, 499);
            this.K_CO2reduction.Name = "K_CO2reduction";
            this.K_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.K_CO2reduction.TabIndex = 325;
            // 
            // J_CO2reduction
            // 
            this.J_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J_CO2reduction.AutoSize = true;
            this.J_CO2reduction.Location = new System.Drawing.Point(729, 473);
            this.J_CO2reduction.Name = "J_CO2reduction";
            this.J_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.J_CO2reduction.TabIndex = 324;
            // 
            // H_CO2reduction
            // 
            this.H_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.H_CO2reduction.AutoSize = true;
            this.H_CO2reduction.Location = new System.Drawing.Point(729, 447);
            this.H_CO2reduction.Name = "H_CO2reduction";
            this.H_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.H_CO2reduction.TabIndex = 322;
            // 
            // G_CO2reduction
            // 
            this.G_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.G_CO2reduction.AutoSize = true;
            this.G_CO2reduction.Location = new System.Drawing.Point(729, 421);
            this.G_CO2reduction.Name = "G_CO2reduction";
            this.G_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.G_CO2reduction.TabIndex = 321;
            // 
            // F_CO2reduction
            // 
            this.F_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.F_CO2reduction.AutoSize = true;
            this.F_CO2reduction.Location = new System.Drawing.Point(729, 395);
            this.F_CO2reduction.Name = "F_CO2reduction";
            this.F_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.F_CO2reduction.TabIndex = 320;
            // 
            // E_CO2reduction
            // 
            this.E_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.E_CO2reduction.AutoSize = true;
            this.E_CO2reduction.Location = new System.Drawing.Point(729, 369);
            this.E_CO2reduction.Name = "E_CO2reduction";
            this.E_CO2reduction.Size = new System.Drawing.Size(22, 13);
            this.E_CO2reduction.TabIndex = 319;
            this.E_CO2reduction.Text = "0.1";
            // 
            // D_CO2reduction
            // 
            this.D_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.D_CO2reduction.AutoSize = true;
            this.D_CO2reduction.Location = new System.Drawing.Point(729, 343);
            this.D_CO2reduction.Name = "D_CO2reduction";
            this.D_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.D_CO2reduction.TabIndex = 318;
            // 
            // A_CO2reduction
            // 
            this.A_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A_CO2reduction.AutoSize = true;
            this.A_CO2reduction.Location = new System.Drawing.Point(729, 122);
            this.A_CO2reduction.Name = "A_CO2reduction";
            this.A_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.A_CO2reduction.TabIndex = 317;
            // 
            // B_CO2reduction
            // 
            this.B_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.B_CO2reduction.AutoSize = true;
            this.B_CO2reduction.Location = new System.Drawing.Point(729, 213);
            this.B_CO2reduction.Name = "B_CO2reduction";
            this.B_CO2reduction.Size = new System.Drawing.Size(0, 13);
            this.B_CO2reduction.TabIndex = 316;
            // 
            // C_CO2reduction
            // 
            this.C_CO2reduction.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.C_CO2reduction.AutoSize = true;
            this.C_CO2reduction.Location = new System.Drawing.Point(729, 317);
            this.C_CO2reduction.Name = "C_CO2reduction";
            this.C_CO2reduction.Size = new System.Drawing.Size(22, 13);
            this.C_CO2reduction.TabIndex = 315;
            this.C_CO2reduction.Text = "0.2";
            // 
            // lblCO2reduction
            // 
            this.lblCO2reduction.AutoSize = true;
            this.lblCO2reduction.BackColor = System.Drawing.Color.LightGray;
            this.lblCO2reduction.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblCO2reduction.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblCO2reduction.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCO2reduction.ForeColor = System.Drawing.Color.MidnightBlue;
            this.lblCO2reduction.Location = new System.Drawing.Point(726, 22);
            this.lblCO2reduction.Margin = new System.Windows.Forms.Padding(0);
            this.lblCO2reduction.Name = "lblCO2reduction";
            this.lblCO2reduction.Size = new System.Drawing.Size(92, 35);
            this.lblCO2reduction.TabIndex = 314;
            this.lblCO2reduction.Text = "CO₂ Reduction\n(tonnes/year)";
            // 
            // lblImprovementMeasures
            // 
            this.lblImprovementMeasures.BackColor = System.Drawing.Color.LightSlateGray;
            this.tlpImprovementMeasures.SetColumnSpan(this.lblImprovementMeasures, 10);
            this.lblImprovementMeasures.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblImprovementMeasures.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
            this.lblImprovementMeasures.ForeColor = System.Drawing.Color.White;
            this.lblImprovementMeasures.Location = new System.Drawing.Point(0, 0);
            this.lblImprovementMeasures.Margin = new System.Windows.Forms.Padding(0, 0, 0, 2);
            this.lblImprovementMeasures.Name = "lblImprovementMeasures";
            this.lblImprovementMeasures.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblImprovementMeasures.Size = new System.Drawing.Size(5540, 20);
            this.lblImprovementMeasures.TabIndex = 307;
            this.lblImprovementMeasures.Text = "Improvement Measures";
            // 
            // B_Affects
            // 
            this.B_Affects.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.B_Affects.AutoSize = true;
            this.B_Affects.Location = new System.Drawing.Point(51, 233);
            this.B_Affects.Name = "B_Affects";
            this.B_Affects.Size = new System.Drawing.Size(78, 13);
            this.B_Affects.TabIndex = 303;
            this.B_Affects.Text = "(Main Property)";
            // 
            // A_Affects
            // 
            this.A_Affects.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A_Affects.AutoSize = true;
            this.A_Affects.Location = new System.Drawing.Point(51, 142);
            this.A_Affects.Name = "A_Affects";
            this.A_Affects.Size = new System.Drawing.Size(78, 13);
            this.A_Affects.TabIndex = 302;
            this.A_Affects.Text = "(Main Property)";
            // 
            // lblCurrent
            // 
            this.lblCurrent.AutoSize = true;
            this.lblCurrent.BackColor = System.Drawing.Color.WhiteSmoke;
            this.tlpImprovementMeasures.SetColumnSpan(this.lblCurrent, 2);
            this.lblCurrent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblCurrent.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCurrent.ForeColor = System.Drawing.Color.Crimson;
            this.lblCurrent.Location = new System.Drawing.Point(0, 67);
            this.lblCurrent.Margin = new System.Windows.Forms.Padding(0);
            this.lblCurrent.Name = "lblCurrent";
            this.lblCurrent.Size = new System.Drawing.Size(48, 14);
            this.lblCurrent.TabIndex = 299;
            this.lblCurrent.Text = "Current";
            // 
            // Current_EIrating
            // 
            this.Current_EIrating.AutoSize = true;
            this.Current_EIrating.BackColor = System.Drawing.Color.WhiteSmoke;
            this.Current_EIrating.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Current_EIrating.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.Current_EIrating.ForeColor = System.Drawing.Color.MidnightBlue;
            this.Current_EIrating.Location = new System.Drawing.Point(430, 67);
            this.Current_EIrating.Margin = new System.Windows.Forms.Padding(0);
            this.Current_EIrating.Name = "Current_EIrating";
            this.Current_EIrating.Size = new System.Drawing.Size(148, 14);
            this.Current_EIrating.TabIndex = 291;
            this.Current_EIrating.Text = "EI Rating : F23";
            this.Current_EIrating.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Current_SAPrating
            // 
            this.Current_SAPrating.AutoSize = true;
            this.Current_SAPrating.BackColor = System.Drawing.Color.WhiteSmoke;
            this.Current_SAPrating.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Current_SAPrating.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.Current_SAPrating.ForeColor = System.Drawing.Color.MidnightBlue;
            this.Current_SAPrating.Location = new System.Drawing.Point(48, 67);
            this.Current_SAPrating.Margin = new System.Windows.Forms.Padding(0);
            this.Current_SAPrating.Name = "Current_SAPrating";
            this.Current_SAPrating.Size = new System.Drawing.Size(382, 14);
            this.Current_SAPrating.TabIndex = 289;
            this.Current_SAPrating.Text = "SAP Rating : F38";
            this.Current_SAPrating.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // P_EIchange
            // 
            this.P_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.P_EIchange.AutoSize = true;
            this.P_EIchange.Location = new System.Drawing.Point(873, 785);
            this.P_EIchange.Name = "P_EIchange";
            this.P_EIchange.Size = new System.Drawing.Size(0, 13);
            this.P_EIchange.TabIndex = 167;
            // 
            // P_SAPchange
            // 
            this.P_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.P_SAPchange.AutoSize = true;
            this.P_SAPchange.Location = new System.Drawing.Point(821, 785);
            this.P_SAPchange.Name = "P_SAPchange";
            this.P_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.P_SAPchange.TabIndex = 166;
            // 
            // P_CostSaving
            // 
            this.P_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.P_CostSaving.AutoSize = true;
            this.P_CostSaving.Location = new System.Drawing.Point(675, 785);
            this.P_CostSaving.Name = "P_CostSaving";
            this.P_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.P_CostSaving.TabIndex = 165;
            // 
            // P_Status
            // 
            this.P_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.P_Status.AutoSize = true;
            this.P_Status.ForeColor = System.Drawing.Color.Gray;
            this.P_Status.Location = new System.Drawing.Point(433, 782);
            this.P_Status.Name = "P_Status";
            this.P_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.P_Status.Size = new System.Drawing.Size(76, 19);
            this.P_Status.TabIndex = 164;
            this.P_Status.Text = "Not Applicable";
            // 
            // P_Measure
            // 
            this.P_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.P_Measure.AutoSize = true;
            this.P_Measure.ForeColor = System.Drawing.Color.Gray;
            this.P_Measure.Location = new System.Drawing.Point(51, 782);
            this.P_Measure.Name = "P_Measure";
            this.P_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.P_Measure.Size = new System.Drawing.Size(223, 19);
            this.P_Measure.TabIndex = 163;
            this.P_Measure.Text = "Secondary Glazing to Single Glazed Windows";
            // 
            // M_Cancelled
            // 
            this.M_Cancelled.BackColor = System.Drawing.Color.White;
            this.M_Cancelled.Location = new System.Drawing.Point(925, 678);
            this.M_Cancelled.Name = "M_Cancelled";
            this.M_Cancelled.ReadOnly = true;
            this.M_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.M_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.M_Cancelled.TabIndex = 161;
            // 
            // L_Cancelled
            // 
            this.L_Cancelled.BackColor = System.Drawing.Color.White;
            this.L_Cancelled.Location = new System.Drawing.Point(925, 652);
            this.L_Cancelled.Name = "L_Cancelled";
            this.L_Cancelled.ReadOnly = true;
            this.L_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.L_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.L_Cancelled.TabIndex = 160;
            // 
            // K_Cancelled
            // 
            this.K_Cancelled.BackColor = System.Drawing.Color.White;
            this.K_Cancelled.Location = new System.Drawing.Point(925, 496);
            this.K_Cancelled.Name = "K_Cancelled";
            this.K_Cancelled.ReadOnly = true;
            this.K_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.K_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.K_Cancelled.TabIndex = 159;
            // 
            // J_Cancelled
            // 
            this.J_Cancelled.BackColor = System.Drawing.Color.White;
            this.J_Cancelled.Location = new System.Drawing.Point(925, 470);
            this.J_Cancelled.Name = "J_Cancelled";
            this.J_Cancelled.ReadOnly = true;
            this.J_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.J_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.J_Cancelled.TabIndex = 158;
            // 
            // H_Cancelled
            // 
            this.H_Cancelled.BackColor = System.Drawing.Color.White;
            this.H_Cancelled.Location = new System.Drawing.Point(925, 444);
            this.H_Cancelled.Name = "H_Cancelled";
            this.H_Cancelled.ReadOnly = true;
            this.H_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.H_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.H_Cancelled.TabIndex = 156;
            // 
            // G_Cancelled
            // 
            this.G_Cancelled.BackColor = System.Drawing.Color.White;
            this.G_Cancelled.Location = new System.Drawing.Point(925, 418);
            this.G_Cancelled.Name = "G_Cancelled";
            this.G_Cancelled.ReadOnly = true;
            this.G_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.G_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.G_Cancelled.TabIndex = 155;
            // 
            // F_Cancelled
            // 
            this.F_Cancelled.BackColor = System.Drawing.Color.White;
            this.F_Cancelled.Location = new System.Drawing.Point(925, 392);
            this.F_Cancelled.Name = "F_Cancelled";
            this.F_Cancelled.ReadOnly = true;
            this.F_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.F_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.F_Cancelled.TabIndex = 56;
            // 
            // M_Selected
            // 
            this.M_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.M_Selected.AutoSize = true;
            this.M_Selected.Location = new System.Drawing.Point(3, 681);
            this.M_Selected.Name = "M_Selected";
            this.M_Selected.ReadOnly = true;
            this.M_Selected.Size = new System.Drawing.Size(15, 14);
            this.M_Selected.TabIndex = 154;
            this.M_Selected.UseVisualStyleBackColor = true;
            // 
            // L_Selected
            // 
            this.L_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.L_Selected.AutoSize = true;
            this.L_Selected.Location = new System.Drawing.Point(3, 655);
            this.L_Selected.Name = "L_Selected";
            this.L_Selected.ReadOnly = true;
            this.L_Selected.Size = new System.Drawing.Size(15, 14);
            this.L_Selected.TabIndex = 153;
            this.L_Selected.UseVisualStyleBackColor = true;
            // 
            // K_Selected
            // 
            this.K_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.K_Selected.AutoSize = true;
            this.K_Selected.Location = new System.Drawing.Point(3, 499);
            this.K_Selected.Name = "K_Selected";
            this.K_Selected.ReadOnly = true;
            this.K_Selected.Size = new System.Drawing.Size(15, 14);
            this.K_Selected.TabIndex = 152;
            this.K_Selected.UseVisualStyleBackColor = true;
            // 
            // J_Selected
            // 
            this.J_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J_Selected.AutoSize = true;
            this.J_Selected.Location = new System.Drawing.Point(3, 473);
            this.J_Selected.Name = "J_Selected";
            this.J_Selected.ReadOnly = true;
            this.J_Selected.Size = new System.Drawing.Size(15, 14);
            this.J_Selected.TabIndex = 151;
            this.J_Selected.UseVisualStyleBackColor = true;
            // 
            // H_Selected
            // 
            this.H_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.H_Selected.AutoSize = true;
            this.H_Selected.Location = new System.Drawing.Point(3, 447);
            this.H_Selected.Name = "H_Selected";
            this.H_Selected.ReadOnly = true;
            this.H_Selected.Size = new System.Drawing.Size(15, 14);
            this.H_Selected.TabIndex = 149;
            this.H_Selected.UseVisualStyleBackColor = true;
            // 
            // G_Selected
            // 
            this.G_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.G_Selected.AutoSize = true;
            this.G_Selected.Location = new System.Drawing.Point(3, 421);
            this.G_Selected.Name = "G_Selected";
            this.G_Selected.ReadOnly = true;
            this.G_Selected.Size = new System.Drawing.Size(15, 14);
            this.G_Selected.TabIndex = 148;
            this.G_Selected.UseVisualStyleBackColor = true;
            // 
            // F_Selected
            // 
            this.F_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.F_Selected.AutoSize = true;
            this.F_Selected.Location = new System.Drawing.Point(3, 395);
            this.F_Selected.Name = "F_Selected";
            this.F_Selected.ReadOnly = true;
            this.F_Selected.Size = new System.Drawing.Size(15, 14);
            this.F_Selected.TabIndex = 147;
            this.F_Selected.UseVisualStyleBackColor = true;
            // 
            // O_EIchange
            // 
            this.O_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.O_EIchange.AutoSize = true;
            this.O_EIchange.Location = new System.Drawing.Point(873, 759);
            this.O_EIchange.Name = "O_EIchange";
            this.O_EIchange.Size = new System.Drawing.Size(22, 13);
            this.O_EIchange.TabIndex = 145;
            this.O_EIchange.Text = "4.6";
            // 
            // O_SAPchange
            // 
            this.O_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.O_SAPchange.AutoSize = true;
            this.O_SAPchange.Location = new System.Drawing.Point(821, 759);
            this.O_SAPchange.Name = "O_SAPchange";
            this.O_SAPchange.Size = new System.Drawing.Size(22, 13);
            this.O_SAPchange.TabIndex = 144;
            this.O_SAPchange.Text = "5.6";
            // 
            // O_CostSaving
            // 
            this.O_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.O_CostSaving.AutoSize = true;
            this.O_CostSaving.Location = new System.Drawing.Point(675, 759);
            this.O_CostSaving.Name = "O_CostSaving";
            this.O_CostSaving.Size = new System.Drawing.Size(25, 13);
            this.O_CostSaving.TabIndex = 143;
            this.O_CostSaving.Text = "119";
            // 
            // O_Status
            // 
            this.O_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.O_Status.AutoSize = true;
            this.O_Status.ForeColor = System.Drawing.Color.Crimson;
            this.O_Status.Location = new System.Drawing.Point(433, 756);
            this.O_Status.Name = "O_Status";
            this.O_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.O_Status.Size = new System.Drawing.Size(79, 19);
            this.O_Status.TabIndex = 142;
            this.O_Status.Text = "Recommended";
            // 
            // O_Measure
            // 
            this.O_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.O_Measure.AutoSize = true;
            this.O_Measure.Location = new System.Drawing.Point(51, 756);
            this.O_Measure.Name = "O_Measure";
            this.O_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.O_Measure.Size = new System.Drawing.Size(292, 19);
            this.O_Measure.TabIndex = 141;
            this.O_Measure.Text = "Replace Single Glazed Windows with Low-E Double Glazing";
            // 
            // N_EIchange
            // 
            this.N_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.N_EIchange.AutoSize = true;
            this.N_EIchange.Location = new System.Drawing.Point(873, 707);
            this.N_EIchange.Name = "N_EIchange";
            this.N_EIchange.Size = new System.Drawing.Size(28, 13);
            this.N_EIchange.TabIndex = 138;
            this.N_EIchange.Text = "1.91";
            // 
            // N_SAPchange
            // 
            this.N_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.N_SAPchange.AutoSize = true;
            this.N_SAPchange.Location = new System.Drawing.Point(821, 707);
            this.N_SAPchange.Name = "N_SAPchange";
            this.N_SAPchange.Size = new System.Drawing.Size(28, 13);
            this.N_SAPchange.TabIndex = 137;
            this.N_SAPchange.Text = "2.52";
            // 
            // N_CostSaving
            // 
            this.N_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.N_CostSaving.AutoSize = true;
            this.N_CostSaving.Location = new System.Drawing.Point(675, 707);
            this.N_CostSaving.Name = "N_CostSaving";
            this.N_CostSaving.Size = new System.Drawing.Size(19, 13);
            this.N_CostSaving.TabIndex = 136;
            this.N_CostSaving.Text = "60";
            // 
            // N_Status
            // 
            this.N_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.N_Status.AutoSize = true;
            this.N_Status.ForeColor = System.Drawing.Color.Crimson;
            this.N_Status.Location = new System.Drawing.Point(433, 704);
            this.N_Status.Name = "N_Status";
            this.N_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.N_Status.Size = new System.Drawing.Size(79, 19);
            this.N_Status.TabIndex = 135;
            this.N_Status.Text = "Recommended";
            // 
            // M_EIchange
            // 
            this.M_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.M_EIchange.AutoSize = true;
            this.M_EIchange.Location = new System.Drawing.Point(873, 681);
            this.M_EIchange.Name = "M_EIchange";
            this.M_EIchange.Size = new System.Drawing.Size(0, 13);
            this.M_EIchange.TabIndex = 117;
            // 
            // M_SAPchange
            // 
            this.M_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.M_SAPchange.AutoSize = true;
            this.M_SAPchange.Location = new System.Drawing.Point(821, 681);
            this.M_SAPchange.Name = "M_SAPchange";
            this.M_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.M_SAPchange.TabIndex = 116;
            // 
            // M_CostSaving
            // 
            this.M_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.M_CostSaving.AutoSize = true;
            this.M_CostSaving.Location = new System.Drawing.Point(675, 681);
            this.M_CostSaving.Name = "M_CostSaving";
            this.M_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.M_CostSaving.TabIndex = 115;
            // 
            // M_Measure
            // 
            this.M_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.M_Measure.AutoSize = true;
            this.M_Measure.ForeColor = System.Drawing.Color.Gray;
            this.M_Measure.Location = new System.Drawing.Point(51, 678);
            this.M_Measure.Name = "M_Measure";
            this.M_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.M_Measure.Size = new System.Drawing.Size(138, 19);
            this.M_Measure.TabIndex = 113;
            this.M_Measure.Text = "Replacement Warm Air Unit";
            // 
            // L_EIchange
            // 
            this.L_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.L_EIchange.AutoSize = true;
            this.L_EIchange.Location = new System.Drawing.Point(873, 655);
            this.L_EIchange.Name = "L_EIchange";
            this.L_EIchange.Size = new System.Drawing.Size(0, 13);
            this.L_EIchange.TabIndex = 110;
            // 
            // L_SAPchange
            // 
            this.L_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.L_SAPchange.AutoSize = true;
            this.L_SAPchange.Location = new System.Drawing.Point(821, 655);
            this.L_SAPchange.Name = "L_SAPchange";
            this.L_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.L_SAPchange.TabIndex = 109;
            // 
            // L_CostSaving
            // 
            this.L_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.L_CostSaving.AutoSize = true;
            this.L_CostSaving.Location = new System.Drawing.Point(675, 655);
            this.L_CostSaving.Name = "L_CostSaving";
            this.L_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.L_CostSaving.TabIndex = 108;
            // 
            // L_Status
            // 
            this.L_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.L_Status.AutoSize = true;
            this.L_Status.ForeColor = System.Drawing.Color.Gray;
            this.L_Status.Location = new System.Drawing.Point(433, 652);
            this.L_Status.Name = "L_Status";
            this.L_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.L_Status.Size = new System.Drawing.Size(76, 19);
            this.L_Status.TabIndex = 107;
            this.L_Status.Text = "Not Applicable";
            // 
            // L_Measure
            // 
            this.L_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.L_Measure.AutoSize = true;
            this.L_Measure.ForeColor = System.Drawing.Color.Gray;
            this.L_Measure.Location = new System.Drawing.Point(51, 652);
            this.L_Measure.Name = "L_Measure";
            this.L_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.L_Measure.Size = new System.Drawing.Size(213, 19);
            this.L_Measure.TabIndex = 106;
            this.L_Measure.Text = "Replacement Fan Assisted Storage Heaters";
            // 
            // K_EIchange
            // 
            this.K_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.K_EIchange.AutoSize = true;
            this.K_EIchange.Location = new System.Drawing.Point(873, 499);
            this.K_EIchange.Name = "K_EIchange";
            this.K_EIchange.Size = new System.Drawing.Size(0, 13);
            this.K_EIchange.TabIndex = 103;
            // 
            // K_SAPchange
            // 
            this.K_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.K_SAPchange.AutoSize = true;
            this.K_SAPchange.Location = new System.Drawing.Point(821, 499);
            this.K_SAPchange.Name = "K_SAPchange";
            this.K_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.K_SAPchange.TabIndex = 102;
            // 
            // K_CostSaving
            // 
            this.K_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.K_CostSaving.AutoSize = true;
            this.K_CostSaving.Location = new System.Drawing.Point(675, 499);
            this.K_CostSaving.Name = "K_CostSaving";
            this.K_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.K_CostSaving.TabIndex = 101;
            // 
            // K_Status
            // 
            this.K_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.K_Status.AutoSize = true;
            this.K_Status.ForeColor = System.Drawing.Color.Gray;
            this.K_Status.Location = new System.Drawing.Point(433, 496);
            this.K_Status.Name = "K_Status";
            this.K_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.K_Status.Size = new System.Drawing.Size(76, 19);
            this.K_Status.TabIndex = 100;
            this.K_Status.Text = "Not Applicable";
            // 
            // K_Measure
            // 
            this.K_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.K_Measure.AutoSize = true;
            this.K_Measure.ForeColor = System.Drawing.Color.Gray;
            this.K_Measure.Location = new System.Drawing.Point(51, 496);
            this.K_Measure.Name = "K_Measure";
            this.K_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.K_Measure.Size = new System.Drawing.Size(282, 19);
            this.K_Measure.TabIndex = 99;
            this.K_Measure.Text = "Replace Solid Fuel Heating with Biomass Stove with Boiler";
            // 
            // J_EIchange
            // 
            this.J_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J_EIchange.AutoSize = true;
            this.J_EIchange.Location = new System.Drawing.Point(873, 473);
            this.J_EIchange.Name = "J_EIchange";
            this.J_EIchange.Size = new System.Drawing.Size(0, 13);
            this.J_EIchange.TabIndex = 96;
            // 
            // J_SAPchange
            // 
            this.J_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J_SAPchange.AutoSize = true;
            this.J_SAPchange.Location = new System.Drawing.Point(821, 473);
            this.J_SAPchange.Name = "J_SAPchange";
            this.J_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.J_SAPchange.TabIndex = 95;
            // 
            // J_CostSaving
            // 
            this.J_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J_CostSaving.AutoSize = true;
            this.J_CostSaving.Location = new System.Drawing.Point(675, 473);
            this.J_CostSaving.Name = "J_CostSaving";
            this.J_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.J_CostSaving.TabIndex = 94;
            // 
            // J_Status
            // 
            this.J_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J_Status.AutoSize = true;
            this.J_Status.ForeColor = System.Drawing.Color.Gray;
            this.J_Status.Location = new System.Drawing.Point(433, 470);
            this.J_Status.Name = "J_Status";
            this.J_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.J_Status.Size = new System.Drawing.Size(76, 19);
            this.J_Status.TabIndex = 93;
            this.J_Status.Text = "Not Applicable";
            // 
            // J_Measure
            // 
            this.J_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.J_Measure.AutoSize = true;
            this.J_Measure.ForeColor = System.Drawing.Color.Gray;
            this.J_Measure.Location = new System.Drawing.Point(51, 470);
            this.J_Measure.Name = "J_Measure";
            this.J_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.J_Measure.Size = new System.Drawing.Size(218, 19);
            this.J_Measure.TabIndex = 92;
            this.J_Measure.Text = "Replace Solid Fuel Boiler with Biomass Boiler";
            // 
            // H_EIchange
            // 
            this.H_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.H_EIchange.AutoSize = true;
            this.H_EIchange.Location = new System.Drawing.Point(873, 447);
            this.H_EIchange.Name = "H_EIchange";
            this.H_EIchange.Size = new System.Drawing.Size(0, 13);
            this.H_EIchange.TabIndex = 82;
            // 
            // H_SAPchange
            // 
            this.H_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.H_SAPchange.AutoSize = true;
            this.H_SAPchange.Location = new System.Drawing.Point(821, 447);
            this.H_SAPchange.Name = "H_SAPchange";
            this.H_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.H_SAPchange.TabIndex = 81;
            // 
            // H_CostSaving
            // 
            this.H_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.H_CostSaving.AutoSize = true;
            this.H_CostSaving.Location = new System.Drawing.Point(675, 447);
            this.H_CostSaving.Name = "H_CostSaving";
            this.H_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.H_CostSaving.TabIndex = 80;
            // 
            // H_Status
            // 
            this.H_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.H_Status.AutoSize = true;
            this.H_Status.ForeColor = System.Drawing.Color.Gray;
            this.H_Status.Location = new System.Drawing.Point(433, 444);
            this.H_Status.Name = "H_Status";
            this.H_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.H_Status.Size = new System.Drawing.Size(76, 19);
            this.H_Status.TabIndex = 79;
            this.H_Status.Text = "Not Applicable";
            // 
            // H_Measure
            // 
            this.H_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.H_Measure.AutoSize = true;
            this.H_Measure.ForeColor = System.Drawing.Color.Gray;
            this.H_Measure.Location = new System.Drawing.Point(51, 444);
            this.H_Measure.Name = "H_Measure";
            this.H_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.H_Measure.Size = new System.Drawing.Size(233, 19);
            this.H_Measure.TabIndex = 78;
            this.H_Measure.Text = "Upgrade Heating Controls (for Warm Air System)";
            // 
            // G_EIchange
            // 
            this.G_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.G_EIchange.AutoSize = true;
            this.G_EIchange.Location = new System.Drawing.Point(873, 421);
            this.G_EIchange.Name = "G_EIchange";
            this.G_EIchange.Size = new System.Drawing.Size(0, 13);
            this.G_EIchange.TabIndex = 75;
            // 
            // G_SAPchange
            // 
            this.G_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.G_SAPchange.AutoSize = true;
            this.G_SAPchange.Location = new System.Drawing.Point(821, 421);
            this.G_SAPchange.Name = "G_SAPchange";
            this.G_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.G_SAPchange.TabIndex = 74;
            // 
            // G_CostSaving
            // 
            this.G_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.G_CostSaving.AutoSize = true;
            this.G_CostSaving.Location = new System.Drawing.Point(675, 421);
            this.G_CostSaving.Name = "G_CostSaving";
            this.G_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.G_CostSaving.TabIndex = 73;
            // 
            // G_Status
            // 
            this.G_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.G_Status.AutoSize = true;
            this.G_Status.ForeColor = System.Drawing.Color.Gray;
            this.G_Status.Location = new System.Drawing.Point(433, 418);
            this.G_Status.Name = "G_Status";
            this.G_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.G_Status.Size = new System.Drawing.Size(76, 19);
            this.G_Status.TabIndex = 72;
            this.G_Status.Text = "Not Applicable";
            // 
            // G_Measure
            // 
            this.G_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.G_Measure.AutoSize = true;
            this.G_Measure.ForeColor = System.Drawing.Color.Gray;
            this.G_Measure.Location = new System.Drawing.Point(51, 418);
            this.G_Measure.Name = "G_Measure";
            this.G_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.G_Measure.Size = new System.Drawing.Size(210, 19);
            this.G_Measure.TabIndex = 71;
            this.G_Measure.Text = "Upgrade Heating Controls (for Wet System)";
            // 
            // F_EIchange
            // 
            this.F_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.F_EIchange.AutoSize = true;
            this.F_EIchange.Location = new System.Drawing.Point(873, 395);
            this.F_EIchange.Name = "F_EIchange";
            this.F_EIchange.Size = new System.Drawing.Size(0, 13);
            this.F_EIchange.TabIndex = 68;
            // 
            // F_SAPchange
            // 
            this.F_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.F_SAPchange.AutoSize = true;
            this.F_SAPchange.Location = new System.Drawing.Point(821, 395);
            this.F_SAPchange.Name = "F_SAPchange";
            this.F_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.F_SAPchange.TabIndex = 67;
            // 
            // F_CostSaving
            // 
            this.F_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.F_CostSaving.AutoSize = true;
            this.F_CostSaving.Location = new System.Drawing.Point(675, 395);
            this.F_CostSaving.Name = "F_CostSaving";
            this.F_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.F_CostSaving.TabIndex = 66;
            // 
            // F_Status
            // 
            this.F_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.F_Status.AutoSize = true;
            this.F_Status.ForeColor = System.Drawing.Color.DarkGreen;
            this.F_Status.Location = new System.Drawing.Point(433, 392);
            this.F_Status.Name = "F_Status";
            this.F_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.F_Status.Size = new System.Drawing.Size(84, 19);
            this.F_Status.TabIndex = 65;
            this.F_Status.Text = "Already Installed";
            // 
            // F_Measure
            // 
            this.F_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.F_Measure.AutoSize = true;
            this.F_Measure.ForeColor = System.Drawing.Color.Gray;
            this.F_Measure.Location = new System.Drawing.Point(51, 392);
            this.F_Measure.Name = "F_Measure";
            this.F_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.F_Measure.Size = new System.Drawing.Size(182, 19);
            this.F_Measure.TabIndex = 64;
            this.F_Measure.Text = "Install Hot Water Cylinder Thermostat";
            // 
            // E_Cancelled
            // 
            this.E_Cancelled.BackColor = System.Drawing.Color.White;
            this.E_Cancelled.Location = new System.Drawing.Point(925, 366);
            this.E_Cancelled.Name = "E_Cancelled";
            this.E_Cancelled.ReadOnly = true;
            this.E_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.E_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.E_Cancelled.TabIndex = 55;
            // 
            // D_Cancelled
            // 
            this.D_Cancelled.BackColor = System.Drawing.Color.White;
            this.D_Cancelled.Location = new System.Drawing.Point(925, 340);
            this.D_Cancelled.Name = "D_Cancelled";
            this.D_Cancelled.ReadOnly = true;
            this.D_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.D_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.D_Cancelled.TabIndex = 54;
            // 
            // C_Cancelled
            // 
            this.C_Cancelled.BackColor = System.Drawing.Color.White;
            this.C_Cancelled.Location = new System.Drawing.Point(925, 314);
            this.C_Cancelled.Name = "C_Cancelled";
            this.C_Cancelled.ReadOnly = true;
            this.C_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.C_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.C_Cancelled.TabIndex = 53;
            // 
            // B_Cancelled
            // 
            this.B_Cancelled.BackColor = System.Drawing.Color.White;
            this.B_Cancelled.Location = new System.Drawing.Point(925, 210);
            this.B_Cancelled.Name = "B_Cancelled";
            this.B_Cancelled.ReadOnly = true;
            this.B_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.B_Cancelled.Size = new System.Drawing.Size(300, 20);
            this.B_Cancelled.TabIndex = 52;
            // 
            // E_EIchange
            // 
            this.E_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.E_EIchange.AutoSize = true;
            this.E_EIchange.Location = new System.Drawing.Point(873, 369);
            this.E_EIchange.Name = "E_EIchange";
            this.E_EIchange.Size = new System.Drawing.Size(28, 13);
            this.E_EIchange.TabIndex = 48;
            this.E_EIchange.Text = "0.49";
            // 
            // E_SAPchange
            // 
            this.E_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.E_SAPchange.AutoSize = true;
            this.E_SAPchange.Location = new System.Drawing.Point(821, 369);
            this.E_SAPchange.Name = "E_SAPchange";
            this.E_SAPchange.Size = new System.Drawing.Size(28, 13);
            this.E_SAPchange.TabIndex = 47;
            this.E_SAPchange.Text = "1.51";
            // 
            // E_CostSaving
            // 
            this.E_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.E_CostSaving.AutoSize = true;
            this.E_CostSaving.Location = new System.Drawing.Point(675, 369);
            this.E_CostSaving.Name = "E_CostSaving";
            this.E_CostSaving.Size = new System.Drawing.Size(19, 13);
            this.E_CostSaving.TabIndex = 46;
            this.E_CostSaving.Text = "37";
            // 
            // E_Status
            // 
            this.E_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.E_Status.AutoSize = true;
            this.E_Status.ForeColor = System.Drawing.Color.Crimson;
            this.E_Status.Location = new System.Drawing.Point(433, 366);
            this.E_Status.Name = "E_Status";
            this.E_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.E_Status.Size = new System.Drawing.Size(79, 19);
            this.E_Status.TabIndex = 45;
            this.E_Status.Text = "Recommended";
            // 
            // E_Measure
            // 
            this.E_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.E_Measure.AutoSize = true;
            this.E_Measure.Location = new System.Drawing.Point(51, 366);
            this.E_Measure.Name = "E_Measure";
            this.E_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.E_Measure.Size = new System.Drawing.Size(195, 19);
            this.E_Measure.TabIndex = 44;
            this.E_Measure.Text = "Low Energy Lighting for all Fixed Outlets";
            // 
            // D_EIchange
            // 
            this.D_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.D_EIchange.AutoSize = true;
            this.D_EIchange.Location = new System.Drawing.Point(873, 343);
            this.D_EIchange.Name = "D_EIchange";
            this.D_EIchange.Size = new System.Drawing.Size(0, 13);
            this.D_EIchange.TabIndex = 42;
            // 
            // D_SAPchange
            // 
            this.D_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.D_SAPchange.AutoSize = true;
            this.D_SAPchange.Location = new System.Drawing.Point(821, 343);
            this.D_SAPchange.Name = "D_SAPchange";
            this.D_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.D_SAPchange.TabIndex = 41;
            // 
            // D_CostSaving
            // 
            this.D_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.D_CostSaving.AutoSize = true;
            this.D_CostSaving.Location = new System.Drawing.Point(675, 343);
            this.D_CostSaving.Name = "D_CostSaving";
            this.D_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.D_CostSaving.TabIndex = 40;
            // 
            // D_Status
            // 
            this.D_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.D_Status.AutoSize = true;
            this.D_Status.ForeColor = System.Drawing.Color.Gray;
            this.D_Status.Location = new System.Drawing.Point(433, 340);
            this.D_Status.Name = "D_Status";
            this.D_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.D_Status.Size = new System.Drawing.Size(76, 19);
            this.D_Status.TabIndex = 39;
            this.D_Status.Text = "Not Applicable";
            // 
            // D_Measure
            // 
            this.D_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.D_Measure.AutoSize = true;
            this.D_Measure.ForeColor = System.Drawing.Color.Gray;
            this.D_Measure.Location = new System.Drawing.Point(51, 340);
            this.D_Measure.Name = "D_Measure";
            this.D_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.D_Measure.Size = new System.Drawing.Size(184, 19);
            this.D_Measure.TabIndex = 38;
            this.D_Measure.Text = "Draughtproof Single Glazed Windows";
            // 
            // C_EIchange
            // 
            this.C_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.C_EIchange.AutoSize = true;
            this.C_EIchange.Location = new System.Drawing.Point(873, 317);
            this.C_EIchange.Name = "C_EIchange";
            this.C_EIchange.Size = new System.Drawing.Size(28, 13);
            this.C_EIchange.TabIndex = 36;
            this.C_EIchange.Text = "0.95";
            // 
            // C_SAPchange
            // 
            this.C_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.C_SAPchange.AutoSize = true;
            this.C_SAPchange.Location = new System.Drawing.Point(821, 317);
            this.C_SAPchange.Name = "C_SAPchange";
            this.C_SAPchange.Size = new System.Drawing.Size(28, 13);
            this.C_SAPchange.TabIndex = 35;
            this.C_SAPchange.Text = "1.26";
            // 
            // C_CostSaving
            // 
            this.C_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.C_CostSaving.AutoSize = true;
            this.C_CostSaving.Location = new System.Drawing.Point(675, 317);
            this.C_CostSaving.Name = "C_CostSaving";
            this.C_CostSaving.Size = new System.Drawing.Size(19, 13);
            this.C_CostSaving.TabIndex = 34;
            this.C_CostSaving.Text = "33";
            // 
            // C_Status
            // 
            this.C_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.C_Status.AutoSize = true;
            this.C_Status.ForeColor = System.Drawing.Color.Crimson;
            this.C_Status.Location = new System.Drawing.Point(433, 314);
            this.C_Status.Name = "C_Status";
            this.C_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.C_Status.Size = new System.Drawing.Size(79, 19);
            this.C_Status.TabIndex = 33;
            this.C_Status.Text = "Recommended";
            // 
            // C_Measure
            // 
            this.C_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.C_Measure.AutoSize = true;
            this.C_Measure.Location = new System.Drawing.Point(51, 314);
            this.C_Measure.Name = "C_Measure";
            this.C_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.C_Measure.Size = new System.Drawing.Size(220, 19);
            this.C_Measure.TabIndex = 32;
            this.C_Measure.Text = "Install/Increase Hot Water Cylinder Insulation";
            // 
            // B_EIchange
            // 
            this.B_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.B_EIchange.AutoSize = true;
            this.B_EIchange.Location = new System.Drawing.Point(873, 213);
            this.B_EIchange.Name = "B_EIchange";
            this.B_EIchange.Size = new System.Drawing.Size(0, 13);
            this.B_EIchange.TabIndex = 30;
            // 
            // B_SAPchange
            // 
            this.B_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.B_SAPchange.AutoSize = true;
            this.B_SAPchange.Location = new System.Drawing.Point(821, 213);
            this.B_SAPchange.Name = "B_SAPchange";
            this.B_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.B_SAPchange.TabIndex = 29;
            // 
            // B_CostSaving
            // 
            this.B_CostSaving.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.B_CostSaving.AutoSize = true;
            this.B_CostSaving.Location = new System.Drawing.Point(675, 213);
            this.B_CostSaving.Name = "B_CostSaving";
            this.B_CostSaving.Size = new System.Drawing.Size(0, 13);
            this.B_CostSaving.TabIndex = 28;
            // 
            // B_Status
            // 
            this.B_Status.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.B_Status.AutoSize = true;
            this.B_Status.ForeColor = System.Drawing.Color.Gray;
            this.B_Status.Location = new System.Drawing.Point(433, 210);
            this.B_Status.Name = "B_Status";
            this.B_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.B_Status.Size = new System.Drawing.Size(76, 19);
            this.B_Status.TabIndex = 27;
            this.B_Status.Text = "Not Applicable";
            // 
            // B_Measure
            // 
            this.B_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.B_Measure.AutoSize = true;
            this.B_Measure.ForeColor = System.Drawing.Color.Gray;
            this.B_Measure.Location = new System.Drawing.Point(51, 210);
            this.B_Measure.Name = "B_Measure";
            this.B_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.B_Measure.Size = new System.Drawing.Size(138, 19);
            this.B_Measure.TabIndex = 26;
            this.B_Measure.Text = "Install Cavity Wall Insulation";
            // 
            // A_EIchange
            // 
            this.A_EIchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A_EIchange.AutoSize = true;
            this.A_EIchange.Location = new System.Drawing.Point(873, 122);
            this.A_EIchange.Name = "A_EIchange";
            this.A_EIchange.Size = new System.Drawing.Size(0, 13);
            this.A_EIchange.TabIndex = 24;
            // 
            // A_SAPchange
            // 
            this.A_SAPchange.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A_SAPchange.AutoSize = true;
            this.A_SAPchange.Location = new System.Drawing.Point(821, 122);
            this.A_SAPchange.Name = "A_SAPchange";
            this.A_SAPchange.Size = new System.Drawing.Size(0, 13);
            this.A_SAPchange.TabIndex = 23;
            // 
            // lblCancelled
            // 
            this.lblCancelled.BackColor = System.Drawing.Color.LightGray;
            this.lblCancelled.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblCancelled.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblCancelled.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCancelled.ForeColor = System.Drawing.Color.MidnightBlue;
            this.lblCancelled.Location = new System.Drawing.Point(922, 22);
            this.lblCancelled.Margin = new System.Windows.Forms.Padding(0);
            this.lblCancelled.Name = "lblCancelled";
            this.lblCancelled.Size = new System.Drawing.Size(4618, 35);
            this.lblCancelled.TabIndex = 7;
            this.lblCancelled.Text = "Reason NOT Selected";
            // 
            // lblEIChange
            // 
            this.lblEIChange.AutoSize = true;
            this.lblEIChange.BackColor = System.Drawing.Color.LightGray;
            this.lblEIChange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblEIChange.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblEIChange.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblEIChange.ForeColor = System.Drawing.Color.MidnightBlue;
            this.lblEIChange.Location = new System.Drawing.Point(870, 22);
            this.lblEIChange.Margin = new System.Windows.Forms.Padding(0);
            this.lblEIChange.Name = "lblEIChange";
            this.lblEIChange.Size = new System.Drawing.Size(52, 35);
            this.lblEIChange.TabIndex = 6;
            this.lblEIChange.Text = "EI \nChange";
            // 
            // lblSAPChange
            // 
            this.lblSAPChange.AutoSize = true;
            this.lblSAPChange.BackColor = System.Drawing.Color.LightGray;
            this.lblSAPChange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblSAPChange.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblSAPChange.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblSAPChange.ForeColor = System.Drawing.Color.MidnightBlue;
            this.lblSAPChange.Location = new System.Drawing.Point(818, 22);
            this.lblSAPChange.Margin = new System.Windows.Forms.Padding(0);
            this.lblSAPChange.Name = "lblSAPChange";
            this.lblSAPChange.Size = new System.Drawing.Size(52, 35);
            this.lblSAPChange.TabIndex = 5;
            this.lblSAPChange.Text = "SAP \nChange";
            // 
            // lblCostSaving
            // 
            this.lblCostSaving.AutoSize = true;
            this.lblCostSaving.BackColor = System.Drawing.Color.LightGray;
            this.lblCostSaving.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblCostSaving.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblCostSaving.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCostSaving.ForeColor = System.Drawing.Color.MidnightBlue;
            this.lblCostSaving.Location = new System.Drawing.Point(672, 22);
            this.lblCostSaving.Margin = new System.Windows.Forms.Padding(0);
            this.lblCostSaving.Name = "lblCostSaving";
            this.lblCostSaving.Size = new System.Drawing.Size(54, 35);
            this.lblCostSaving.TabIndex = 4;
            this.lblCostSaving.Text = "Saving \n(£/year)";
            // 
            // lblMeasure
            // 
            this.lblMeasure.AutoSize = true;
            this.lblMeasure.BackColor = System.Drawing.Color.LightGray;
            this.lblMeasure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblMeasure.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMeasure.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMeasure.ForeColor = System.Drawing.Color.MidnightBlue;
            this.lblMeasure.Location = new System.Drawing.Point(48, 22);
            this.lblMeasure.Margin = new System.Windows.Forms.Padding(0);
            this.lblMeasure.Name = "lblMeasure";
            this.lblMeasure.Size = new System.Drawing.Size(382, 35);
            this.lblMeasure.TabIndex = 2;
            this.lblMeasure.Text = "Measure";
            // 
            // lblSelected
            // 
            this.lblSelected.AutoSize = true;
            this.lblSelected.BackColor = System.Drawing.Color.LightGray;
            this.lblSelected.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.tlpImprovementMeasures.SetColumnSpan(this.lblSelected, 2);
            this.lblSelected.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblSelected.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblSelected.ForeColor = System.Drawing.Color.MidnightBlue;
            this.lblSelected.Location = new System.Drawing.Point(0, 22);
            this.lblSelected.Margin = new System.Windows.Forms.Padding(0);
            this.lblSelected.Name = "lblSelected";
            this.lblSelected.Size = new System.Drawing.Size(48, 35);
            this.lblSelected.TabIndex = 1;
            this.lblSelected.Text = "Sel- \nected";
            // 
            // lblLowCostMeasures
            // 
            this.lblLowCostMeasures.AutoSize = true;
            this.lblLowCostMeasures.BackColor = System.Drawing.Color.Gainsboro;
            this.tlpImprovementMeasures.SetColumnSpan(this.lblLowCostMeasures, 8);
            this.lblLowCostMeasures.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblLowCostMeasures.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblLowCostMeasures.ForeColor = System.Drawing.Color.Black;
            this.lblLowCostMeasures.Location = new System.Drawing.Point(48, 96);
            this.lblLowCostMeasures.Margin = new System.Windows.Forms.Padding(0);
            this.lblLowCostMeasures.Name = "lblLowCostMeasures";
            this.lblLowCostMeasures.Size = new System.Drawing.Size(5492, 20);
            this.lblLowCostMeasures.TabIndex = 8;
            this.lblLowCostMeasures.Text = "Recommended Measures";
            this.lblLowCostMeasures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // A_Selected
            // 
            this.A_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.A_Selected.AutoSize = true;
            this.A_Selected.Location = new System.Drawing.Point(3, 122);
            this.A_Selected.Name = "A_Selected";
            this.A_Selected.ReadOnly = true;
            this.A_Selected.Size = new System.Drawing.Size(15, 14);
            this.A_Selected.TabIndex = 9;
            this.A_Selected.UseVisualStyleBackColor = true;
            // 
            // B_Selected
            // 
            this.B_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.B_Selected.AutoSize = true;
            this.B_Selected.Location = new System.Drawing.Point(3, 213);
            this.B_Selected.Name = "B_Selected";
            this.B_Selected.ReadOnly = true;
            this.B_Selected.Size = new System.Drawing.Size(15, 14);
            this.B_Selected.TabIndex = 10;
            this.B_Selected.UseVisualStyleBackColor = true;
            // 
            // C_Selected
            // 
            this.C_Selected.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.C_Selected.AutoSize = true;
            this.C_Selected.Checked = true;
            this.C_Selected.CheckState = System.Windows.Forms.CheckState.Checked;
            this.C_Selected.Location = new System.Drawing.Point(3, 317);
            this.C_Selected.Name = "C_Selected";
            this.C_Selected.ReadOnly = true;
            this.C_Selected.Size = new System.Drawing.Size(15, 14);
        }



        #endregion
    }
}
