using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlServerCe;


namespace Lifespan
{
	public partial class UserControlRdSAP2009_991 : System.Windows.Forms.UserControl
    {
		/// <summary>
		/// Sets row control properties only; every field must already be constructed.
		/// </summary>
		private void InitializeComponentPart3()
        {
			
			C_Selected.TabIndex = 11;
			C_Selected.UseVisualStyleBackColor = true;
			// 
			// D_Selected
			// 
			
			D_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			D_Selected.AutoSize = true;
			D_Selected.Location = new System.Drawing.Point(3, 343);
			D_Selected.Name = "D_Selected";
			D_Selected.ReadOnly = true;
			D_Selected.Size = new System.Drawing.Size(15, 14);
			D_Selected.TabIndex = 12;
			D_Selected.UseVisualStyleBackColor = true;
			// 
			// E_Selected
			// 
			
			E_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			E_Selected.AutoSize = true;
			E_Selected.Checked = true;
			E_Selected.CheckState = System.Windows.Forms.CheckState.Checked;
			E_Selected.Location = new System.Drawing.Point(3, 369);
			E_Selected.Name = "E_Selected";
			E_Selected.ReadOnly = true;
			E_Selected.Size = new System.Drawing.Size(15, 14);
			E_Selected.TabIndex = 13;
			E_Selected.UseVisualStyleBackColor = true;
			// 
			// A_Measure
			// 
			
			A_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A_Measure.AutoSize = true;
			A_Measure.Location = new System.Drawing.Point(51, 119);
			A_Measure.Name = "A_Measure";
			A_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			A_Measure.Size = new System.Drawing.Size(166, 19);
			A_Measure.TabIndex = 16;
			A_Measure.Text = "Increase Loft Insulation to 270mm";
			// 
			// A_Status
			// 
			
			A_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A_Status.AutoSize = true;
			A_Status.ForeColor = System.Drawing.Color.Indigo;
			A_Status.Location = new System.Drawing.Point(433, 119);
			A_Status.Name = "A_Status";
			A_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			A_Status.Size = new System.Drawing.Size(142, 19);
			A_Status.TabIndex = 15;
			A_Status.Text = "SAP Improvement Too Small";
			// 
			// A_CostSaving
			// 
			
			A_CostSaving.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A_CostSaving.AutoSize = true;
			A_CostSaving.Location = new System.Drawing.Point(675, 122);
			A_CostSaving.Name = "A_CostSaving";
			A_CostSaving.Size = new System.Drawing.Size(0, 13);
			A_CostSaving.TabIndex = 14;
			// 
			// A_Cancelled
			// 
			
			A_Cancelled.BackColor = System.Drawing.Color.White;
			A_Cancelled.Location = new System.Drawing.Point(925, 119);
			A_Cancelled.Name = "A_Cancelled";
			A_Cancelled.ReadOnly = true;
			A_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			A_Cancelled.Size = new System.Drawing.Size(300, 20);
			A_Cancelled.TabIndex = 51;
			// 
			// U_Measure
			// 
			
			U_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			U_Measure.AutoSize = true;
			U_Measure.Location = new System.Drawing.Point(51, 834);
			U_Measure.Name = "U_Measure";
			U_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			U_Measure.Size = new System.Drawing.Size(175, 19);
			U_Measure.TabIndex = 197;
			U_Measure.Text = "Solar Photovoltaic Panels, 2.5 kWp";
			// 
			// U_Status
			// 
			
			U_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			U_Status.AutoSize = true;
			U_Status.ForeColor = System.Drawing.Color.Crimson;
			U_Status.Location = new System.Drawing.Point(433, 834);
			U_Status.Name = "U_Status";
			U_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			U_Status.Size = new System.Drawing.Size(140, 19);
			U_Status.TabIndex = 191;
			U_Status.Text = "Recommendation Cancelled";
			// 
			// U_CostSaving
			// 
			
			U_CostSaving.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			U_CostSaving.AutoSize = true;
			U_CostSaving.Location = new System.Drawing.Point(675, 837);
			U_CostSaving.Name = "U_CostSaving";
			U_CostSaving.Size = new System.Drawing.Size(0, 13);
			U_CostSaving.TabIndex = 192;
			// 
			// U_SAPchange
			// 
			
			U_SAPchange.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			U_SAPchange.AutoSize = true;
			U_SAPchange.Location = new System.Drawing.Point(821, 837);
			U_SAPchange.Name = "U_SAPchange";
			U_SAPchange.Size = new System.Drawing.Size(0, 13);
			U_SAPchange.TabIndex = 201;
			// 
			// U_EIchange
			// 
			
			U_EIchange.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			U_EIchange.AutoSize = true;
			U_EIchange.Location = new System.Drawing.Point(873, 837);
			U_EIchange.Name = "U_EIchange";
			U_EIchange.Size = new System.Drawing.Size(0, 13);
			U_EIchange.TabIndex = 202;
			// 
			// N_Selected
			// 
			
			N_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			N_Selected.AutoSize = true;
			N_Selected.Checked = true;
			N_Selected.CheckState = System.Windows.Forms.CheckState.Checked;
			N_Selected.Location = new System.Drawing.Point(3, 707);
			N_Selected.Name = "N_Selected";
			N_Selected.ReadOnly = true;
			N_Selected.Size = new System.Drawing.Size(15, 14);
			N_Selected.TabIndex = 208;
			N_Selected.UseVisualStyleBackColor = true;
			// 
			// O_Selected
			// 
			
			O_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			O_Selected.AutoSize = true;
			O_Selected.Checked = true;
			O_Selected.CheckState = System.Windows.Forms.CheckState.Checked;
			O_Selected.Location = new System.Drawing.Point(3, 759);
			O_Selected.Name = "O_Selected";
			O_Selected.ReadOnly = true;
			O_Selected.Size = new System.Drawing.Size(15, 14);
			O_Selected.TabIndex = 209;
			O_Selected.UseVisualStyleBackColor = true;
			// 
			// P_Selected
			// 
			
			P_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			P_Selected.AutoSize = true;
			P_Selected.Location = new System.Drawing.Point(3, 785);
			P_Selected.Name = "P_Selected";
			P_Selected.ReadOnly = true;
			P_Selected.Size = new System.Drawing.Size(15, 14);
			P_Selected.TabIndex = 210;
			P_Selected.UseVisualStyleBackColor = true;
			// 
			// U_Selected
			// 
			
			U_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			U_Selected.AutoSize = true;
			U_Selected.Location = new System.Drawing.Point(3, 837);
			U_Selected.Name = "U_Selected";
			U_Selected.ReadOnly = true;
			U_Selected.Size = new System.Drawing.Size(15, 14);
			U_Selected.TabIndex = 214;
			U_Selected.UseVisualStyleBackColor = true;
			// 
			// N_Cancelled
			// 
			N_Cancelled.BackColor = System.Drawing.Color.White;
			N_Cancelled.Location = new System.Drawing.Point(925, 704);
			N_Cancelled.Name = "N_Cancelled";
			N_Cancelled.ReadOnly = true;
			N_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			N_Cancelled.Size = new System.Drawing.Size(300, 20);
			N_Cancelled.TabIndex = 218;
			// 
			// O_Cancelled
			// 
			O_Cancelled.BackColor = System.Drawing.Color.White;
			O_Cancelled.Location = new System.Drawing.Point(925, 756);
			O_Cancelled.Name = "O_Cancelled";
			O_Cancelled.ReadOnly = true;
			O_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			O_Cancelled.Size = new System.Drawing.Size(300, 20);
			O_Cancelled.TabIndex = 219;
			// 
			// P_Cancelled
			// 
			P_Cancelled.BackColor = System.Drawing.Color.White;
			P_Cancelled.Location = new System.Drawing.Point(925, 782);
			P_Cancelled.Name = "P_Cancelled";
			P_Cancelled.ReadOnly = true;
			P_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			P_Cancelled.Size = new System.Drawing.Size(300, 20);
			P_Cancelled.TabIndex = 216;
			// 
			// U_Cancelled
			// 
			U_Cancelled.BackColor = System.Drawing.Color.White;
			U_Cancelled.Location = new System.Drawing.Point(925, 834);
			U_Cancelled.Name = "U_Cancelled";
			U_Cancelled.ReadOnly = true;
			U_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			U_Cancelled.Size = new System.Drawing.Size(300, 20);
			U_Cancelled.TabIndex = 223;
			// 
			// lblStatus
			// 
			
			lblStatus.AutoSize = true;
			lblStatus.BackColor = System.Drawing.Color.LightGray;
			lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			lblStatus.Dock = System.Windows.Forms.DockStyle.Fill;
			lblStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			lblStatus.ForeColor = System.Drawing.Color.MidnightBlue;
			lblStatus.Location = new System.Drawing.Point(430, 22);
			lblStatus.Margin = new System.Windows.Forms.Padding(0);
			lblStatus.Name = "lblStatus";
			lblStatus.Size = new System.Drawing.Size(148, 35);
			lblStatus.TabIndex = 3;
			lblStatus.Text = "Status";
			// 
			// V_Selected
			// 
			
			V_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			V_Selected.AutoSize = true;
			V_Selected.Location = new System.Drawing.Point(3, 863);
			V_Selected.Name = "V_Selected";
			V_Selected.ReadOnly = true;
			V_Selected.Size = new System.Drawing.Size(15, 14);
			V_Selected.TabIndex = 233;
			V_Selected.UseVisualStyleBackColor = true;
			// 
			// V_Measure
			// 
			
			V_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			V_Measure.AutoSize = true;
			V_Measure.ForeColor = System.Drawing.Color.Gray;
			V_Measure.Location = new System.Drawing.Point(51, 860);
			V_Measure.Name = "V_Measure";
			V_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			V_Measure.Size = new System.Drawing.Size(71, 19);
			V_Measure.TabIndex = 234;
			V_Measure.Text = "Wind Turbine";
			// 
			// lblIndicativeCost
			// 
			
			lblIndicativeCost.AutoSize = true;
			lblIndicativeCost.BackColor = System.Drawing.Color.LightGray;
			lblIndicativeCost.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			lblIndicativeCost.Dock = System.Windows.Forms.DockStyle.Fill;
			lblIndicativeCost.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			lblIndicativeCost.ForeColor = System.Drawing.Color.MidnightBlue;
			lblIndicativeCost.Location = new System.Drawing.Point(578, 22);
			lblIndicativeCost.Margin = new System.Windows.Forms.Padding(0);
			lblIndicativeCost.Name = "lblIndicativeCost";
			lblIndicativeCost.Size = new System.Drawing.Size(94, 35);
			lblIndicativeCost.TabIndex = 235;
			lblIndicativeCost.Text = "Indicative \nCost";
			// 
			// A_Letter
			// 
			
			A_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A_Letter.AutoSize = true;
			A_Letter.ForeColor = System.Drawing.Color.Firebrick;
			A_Letter.Location = new System.Drawing.Point(24, 122);
			A_Letter.Name = "A_Letter";
			A_Letter.Size = new System.Drawing.Size(14, 13);
			A_Letter.TabIndex = 236;
			A_Letter.Text = "A";
			// 
			// N_Letter
			// 
			
			N_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			N_Letter.AutoSize = true;
			N_Letter.ForeColor = System.Drawing.Color.Firebrick;
			N_Letter.Location = new System.Drawing.Point(24, 707);
			N_Letter.Name = "N_Letter";
			N_Letter.Size = new System.Drawing.Size(15, 13);
			N_Letter.TabIndex = 237;
			N_Letter.Text = "N";
			// 
			// O_Letter
			// 
			
			O_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			O_Letter.AutoSize = true;
			O_Letter.ForeColor = System.Drawing.Color.Firebrick;
			O_Letter.Location = new System.Drawing.Point(24, 759);
			O_Letter.Name = "O_Letter";
			O_Letter.Size = new System.Drawing.Size(15, 13);
			O_Letter.TabIndex = 238;
			O_Letter.Text = "O";
			// 
			// P_Letter
			// 
			
			P_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			P_Letter.AutoSize = true;
			P_Letter.ForeColor = System.Drawing.Color.Firebrick;
			P_Letter.Location = new System.Drawing.Point(24, 785);
			P_Letter.Name = "P_Letter";
			P_Letter.Size = new System.Drawing.Size(14, 13);
			P_Letter.TabIndex = 239;
			P_Letter.Text = "P";
			// 
			// U_Letter
			// 
			
			U_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			U_Letter.AutoSize = true;
			U_Letter.ForeColor = System.Drawing.Color.Firebrick;
			U_Letter.Location = new System.Drawing.Point(24, 837);
			U_Letter.Name = "U_Letter";
			U_Letter.Size = new System.Drawing.Size(15, 13);
			U_Letter.TabIndex = 244;
			U_Letter.Text = "U";
			// 
			// V_Letter
			// 
			
			V_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			V_Letter.AutoSize = true;
			V_Letter.ForeColor = System.Drawing.Color.Firebrick;
			V_Letter.Location = new System.Drawing.Point(24, 863);
			V_Letter.Name = "V_Letter";
			V_Letter.Size = new System.Drawing.Size(14, 13);
			V_Letter.TabIndex = 245;
			V_Letter.Text = "V";
			// 
			// B_Letter
			// 
			
			B_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			B_Letter.AutoSize = true;
			B_Letter.ForeColor = System.Drawing.Color.Firebrick;
			B_Letter.Location = new System.Drawing.Point(24, 213);
			B_Letter.Name = "B_Letter";
			B_Letter.Size = new System.Drawing.Size(14, 13);
			B_Letter.TabIndex = 252;
			B_Letter.Text = "B";
			// 
			// C_Letter
			// 
			
			C_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			C_Letter.AutoSize = true;
			C_Letter.ForeColor = System.Drawing.Color.Firebrick;
			C_Letter.Location = new System.Drawing.Point(24, 317);
			C_Letter.Name = "C_Letter";
			C_Letter.Size = new System.Drawing.Size(14, 13);
			C_Letter.TabIndex = 246;
			C_Letter.Text = "C";
			// 
			// D_Letter
			// 
			
			D_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			D_Letter.AutoSize = true;
			D_Letter.ForeColor = System.Drawing.Color.Firebrick;
			D_Letter.Location = new System.Drawing.Point(24, 343);
			D_Letter.Name = "D_Letter";
			D_Letter.Size = new System.Drawing.Size(15, 13);
			D_Letter.TabIndex = 247;
			D_Letter.Text = "D";
			// 
			// E_Letter
			// 
			
			E_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			E_Letter.AutoSize = true;
			E_Letter.ForeColor = System.Drawing.Color.Firebrick;
			E_Letter.Location = new System.Drawing.Point(24, 369);
			E_Letter.Name = "E_Letter";
			E_Letter.Size = new System.Drawing.Size(14, 13);
			E_Letter.TabIndex = 248;
			E_Letter.Text = "E";
			// 
			// F_Letter
			// 
			
			F_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			F_Letter.AutoSize = true;
			F_Letter.ForeColor = System.Drawing.Color.Firebrick;
			F_Letter.Location = new System.Drawing.Point(24, 395);
			F_Letter.Name = "F_Letter";
			F_Letter.Size = new System.Drawing.Size(13, 13);
			F_Letter.TabIndex = 249;
			F_Letter.Text = "F";
			// 
			// G_Letter
			// 
			
			G_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			G_Letter.AutoSize = true;
			G_Letter.ForeColor = System.Drawing.Color.Firebrick;
			G_Letter.Location = new System.Drawing.Point(24, 421);
			G_Letter.Name = "G_Letter";
			G_Letter.Size = new System.Drawing.Size(15, 13);
			G_Letter.TabIndex = 250;
			G_Letter.Text = "G";
			// 
			// H_Letter
			// 
			
			H_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			H_Letter.AutoSize = true;
			H_Letter.ForeColor = System.Drawing.Color.Firebrick;
			H_Letter.Location = new System.Drawing.Point(24, 447);
			H_Letter.Name = "H_Letter";
			H_Letter.Size = new System.Drawing.Size(15, 13);
			H_Letter.TabIndex = 251;
			H_Letter.Text = "H";
			// 
			// J_Letter
			// 
			
			J_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			J_Letter.AutoSize = true;
			J_Letter.ForeColor = System.Drawing.Color.Firebrick;
			J_Letter.Location = new System.Drawing.Point(24, 473);
			J_Letter.Name = "J_Letter";
			J_Letter.Size = new System.Drawing.Size(12, 13);
			J_Letter.TabIndex = 254;
			J_Letter.Text = "J";
			// 
			// K_Letter
			// 
			
			K_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			K_Letter.AutoSize = true;
			K_Letter.ForeColor = System.Drawing.Color.Firebrick;
			K_Letter.Location = new System.Drawing.Point(24, 499);
			K_Letter.Name = "K_Letter";
			K_Letter.Size = new System.Drawing.Size(14, 13);
			K_Letter.TabIndex = 255;
			K_Letter.Text = "K";
			// 
			// L_Letter
			// 
			
			L_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			L_Letter.AutoSize = true;
			L_Letter.ForeColor = System.Drawing.Color.Firebrick;
			L_Letter.Location = new System.Drawing.Point(24, 655);
			L_Letter.Name = "L_Letter";
			L_Letter.Size = new System.Drawing.Size(13, 13);
			L_Letter.TabIndex = 256;
			L_Letter.Text = "L";
			// 
			// M_Letter
			// 
			
			M_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			M_Letter.AutoSize = true;
			M_Letter.ForeColor = System.Drawing.Color.Firebrick;
			M_Letter.Location = new System.Drawing.Point(24, 681);
			M_Letter.Name = "M_Letter";
			M_Letter.Size = new System.Drawing.Size(16, 13);
			M_Letter.TabIndex = 257;
			M_Letter.Text = "M";
			// 
			// A_IndicativeCost
			// 
			
			A_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A_IndicativeCost.AutoSize = true;
			A_IndicativeCost.Location = new System.Drawing.Point(581, 122);
			A_IndicativeCost.Name = "A_IndicativeCost";
			A_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			A_IndicativeCost.TabIndex = 258;
			// 
			// J_IndicativeCost
			// 
			
			J_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			J_IndicativeCost.AutoSize = true;
			J_IndicativeCost.Location = new System.Drawing.Point(581, 473);
			J_IndicativeCost.Name = "J_IndicativeCost";
			J_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			J_IndicativeCost.TabIndex = 263;
			// 
			// K_IndicativeCost
			// 
			
			K_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			K_IndicativeCost.AutoSize = true;
			K_IndicativeCost.Location = new System.Drawing.Point(581, 499);
			K_IndicativeCost.Name = "K_IndicativeCost";
			K_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			K_IndicativeCost.TabIndex = 259;
			// 
			// L_IndicativeCost
			// 
			
			L_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			L_IndicativeCost.AutoSize = true;
			L_IndicativeCost.Location = new System.Drawing.Point(581, 655);
			L_IndicativeCost.Name = "L_IndicativeCost";
			L_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			L_IndicativeCost.TabIndex = 266;
			// 
			// M_IndicativeCost
			// 
			
			M_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			M_IndicativeCost.AutoSize = true;
			M_IndicativeCost.Location = new System.Drawing.Point(581, 681);
			M_IndicativeCost.Name = "M_IndicativeCost";
			M_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			M_IndicativeCost.TabIndex = 265;
			// 
			// N_IndicativeCost
			// 
			
			N_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			N_IndicativeCost.AutoSize = true;
			N_IndicativeCost.Location = new System.Drawing.Point(581, 707);
			N_IndicativeCost.Name = "N_IndicativeCost";
			N_IndicativeCost.Size = new System.Drawing.Size(82, 13);
			N_IndicativeCost.TabIndex = 269;
			N_IndicativeCost.Text = "£4,000 - £6,000";
			// 
			// O_IndicativeCost
			// 
			
			O_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			O_IndicativeCost.AutoSize = true;
			O_IndicativeCost.Location = new System.Drawing.Point(581, 759);
			O_IndicativeCost.Name = "O_IndicativeCost";
			O_IndicativeCost.Size = new System.Drawing.Size(82, 13);
			O_IndicativeCost.TabIndex = 270;
			O_IndicativeCost.Text = "£2,500 - £6,500";
			// 
			// P_IndicativeCost
			// 
			
			P_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			P_IndicativeCost.AutoSize = true;
			P_IndicativeCost.Location = new System.Drawing.Point(581, 785);
			P_IndicativeCost.Name = "P_IndicativeCost";
			P_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			P_IndicativeCost.TabIndex = 271;
			// 
			// U_IndicativeCost
			// 
			
			U_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			U_IndicativeCost.AutoSize = true;
			U_IndicativeCost.Location = new System.Drawing.Point(581, 837);
			U_IndicativeCost.Name = "U_IndicativeCost";
			U_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			U_IndicativeCost.TabIndex = 275;
			// 
			// B_IndicativeCost
			// 
			
			B_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			B_IndicativeCost.AutoSize = true;
			B_IndicativeCost.Location = new System.Drawing.Point(581, 213);
			B_IndicativeCost.Name = "B_IndicativeCost";
			B_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			B_IndicativeCost.TabIndex = 264;
			// 
			// C_IndicativeCost
			// 
			
			C_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			C_IndicativeCost.AutoSize = true;
			C_IndicativeCost.Location = new System.Drawing.Point(581, 317);
			C_IndicativeCost.Name = "C_IndicativeCost";
			C_IndicativeCost.Size = new System.Drawing.Size(52, 13);
			C_IndicativeCost.TabIndex = 262;
			C_IndicativeCost.Text = "£15 - £30";
			// 
			// E_IndicativeCost
			// 
			
			E_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			E_IndicativeCost.AutoSize = true;
			E_IndicativeCost.Location = new System.Drawing.Point(581, 369);
			E_IndicativeCost.Name = "E_IndicativeCost";
			E_IndicativeCost.Size = new System.Drawing.Size(25, 13);
			E_IndicativeCost.TabIndex = 261;
			E_IndicativeCost.Text = "£10";
			// 
			// F_IndicativeCost
			// 
			
			F_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			F_IndicativeCost.AutoSize = true;
			F_IndicativeCost.Location = new System.Drawing.Point(581, 395);
			F_IndicativeCost.Name = "F_IndicativeCost";
			F_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			F_IndicativeCost.TabIndex = 277;
			// 
			// H_IndicativeCost
			// 
			
			H_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			H_IndicativeCost.AutoSize = true;
			H_IndicativeCost.Location = new System.Drawing.Point(581, 447);
			H_IndicativeCost.Name = "H_IndicativeCost";
			H_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			H_IndicativeCost.TabIndex = 279;
			// 
			// V_Status
			// 
			
			V_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			V_Status.AutoSize = true;
			V_Status.ForeColor = System.Drawing.Color.Indigo;
			V_Status.Location = new System.Drawing.Point(433, 860);
			V_Status.Name = "V_Status";
			V_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			V_Status.Size = new System.Drawing.Size(142, 19);
			V_Status.TabIndex = 280;
			V_Status.Text = "SAP Improvement Too Small";
			// 
			// V_EIchange
			// 
			
			V_EIchange.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			V_EIchange.AutoSize = true;
			V_EIchange.Location = new System.Drawing.Point(873, 863);
			V_EIchange.Name = "V_EIchange";
			V_EIchange.Size = new System.Drawing.Size(0, 13);
			V_EIchange.TabIndex = 284;
			// 
			// V_CostSaving
			// 
			
			V_CostSaving.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			V_CostSaving.AutoSize = true;
			V_CostSaving.Location = new System.Drawing.Point(675, 863);
			V_CostSaving.Name = "V_CostSaving";
			V_CostSaving.Size = new System.Drawing.Size(0, 13);
			V_CostSaving.TabIndex = 282;
			// 
			// V_SAPchange
			// 
			
			V_SAPchange.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			V_SAPchange.AutoSize = true;
			V_SAPchange.Location = new System.Drawing.Point(821, 863);
			V_SAPchange.Name = "V_SAPchange";
			V_SAPchange.Size = new System.Drawing.Size(0, 13);
			V_SAPchange.TabIndex = 283;
			// 
			// V_Cancelled
			// 
			V_Cancelled.BackColor = System.Drawing.Color.White;
			V_Cancelled.Location = new System.Drawing.Point(925, 860);
			V_Cancelled.Name = "V_Cancelled";
			V_Cancelled.ReadOnly = true;
			V_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			V_Cancelled.Size = new System.Drawing.Size(300, 20);
			V_Cancelled.TabIndex = 285;
			// 
			// G_IndicativeCost
			// 
			
			G_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			G_IndicativeCost.AutoSize = true;
			G_IndicativeCost.Location = new System.Drawing.Point(581, 421);
			G_IndicativeCost.Name = "G_IndicativeCost";
			G_IndicativeCost.Size = new System.Drawing.Size(0, 13);
			G_IndicativeCost.TabIndex = 278;
			// 
			// dottedLine20
			// 
			
			dottedLine20.BackColor = System.Drawing.Color.Transparent;
			this.tlpImprovementMeasures.SetColumnSpan(dottedLine20, 10);
			dottedLine20.Dock = System.Windows.Forms.DockStyle.Fill;
			dottedLine20.LineColour = System.Drawing.Color.Gray;
			dottedLine20.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid;
			dottedLine20.LineThickness = 2F;
			dottedLine20.Location = new System.Drawing.Point(3, 81);
			dottedLine20.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
			dottedLine20.Name = "dottedLine20";
			dottedLine20.Size = new System.Drawing.Size(5534, 10);
			dottedLine20.TabIndex = 293;
			// 
			// label24
			// 
			
			label24.AutoSize = true;
			label24.BackColor = System.Drawing.Color.Gainsboro;
			this.tlpImprovementMeasures.SetColumnSpan(label24, 2);
			label24.Dock = System.Windows.Forms.DockStyle.Fill;
			label24.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			label24.Location = new System.Drawing.Point(0, 96);
			label24.Margin = new System.Windows.Forms.Padding(0);
			label24.Name = "label24";
			label24.Size = new System.Drawing.Size(48, 20);
			label24.TabIndex = 287;
			// 
			// dottedLine25
			// 
			
			dottedLine25.BackColor = System.Drawing.Color.Transparent;
			this.tlpImprovementMeasures.SetColumnSpan(dottedLine25, 10);
			dottedLine25.Dock = System.Windows.Forms.DockStyle.Fill;
			dottedLine25.LineColour = System.Drawing.Color.Gray;
			dottedLine25.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid;
			dottedLine25.LineThickness = 2F;
			dottedLine25.Location = new System.Drawing.Point(3, 57);
			dottedLine25.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
			dottedLine25.Name = "dottedLine25";
			dottedLine25.Size = new System.Drawing.Size(5534, 10);
			dottedLine25.TabIndex = 298;
			// 
			// A2_Letter
			// 
			
			A2_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A2_Letter.AutoSize = true;
			A2_Letter.ForeColor = System.Drawing.Color.Firebrick;
			A2_Letter.Location = new System.Drawing.Point(24, 161);
			A2_Letter.Name = "A2_Letter";
			A2_Letter.Size = new System.Drawing.Size(20, 13);
			A2_Letter.TabIndex = 338;
			A2_Letter.Text = "A2";
			// 
			// A3_Letter
			// 
			
			A3_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A3_Letter.AutoSize = true;
			A3_Letter.ForeColor = System.Drawing.Color.Firebrick;
			A3_Letter.Location = new System.Drawing.Point(24, 187);
			A3_Letter.Name = "A3_Letter";
			A3_Letter.Size = new System.Drawing.Size(20, 13);
			A3_Letter.TabIndex = 339;
			A3_Letter.Text = "A3";
			// 
			// A2_Measure
			// 
			
			A2_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A2_Measure.AutoSize = true;
			A2_Measure.Location = new System.Drawing.Point(51, 161);
			A2_Measure.Name = "A2_Measure";
			A2_Measure.Size = new System.Drawing.Size(98, 13);
			A2_Measure.TabIndex = 340;
			A2_Measure.Text = "Flat Roof Insulation";
			// 
			// A3_Measure
			// 
			
			A3_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A3_Measure.AutoSize = true;
			A3_Measure.Location = new System.Drawing.Point(51, 187);
			A3_Measure.Name = "A3_Measure";
			A3_Measure.Size = new System.Drawing.Size(114, 13);
			A3_Measure.TabIndex = 341;
			A3_Measure.Text = "Room-in-roof insulation";
			// 
			// Q_Affects
			// 
			Q_Affects.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_Affects.AutoSize = true;
			Q_Affects.Location = new System.Drawing.Point(51, 272);
			Q_Affects.Name = "Q_Affects";
			Q_Affects.Size = new System.Drawing.Size(78, 13);
			Q_Affects.TabIndex = 304;
			Q_Affects.Text = "(Main Property)";
			// 
			// Q_Selected
			// 
			
			Q_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_Selected.AutoSize = true;
			Q_Selected.Checked = true;
			Q_Selected.CheckState = System.Windows.Forms.CheckState.Checked;
			Q_Selected.Location = new System.Drawing.Point(3, 252);
			Q_Selected.Name = "Q_Selected";
			Q_Selected.ReadOnly = true;
			Q_Selected.Size = new System.Drawing.Size(15, 14);
			Q_Selected.TabIndex = 211;
			Q_Selected.UseVisualStyleBackColor = true;
			// 
			// Q_Letter
			// 
			
			Q_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_Letter.AutoSize = true;
			Q_Letter.ForeColor = System.Drawing.Color.Firebrick;
			Q_Letter.Location = new System.Drawing.Point(24, 252);
			Q_Letter.Name = "Q_Letter";
			Q_Letter.Size = new System.Drawing.Size(15, 13);
			Q_Letter.TabIndex = 240;
			Q_Letter.Text = "Q";
			// 
			// Q_Measure
			// 
			
			Q_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_Measure.AutoSize = true;
			Q_Measure.Location = new System.Drawing.Point(51, 249);
			Q_Measure.Name = "Q_Measure";
			Q_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			Q_Measure.Size = new System.Drawing.Size(220, 19);
			Q_Measure.TabIndex = 170;
			Q_Measure.Text = "Add 50mm Internal or External Wall Insulation";
			// 
			// Q_Status
			// 
			
			Q_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_Status.AutoSize = true;
			Q_Status.ForeColor = System.Drawing.Color.Crimson;
			Q_Status.Location = new System.Drawing.Point(433, 249);
			Q_Status.Name = "Q_Status";
			Q_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			Q_Status.Size = new System.Drawing.Size(79, 19);
			Q_Status.TabIndex = 171;
			Q_Status.Text = "Recommended";
			// 
			// Q_IndicativeCost
			// 
			
			Q_IndicativeCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_IndicativeCost.AutoSize = true;
			Q_IndicativeCost.Location = new System.Drawing.Point(581, 252);
			Q_IndicativeCost.Name = "Q_IndicativeCost";
			Q_IndicativeCost.Size = new System.Drawing.Size(88, 13);
			Q_IndicativeCost.TabIndex = 268;
			Q_IndicativeCost.Text = "£5,500 - £14,500";
			// 
			// Q_CostSaving
			// 
			
			Q_CostSaving.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_CostSaving.AutoSize = true;
			Q_CostSaving.Location = new System.Drawing.Point(675, 252);
			Q_CostSaving.Name = "Q_CostSaving";
			Q_CostSaving.Size = new System.Drawing.Size(19, 13);
			Q_CostSaving.TabIndex = 172;
			Q_CostSaving.Text = "83";
			// 
			// Q_CO2reduction
			// 
			
			Q_CO2reduction.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_CO2reduction.AutoSize = true;
			Q_CO2reduction.Location = new System.Drawing.Point(729, 252);
			Q_CO2reduction.Name = "Q_CO2reduction";
			Q_CO2reduction.Size = new System.Drawing.Size(22, 13);
			Q_CO2reduction.TabIndex = 331;
			Q_CO2reduction.Text = "0.6";
			// 
			// Q_SAPchange
			// 
			
			Q_SAPchange.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_SAPchange.AutoSize = true;
			Q_SAPchange.Location = new System.Drawing.Point(821, 252);
			Q_SAPchange.Name = "Q_SAPchange";
			Q_SAPchange.Size = new System.Drawing.Size(28, 13);
			Q_SAPchange.TabIndex = 173;
			Q_SAPchange.Text = "4.08";
			// 
			// Q_EIchange
			// 
			
			Q_EIchange.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q_EIchange.AutoSize = true;
			Q_EIchange.Location = new System.Drawing.Point(873, 252);
			Q_EIchange.Name = "Q_EIchange";
			Q_EIchange.Size = new System.Drawing.Size(28, 13);
			Q_EIchange.TabIndex = 174;
			Q_EIchange.Text = "3.53";
			// 
			// Q_Cancelled
			// 
			Q_Cancelled.BackColor = System.Drawing.Color.White;
			Q_Cancelled.Location = new System.Drawing.Point(925, 249);
			Q_Cancelled.Name = "Q_Cancelled";
			Q_Cancelled.ReadOnly = true;
			Q_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			Q_Cancelled.Size = new System.Drawing.Size(300, 20);
			Q_Cancelled.TabIndex = 217;
			// 
			// I_Selected
			// 
			
			I_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			I_Selected.AutoSize = true;
			I_Selected.Location = new System.Drawing.Point(3, 525);
			I_Selected.Name = "I_Selected";
			I_Selected.ReadOnly = true;
			I_Selected.Size = new System.Drawing.Size(15, 14);
			I_Selected.TabIndex = 150;
			I_Selected.UseVisualStyleBackColor = true;
			// 
			// I_Letter
			// 
			
			I_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			I_Letter.AutoSize = true;
			I_Letter.ForeColor = System.Drawing.Color.Firebrick;
			I_Letter.Location = new System.Drawing.Point(24, 525);
			I_Letter.Name = "I_Letter";
			I_Letter.Size = new System.Drawing.Size(10, 13);
			I_Letter.TabIndex = 253;
			I_Letter.Text = "I";
			// 
			// I_Measure
			// 
			
			I_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			I_Measure.AutoSize = true;
			I_Measure.ForeColor = System.Drawing.Color.Gray;
			I_Measure.Location = new System.Drawing.Point(51, 522);
			I_Measure.Name = "I_Measure";
			I_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			I_Measure.Size = new System.Drawing.Size(224, 19);
			I_Measure.TabIndex = 85;
			I_Measure.Text = "Replace Boiler with Band A Condensing Boiler";
			// 
			// I_Status
			// 
			
			I_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			I_Status.AutoSize = true;
			I_Status.ForeColor = System.Drawing.Color.Gray;
			I_Status.Location = new System.Drawing.Point(433, 522);
			I_Status.Name = "I_Status";
			I_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			I_Status.Size = new System.Drawing.Size(76, 19);
			I_Status.TabIndex = 86;
			I_Status.Text = "Not Applicable";
			// 
			// I_Cancelled
			// 
			I_Cancelled.BackColor = System.Drawing.Color.White;
			I_Cancelled.Location = new System.Drawing.Point(925, 522);
			I_Cancelled.Name = "I_Cancelled";
			I_Cancelled.ReadOnly = true;
			I_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			I_Cancelled.Size = new System.Drawing.Size(300, 20);
			I_Cancelled.TabIndex = 157;
			// 
			// N_Measure
			// 
			
			N_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			N_Measure.AutoSize = true;
			N_Measure.Location = new System.Drawing.Point(51, 704);
			N_Measure.Name = "N_Measure";
			N_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			N_Measure.Size = new System.Drawing.Size(103, 19);
			N_Measure.TabIndex = 134;
			N_Measure.Text = "Solar Water Heating";
			// 
			// lblFurtherMeasures
			// 
			
			lblFurtherMeasures.AutoSize = true;
			lblFurtherMeasures.BackColor = System.Drawing.Color.Gainsboro;
			this.tlpImprovementMeasures.SetColumnSpan(lblFurtherMeasures, 8);
			lblFurtherMeasures.Dock = System.Windows.Forms.DockStyle.Fill;
			lblFurtherMeasures.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			lblFurtherMeasures.ForeColor = System.Drawing.Color.Black;
			lblFurtherMeasures.Location = new System.Drawing.Point(48, 883);
			lblFurtherMeasures.Margin = new System.Windows.Forms.Padding(0);
			lblFurtherMeasures.Name = "lblFurtherMeasures";
			lblFurtherMeasures.Size = new System.Drawing.Size(5492, 20);
			lblFurtherMeasures.TabIndex = 127;
			lblFurtherMeasures.Text = "Alternative Measures";
			lblFurtherMeasures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label30
			// 
			
			label30.AutoSize = true;
			label30.BackColor = System.Drawing.Color.Gainsboro;
			this.tlpImprovementMeasures.SetColumnSpan(label30, 2);
			label30.Dock = System.Windows.Forms.DockStyle.Fill;
			label30.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			label30.Location = new System.Drawing.Point(0, 883);
			label30.Margin = new System.Windows.Forms.Padding(0);
			label30.Name = "label30";
			label30.Size = new System.Drawing.Size(48, 20);
			label30.TabIndex = 232;
			// 
			// R_Selected
			// 
			
			R_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			R_Selected.AutoSize = true;
			R_Selected.Location = new System.Drawing.Point(3, 551);
			R_Selected.Name = "R_Selected";
			R_Selected.ReadOnly = true;
			R_Selected.Size = new System.Drawing.Size(15, 14);
			R_Selected.TabIndex = 212;
			R_Selected.UseVisualStyleBackColor = true;
			// 
			// S_Selected
			// 
			
			S_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			S_Selected.AutoSize = true;
			S_Selected.Location = new System.Drawing.Point(3, 577);
			S_Selected.Name = "S_Selected";
			S_Selected.ReadOnly = true;
			S_Selected.Size = new System.Drawing.Size(15, 14);
			S_Selected.TabIndex = 213;
			S_Selected.UseVisualStyleBackColor = true;
			// 
			// R_Letter
			// 
			
			R_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			R_Letter.AutoSize = true;
			R_Letter.ForeColor = System.Drawing.Color.Firebrick;
			R_Letter.Location = new System.Drawing.Point(24, 551);
			R_Letter.Name = "R_Letter";
			R_Letter.Size = new System.Drawing.Size(15, 13);
			R_Letter.TabIndex = 241;
			R_Letter.Text = "R";
			// 
			// S_Letter
			// 
			
			S_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			S_Letter.AutoSize = true;
			S_Letter.ForeColor = System.Drawing.Color.Firebrick;
			S_Letter.Location = new System.Drawing.Point(24, 577);
			S_Letter.Name = "S_Letter";
			S_Letter.Size = new System.Drawing.Size(14, 13);
			S_Letter.TabIndex = 242;
			S_Letter.Text = "S";
			// 
			// R_Measure
			// 
			
			R_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			R_Measure.AutoSize = true;
			R_Measure.ForeColor = System.Drawing.Color.Gray;
			R_Measure.Location = new System.Drawing.Point(51, 548);
			R_Measure.Name = "R_Measure";
			R_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			R_Measure.Size = new System.Drawing.Size(293, 19);
			R_Measure.TabIndex = 177;
			R_Measure.Text = "Replace Oil Warm Air Unit with Band A Oil Condensing Boiler";
			// 
			// S_Measure
			// 
			
			S_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			S_Measure.AutoSize = true;
			S_Measure.ForeColor = System.Drawing.Color.Gray;
			S_Measure.Location = new System.Drawing.Point(51, 574);
			S_Measure.Name = "S_Measure";
			S_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			S_Measure.Size = new System.Drawing.Size(310, 19);
			S_Measure.TabIndex = 184;
			S_Measure.Text = "Replace Gas Room Heaters with Band A Gas Condensing Boiler";
			// 
			// R_Status
			// 
			
			R_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			R_Status.AutoSize = true;
			R_Status.ForeColor = System.Drawing.Color.Gray;
			R_Status.Location = new System.Drawing.Point(433, 548);
			R_Status.Name = "R_Status";
			R_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			R_Status.Size = new System.Drawing.Size(76, 19);
			R_Status.TabIndex = 178;
			R_Status.Text = "Not Applicable";
			// 
			// S_Status
			// 
			
			S_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			S_Status.AutoSize = true;
			S_Status.ForeColor = System.Drawing.Color.Gray;
			S_Status.Location = new System.Drawing.Point(433, 574);
			S_Status.Name = "S_Status";
			S_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			S_Status.Size = new System.Drawing.Size(76, 19);
			S_Status.TabIndex = 185;
			S_Status.Text = "Not Applicable";
			// 
			// R_Cancelled
			// 
			R_Cancelled.BackColor = System.Drawing.Color.White;
			R_Cancelled.Location = new System.Drawing.Point(925, 548);
			R_Cancelled.Name = "R_Cancelled";
			R_Cancelled.ReadOnly = true;
			R_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			R_Cancelled.Size = new System.Drawing.Size(300, 20);
			R_Cancelled.TabIndex = 220;
			// 
			// S_Cancelled
			// 
			S_Cancelled.BackColor = System.Drawing.Color.White;
			S_Cancelled.Location = new System.Drawing.Point(925, 574);
			S_Cancelled.Name = "S_Cancelled";
			S_Cancelled.ReadOnly = true;
			S_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			S_Cancelled.Size = new System.Drawing.Size(300, 20);
			S_Cancelled.TabIndex = 221;
			// 
			// T_Selected
			// 
			
			T_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T_Selected.AutoSize = true;
			T_Selected.Location = new System.Drawing.Point(3, 603);
			T_Selected.Name = "T_Selected";
			T_Selected.ReadOnly = true;
			T_Selected.Size = new System.Drawing.Size(15, 14);
			T_Selected.TabIndex = 215;
			T_Selected.UseVisualStyleBackColor = true;
			// 
			// T_Letter
			// 
			
			T_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T_Letter.AutoSize = true;
			T_Letter.ForeColor = System.Drawing.Color.Firebrick;
			T_Letter.Location = new System.Drawing.Point(24, 603);
			T_Letter.Name = "T_Letter";
			T_Letter.Size = new System.Drawing.Size(14, 13);
			T_Letter.TabIndex = 243;
			T_Letter.Text = "T";
			// 
			// T_Measure
			// 
			
			T_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T_Measure.AutoSize = true;
			T_Measure.ForeColor = System.Drawing.Color.Gray;
			T_Measure.Location = new System.Drawing.Point(51, 600);
			T_Measure.Name = "T_Measure";
			T_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			T_Measure.Size = new System.Drawing.Size(235, 19);
			T_Measure.TabIndex = 196;
			T_Measure.Text = "Replace Heating with Band A Condensing Boiler";
			// 
			// T_Status
			// 
			
			T_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T_Status.AutoSize = true;
			T_Status.ForeColor = System.Drawing.Color.Gray;
			T_Status.Location = new System.Drawing.Point(433, 600);
			T_Status.Name = "T_Status";
			T_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			T_Status.Size = new System.Drawing.Size(76, 19);
			T_Status.TabIndex = 190;
			T_Status.Text = "Not Applicable";
			// 
			// T_Cancelled
			// 
			T_Cancelled.BackColor = System.Drawing.Color.White;
			T_Cancelled.Location = new System.Drawing.Point(925, 600);
			T_Cancelled.Name = "T_Cancelled";
			T_Cancelled.ReadOnly = true;
			T_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			T_Cancelled.Size = new System.Drawing.Size(300, 20);
			T_Cancelled.TabIndex = 222;
			// 
			// T2_Letter
			// 
			
			T2_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T2_Letter.AutoSize = true;
			T2_Letter.ForeColor = System.Drawing.Color.Firebrick;
			T2_Letter.Location = new System.Drawing.Point(24, 629);
			T2_Letter.Name = "T2_Letter";
			T2_Letter.Size = new System.Drawing.Size(20, 13);
			T2_Letter.TabIndex = 343;
			T2_Letter.Text = "T2";
			// 
			// W_Letter
			// 
			
			W_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			W_Letter.AutoSize = true;
			W_Letter.ForeColor = System.Drawing.Color.Firebrick;
			W_Letter.Location = new System.Drawing.Point(24, 291);
			W_Letter.Name = "W_Letter";
			W_Letter.Size = new System.Drawing.Size(18, 13);
			W_Letter.TabIndex = 344;
			W_Letter.Text = "W";
			// 
			// Y_Letter
			// 
			
			Y_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Y_Letter.AutoSize = true;
			Y_Letter.ForeColor = System.Drawing.Color.Firebrick;
			Y_Letter.Location = new System.Drawing.Point(24, 733);
			Y_Letter.Name = "Y_Letter";
			Y_Letter.Size = new System.Drawing.Size(14, 13);
			Y_Letter.TabIndex = 345;
			Y_Letter.Text = "Y";
			// 
			// X_Letter
			// 
			
			X_Letter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			X_Letter.AutoSize = true;
			X_Letter.ForeColor = System.Drawing.Color.Firebrick;
			X_Letter.Location = new System.Drawing.Point(24, 811);
			X_Letter.Name = "X_Letter";
			X_Letter.Size = new System.Drawing.Size(14, 13);
			X_Letter.TabIndex = 346;
			X_Letter.Text = "X";
			// 
			// X_Selected
			// 
			
			X_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			X_Selected.AutoSize = true;
			X_Selected.Location = new System.Drawing.Point(3, 811);
			X_Selected.Name = "X_Selected";
			X_Selected.ReadOnly = true;
			X_Selected.Size = new System.Drawing.Size(15, 14);
			X_Selected.TabIndex = 347;
			X_Selected.UseVisualStyleBackColor = true;
			// 
			// T2_Selected
			// 
			
			T2_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T2_Selected.AutoSize = true;
			T2_Selected.Location = new System.Drawing.Point(3, 629);
			T2_Selected.Name = "T2_Selected";
			T2_Selected.ReadOnly = true;
			T2_Selected.Size = new System.Drawing.Size(15, 14);
			T2_Selected.TabIndex = 348;
			T2_Selected.UseVisualStyleBackColor = true;
			// 
			// Y_Selected
			// 
			
			Y_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Y_Selected.AutoSize = true;
			Y_Selected.Location = new System.Drawing.Point(3, 733);
			Y_Selected.Name = "Y_Selected";
			Y_Selected.ReadOnly = true;
			Y_Selected.Size = new System.Drawing.Size(15, 14);
			Y_Selected.TabIndex = 349;
			Y_Selected.UseVisualStyleBackColor = true;
			// 
			// W_Selected
			// 
			
			W_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			W_Selected.AutoSize = true;
			W_Selected.Location = new System.Drawing.Point(3, 291);
			W_Selected.Name = "W_Selected";
			W_Selected.ReadOnly = true;
			W_Selected.Size = new System.Drawing.Size(15, 14);
			W_Selected.TabIndex = 350;
			W_Selected.UseVisualStyleBackColor = true;
			// 
			// A2_Selected
			// 
			
			A2_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A2_Selected.AutoSize = true;
			A2_Selected.Location = new System.Drawing.Point(3, 161);
			A2_Selected.Name = "A2_Selected";
			A2_Selected.ReadOnly = true;
			A2_Selected.Size = new System.Drawing.Size(15, 14);
			A2_Selected.TabIndex = 351;
			A2_Selected.UseVisualStyleBackColor = true;
			// 
			// A3_Selected
			// 
			
			A3_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A3_Selected.AutoSize = true;
			A3_Selected.Location = new System.Drawing.Point(3, 187);
			A3_Selected.Name = "A3_Selected";
			A3_Selected.ReadOnly = true;
			A3_Selected.Size = new System.Drawing.Size(15, 14);
			A3_Selected.TabIndex = 352;
			A3_Selected.UseVisualStyleBackColor = true;
			// 
			// Y_Status
			// 
			
			Y_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Y_Status.AutoSize = true;
			Y_Status.ForeColor = System.Drawing.Color.Gray;
			Y_Status.Location = new System.Drawing.Point(433, 730);
			Y_Status.Name = "Y_Status";
			Y_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			Y_Status.Size = new System.Drawing.Size(76, 19);
			Y_Status.TabIndex = 354;
			Y_Status.Text = "Not Applicable";
			// 
			// Y_Measure
			// 
			
			Y_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Y_Measure.AutoSize = true;
			Y_Measure.ForeColor = System.Drawing.Color.Gray;
			Y_Measure.Location = new System.Drawing.Point(51, 730);
			Y_Measure.Name = "Y_Measure";
			Y_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			Y_Measure.Size = new System.Drawing.Size(193, 19);
			Y_Measure.TabIndex = 353;
			Y_Measure.Text = "Heat recovery system for mixer showers";
			// 
			// T_SAPchange
			// 
			
			T_SAPchange.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T_SAPchange.AutoSize = true;
			T_SAPchange.Location = new System.Drawing.Point(821, 603);
			T_SAPchange.Name = "T_SAPchange";
			T_SAPchange.Size = new System.Drawing.Size(13, 13);
			T_SAPchange.TabIndex = 355;
			T_SAPchange.Text = "0";
			// 
			// T_EIchange
			// 
			
			T_EIchange.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T_EIchange.AutoSize = true;
			T_EIchange.Location = new System.Drawing.Point(873, 603);
			T_EIchange.Name = "T_EIchange";
			T_EIchange.Size = new System.Drawing.Size(13, 13);
			T_EIchange.TabIndex = 356;
			T_EIchange.Text = "0";
			// 
			// label3
			// 
			
			label3.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			label3.AutoSize = true;
			label3.ForeColor = System.Drawing.Color.Firebrick;
			label3.Location = new System.Drawing.Point(24, 909);
			label3.Name = "label3";
			label3.Size = new System.Drawing.Size(21, 13);
			label3.TabIndex = 359;
			label3.Text = "Q2";
			// 
			// label2
			// 
			
			label2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			label2.AutoSize = true;
			label2.ForeColor = System.Drawing.Color.Firebrick;
			label2.Location = new System.Drawing.Point(24, 961);
			label2.Name = "label2";
			label2.Size = new System.Drawing.Size(20, 13);
			label2.TabIndex = 358;
			label2.Text = "Z1";
			// 
			// label1
			// 
			
			label1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			label1.AutoSize = true;
			label1.ForeColor = System.Drawing.Color.Firebrick;
			label1.Location = new System.Drawing.Point(24, 935);
			label1.Name = "label1";
			label1.Size = new System.Drawing.Size(18, 13);
			label1.TabIndex = 357;
			label1.Text = "J2";
			// 
			// label5
			// 
			
			label5.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			label5.AutoSize = true;
			label5.ForeColor = System.Drawing.Color.Firebrick;
			label5.Location = new System.Drawing.Point(24, 987);
			label5.Name = "label5";
			label5.Size = new System.Drawing.Size(20, 13);
			label5.TabIndex = 360;
			label5.Text = "Z2";
			// 
			// Z2_Selected
			// 
			
			Z2_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Z2_Selected.AutoSize = true;
			Z2_Selected.Location = new System.Drawing.Point(3, 987);
			Z2_Selected.Name = "Z2_Selected";
			Z2_Selected.ReadOnly = true;
			Z2_Selected.Size = new System.Drawing.Size(15, 14);
			Z2_Selected.TabIndex = 364;
			Z2_Selected.UseVisualStyleBackColor = true;
			// 
			// Z1_Selected
			// 
			
			Z1_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Z1_Selected.AutoSize = true;
			Z1_Selected.Location = new System.Drawing.Point(3, 961);
			Z1_Selected.Name = "Z1_Selected";
			Z1_Selected.ReadOnly = true;
			Z1_Selected.Size = new System.Drawing.Size(15, 14);
			Z1_Selected.TabIndex = 363;
			Z1_Selected.UseVisualStyleBackColor = true;
			// 
			// J2_Selected
			// 
			
			J2_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			J2_Selected.AutoSize = true;
			J2_Selected.Location = new System.Drawing.Point(3, 935);
			J2_Selected.Name = "J2_Selected";
			J2_Selected.ReadOnly = true;
			J2_Selected.Size = new System.Drawing.Size(15, 14);
			J2_Selected.TabIndex = 362;
			J2_Selected.UseVisualStyleBackColor = true;
			// 
			// Q2_Selected
			// 
			
			Q2_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q2_Selected.AutoSize = true;
			Q2_Selected.Location = new System.Drawing.Point(3, 909);
			Q2_Selected.Name = "Q2_Selected";
			Q2_Selected.ReadOnly = true;
			Q2_Selected.Size = new System.Drawing.Size(15, 14);
			Q2_Selected.TabIndex = 366;
			Q2_Selected.UseVisualStyleBackColor = true;
			// 
			// T2_Measure
			// 
			
			T2_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			T2_Measure.AutoSize = true;
			T2_Measure.ForeColor = System.Drawing.Color.Gray;
			T2_Measure.Location = new System.Drawing.Point(51, 626);
			T2_Measure.Name = "T2_Measure";
			T2_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			T2_Measure.Size = new System.Drawing.Size(235, 19);
			T2_Measure.TabIndex = 367;
			T2_Measure.Text = "Replace Heating with Band A Condensing Boiler";
			// 
			// A2_Status
			// 
			
			A2_Status.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			A2_Status.AutoSize = true;
			A2_Status.ForeColor = System.Drawing.Color.Gray;
			A2_Status.Location = new System.Drawing.Point(433, 158);
			A2_Status.Name = "A2_Status";
			A2_Status.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			A2_Status.Size = new System.Drawing.Size(76, 19);
			A2_Status.TabIndex = 368;
			A2_Status.Text = "Not Applicable";
			// 
			// Q2_Measure
			// 
			
			Q2_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Q2_Measure.AutoSize = true;
			Q2_Measure.ForeColor = System.Drawing.Color.Gray;
			Q2_Measure.Location = new System.Drawing.Point(51, 906);
			Q2_Measure.Name = "Q2_Measure";
			Q2_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			Q2_Measure.Size = new System.Drawing.Size(213, 19);
			Q2_Measure.TabIndex = 369;
			Q2_Measure.Text = "External insulation with cavity wall insulation";
			// 
			// J2_Measure
			// 
			
			J2_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			J2_Measure.AutoSize = true;
			J2_Measure.ForeColor = System.Drawing.Color.Gray;
			J2_Measure.Location = new System.Drawing.Point(51, 932);
			J2_Measure.Name = "J2_Measure";
			J2_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			J2_Measure.Size = new System.Drawing.Size(180, 19);
			J2_Measure.TabIndex = 370;
			J2_Measure.Text = "Replace Heating with Biomass Boiler";
			// 
			// Z1_Measure
			// 
			
			Z1_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Z1_Measure.AutoSize = true;
			Z1_Measure.ForeColor = System.Drawing.Color.Gray;
			Z1_Measure.Location = new System.Drawing.Point(51, 958);
			Z1_Measure.Name = "Z1_Measure";
			Z1_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			Z1_Measure.Size = new System.Drawing.Size(331, 19);
			Z1_Measure.TabIndex = 371;
			Z1_Measure.Text = "Replace Heating with Air or ground source heat pump (with radiators)";
			// 
			// Z2_Measure
			// 
			
			Z2_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Z2_Measure.AutoSize = true;
			Z2_Measure.ForeColor = System.Drawing.Color.Gray;
			Z2_Measure.Location = new System.Drawing.Point(51, 984);
			Z2_Measure.Name = "Z2_Measure";
			Z2_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			Z2_Measure.Size = new System.Drawing.Size(376, 19);
			Z2_Measure.TabIndex = 372;
			Z2_Measure.Text = "Replace Heating with Air or ground source heat pump (with underfloor heating)";
			// 
			// X_Measure
			// 
			
			X_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			X_Measure.AutoSize = true;
			X_Measure.ForeColor = System.Drawing.Color.Gray;
			X_Measure.Location = new System.Drawing.Point(51, 808);
			X_Measure.Name = "X_Measure";
			X_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			X_Measure.Size = new System.Drawing.Size(160, 19);
			X_Measure.TabIndex = 374;
			X_Measure.Text = "High performance external doors";
			// 
			// X_Cancelled
			// 
			X_Cancelled.BackColor = System.Drawing.Color.White;
			X_Cancelled.Location = new System.Drawing.Point(925, 808);
			X_Cancelled.Name = "X_Cancelled";
			X_Cancelled.ReadOnly = true;
			X_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			X_Cancelled.Size = new System.Drawing.Size(300, 20);
			X_Cancelled.TabIndex = 375;
			// 
			// Z3_Measure
			// 
			
			Z3_Measure.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Z3_Measure.AutoSize = true;
			Z3_Measure.ForeColor = System.Drawing.Color.Gray;
			Z3_Measure.Location = new System.Drawing.Point(51, 1010);
			Z3_Measure.Name = "Z3_Measure";
			Z3_Measure.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			Z3_Measure.Size = new System.Drawing.Size(163, 19);
			Z3_Measure.TabIndex = 373;
			Z3_Measure.Text = "Replace Heating with Micro CHP";
			// 
			// Z3_Selected
			// 
			
			Z3_Selected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			Z3_Selected.AutoSize = true;
			Z3_Selected.Location = new System.Drawing.Point(3, 1013);
			Z3_Selected.Name = "Z3_Selected";
			Z3_Selected.ReadOnly = true;
			Z3_Selected.Size = new System.Drawing.Size(15, 14);
			Z3_Selected.TabIndex = 365;
			Z3_Selected.UseVisualStyleBackColor = true;
			// 
			// label6
			// 
			
			label6.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left)));
			label6.AutoSize = true;
			label6.ForeColor = System.Drawing.Color.Firebrick;
			label6.Location = new System.Drawing.Point(24, 1013);
			label6.Name = "label6";
			label6.Size = new System.Drawing.Size(20, 13);
			label6.TabIndex = 361;
			label6.Text = "Z3";
			// 
			// Q2_Cancelled
			// 
			Q2_Cancelled.BackColor = System.Drawing.Color.White;
			Q2_Cancelled.Location = new System.Drawing.Point(925, 906);
			Q2_Cancelled.Name = "Q2_Cancelled";
			Q2_Cancelled.ReadOnly = true;
			Q2_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			Q2_Cancelled.Size = new System.Drawing.Size(300, 20);
			Q2_Cancelled.TabIndex = 376;
			// 
			// J2_Cancelled
			// 
			J2_Cancelled.BackColor = System.Drawing.Color.White;
			J2_Cancelled.Location = new System.Drawing.Point(925, 932);
			J2_Cancelled.Name = "J2_Cancelled";
			J2_Cancelled.ReadOnly = true;
			J2_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			J2_Cancelled.Size = new System.Drawing.Size(300, 20);
			J2_Cancelled.TabIndex = 377;
			// 
			// Z1_Cancelled
			// 
			Z1_Cancelled.BackColor = System.Drawing.Color.White;
			Z1_Cancelled.Location = new System.Drawing.Point(925, 958);
			Z1_Cancelled.Name = "Z1_Cancelled";
			Z1_Cancelled.ReadOnly = true;
			Z1_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			Z1_Cancelled.Size = new System.Drawing.Size(300, 20);
			Z1_Cancelled.TabIndex = 378;
			// 
			// Z2_Cancelled
			// 
			Z2_Cancelled.BackColor = System.Drawing.Color.White;
			Z2_Cancelled.Location = new System.Drawing.Point(925, 984);
			Z2_Cancelled.Name = "Z2_Cancelled";
			Z2_Cancelled.ReadOnly = true;
			Z2_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			Z2_Cancelled.Size = new System.Drawing.Size(300, 20);
			Z2_Cancelled.TabIndex = 379;
			// 
			// Z3_Cancelled
			// 
			Z3_Cancelled.BackColor = System.Drawing.Color.White;
			Z3_Cancelled.Location = new System.Drawing.Point(925, 1010);
			Z3_Cancelled.Name = "Z3_Cancelled";
			Z3_Cancelled.ReadOnly = true;
			Z3_Cancelled.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			Z3_Cancelled.Size = new System.Drawing.Size(300, 20);
			Z3_Cancelled.TabIndex = 380;
			// 
			// T2_Cancelled
			// 
			T2_Cancelled.BackColor = System.Drawing.Color.White;
        }

    }
}
