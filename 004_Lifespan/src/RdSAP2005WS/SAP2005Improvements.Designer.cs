namespace Lifespan.RdSAP2005WS {
    [System.Serializable()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://energydata.example/PPC/WebService/TransferData_Energy")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.450")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class SAP2005Improvements {
        
        private long propertyCodeField;
        
        private long energyCodeField;

        private int a_RecNumberField;
        
        private double a_SAPvalueField;
        
        private double a_EIvalueField;
        
        private int a_SAPratingField;
        
        private int a_EIratingField;
        
        private string a_SAPbandField;
        
        private string a_EIbandField;
        
        private int a_CostSavingField;
        
        private double a_SAPchangeField;
        
        private double a_EIchangeField;
        
        private bool a_SelectedField;
        
        private string a_StatusField;
        
        private string a_CancelledField;

        private int b_RecNumberField;

        private double b_SAPvalueField;

        private double b_EIvalueField;

        private int b_SAPratingField;

        private int b_EIratingField;

        private string b_SAPbandField;

        private string b_EIbandField;

        private int b_CostSavingField;

        private double b_SAPchangeField;

        private double b_EIchangeField;

        private bool b_SelectedField;

        private string b_StatusField;

        private string b_CancelledField;

        private int c_RecNumberField;

        private double c_SAPvalueField;

        private double c_EIvalueField;

        private int c_SAPratingField;

        private int c_EIratingField;

        private string c_SAPbandField;

        private string c_EIbandField;

        private int c_CostSavingField;

        private double c_SAPchangeField;

        private double c_EIchangeField;

        private bool c_SelectedField;

        private string c_StatusField;

        private string c_CancelledField;

        private int d_RecNumberField;

        private double d_SAPvalueField;

        private double d_EIvalueField;

        private int d_SAPratingField;

        private int d_EIratingField;

        private string d_SAPbandField;

        private string d_EIbandField;

        private int d_CostSavingField;

        private double d_SAPchangeField;

        private double d_EIchangeField;

        private bool d_SelectedField;

        private string d_StatusField;

        private string d_CancelledField;

        private int e_RecNumberField;

        private double e_SAPvalueField;

        private double e_EIvalueField;

        private int e_SAPratingField;

        private int e_EIratingField;

        private string e_SAPbandField;

        private string e_EIbandField;

        private int e_CostSavingField;

        private double e_SAPchangeField;

        private double e_EIchangeField;

        private bool e_SelectedField;

        private string e_StatusField;

        private string e_CancelledField;

        private int f_RecNumberField;

        private double f_SAPvalueField;

        private double f_EIvalueField;

        private int f_SAPratingField;

        private int f_EIratingField;

        private string f_SAPbandField;

        private string f_EIbandField;

        private int f_CostSavingField;

        private double f_SAPchangeField;

        private double f_EIchangeField;

        private bool f_SelectedField;

        private string f_StatusField;

        private string f_CancelledField;

        private int g_RecNumberField;

        private double g_SAPvalueField;

        private double g_EIvalueField;

        private int g_SAPratingField;

        private int g_EIratingField;

        private string g_SAPbandField;

        private string g_EIbandField;

        private int g_CostSavingField;

        private double g_SAPchangeField;

        private double g_EIchangeField;

        private bool g_SelectedField;

        private string g_StatusField;

        private string g_CancelledField;

        private int h_RecNumberField;

        private double h_SAPvalueField;

        private double h_EIvalueField;

        private int h_SAPratingField;

        private int h_EIratingField;

        private string h_SAPbandField;

        private string h_EIbandField;

        private int h_CostSavingField;

        private double h_SAPchangeField;

        private double h_EIchangeField;

        private bool h_SelectedField;

        private string h_StatusField;

        private string h_CancelledField;

        private int i_RecNumberField;

        private double i_SAPvalueField;

        private double i_EIvalueField;

        private int i_SAPratingField;

        private int i_EIratingField;

        private string i_SAPbandField;

        private string i_EIbandField;

        private int i_CostSavingField;

        private double i_SAPchangeField;

        private double i_EIchangeField;

        private bool i_SelectedField;

        private string i_StatusField;

        private string i_CancelledField;

        private int j_RecNumberField;

        private double j_SAPvalueField;

        private double j_EIvalueField;

        private int j_SAPratingField;

        private int j_EIratingField;

        private string j_SAPbandField;

        private string j_EIbandField;

        private int j_CostSavingField;

        private double j_SAPchangeField;

        private double j_EIchangeField;

        private bool j_SelectedField;

        private string j_StatusField;

        private string j_CancelledField;

        private int k_RecNumberField;

        private double k_SAPvalueField;

        private double k_EIvalueField;

        private int k_SAPratingField;

        private int k_EIratingField;

        private string k_SAPbandField;

        private string k_EIbandField;

        private int k_CostSavingField;

        private double k_SAPchangeField;

        private double k_EIchangeField;

        private bool k_SelectedField;

        private string k_StatusField;

        private string k_CancelledField;

        private int l_RecNumberField;

        private double l_SAPvalueField;

        private double l_EIvalueField;

        private int l_SAPratingField;

        private int l_EIratingField;

        private string l_SAPbandField;

        private string l_EIbandField;

        private int l_CostSavingField;

        private double l_SAPchangeField;

        private double l_EIchangeField;

        private bool l_SelectedField;

        private string l_StatusField;

        private string l_CancelledField;

        private int m_RecNumberField;

        private double m_SAPvalueField;

        private double m_EIvalueField;

        private int m_SAPratingField;

        private int m_EIratingField;

        private string m_SAPbandField;

        private string m_EIbandField;

        private int m_CostSavingField;

        private double m_SAPchangeField;

        private double m_EIchangeField;

        private bool m_SelectedField;

        private string m_StatusField;

        private string m_CancelledField;

        private int n_RecNumberField;

        private double n_SAPvalueField;

        private double n_EIvalueField;

        private int n_SAPratingField;

        private int n_EIratingField;

        private string n_SAPbandField;

        private string n_EIbandField;

        private int n_CostSavingField;

        private double n_SAPchangeField;

        private double n_EIchangeField;

        private bool n_SelectedField;

        private string n_StatusField;

        private string n_CancelledField;

        private int o_RecNumberField;

        private double o_SAPvalueField;

        private double o_EIvalueField;

        private int o_SAPratingField;

        private int o_EIratingField;

        private string o_SAPbandField;

        private string o_EIbandField;

        private int o_CostSavingField;

        private double o_SAPchangeField;

        private double o_EIchangeField;

        private bool o_SelectedField;

        private string o_StatusField;

        private string o_CancelledField;

        private int p_RecNumberField;

        private double p_SAPvalueField;

        private double p_EIvalueField;

        private int p_SAPratingField;

        private int p_EIratingField;

        private string p_SAPbandField;

        private string p_EIbandField;

        private int p_CostSavingField;

        private double p_SAPchangeField;

        private double p_EIchangeField;

        private bool p_SelectedField;

        private string p_StatusField;

        private string p_CancelledField;

        private int q_RecNumberField;

        private double q_SAPvalueField;

        private double q_EIvalueField;

        private int q_SAPratingField;

        private int q_EIratingField;

        private string q_SAPbandField;

        private string q_EIbandField;

        private int q_CostSavingField;

        private double q_SAPchangeField;

        private double q_EIchangeField;

        private bool q_SelectedField;

        private string q_StatusField;

        private string q_CancelledField;

        private int r_RecNumberField;

        private double r_SAPvalueField;

        private double r_EIvalueField;

        private int r_SAPratingField;

        private int r_EIratingField;

        private string r_SAPbandField;

        private string r_EIbandField;

        private int r_CostSavingField;

        private double r_SAPchangeField;

        private double r_EIchangeField;

        private bool r_SelectedField;

        private string r_StatusField;

        private string r_CancelledField;

        private int s_RecNumberField;

        private double s_SAPvalueField;

        private double s_EIvalueField;

        private int s_SAPratingField;

        private int s_EIratingField;

        private string s_SAPbandField;

        private string s_EIbandField;

        private int s_CostSavingField;

        private double s_SAPchangeField;

        private double s_EIchangeField;

        private bool s_SelectedField;

        private string s_StatusField;

        private string s_CancelledField;

        private int t_RecNumberField;

        private double t_SAPvalueField;

        private double t_EIvalueField;

        private int t_SAPratingField;

        private int t_EIratingField;

        private string t_SAPbandField;

        private string t_EIbandField;

        private int t_CostSavingField;

        private double t_SAPchangeField;

        private double t_EIchangeField;

        private bool t_SelectedField;

        private string t_StatusField;

        private string t_CancelledField;

        private int u_RecNumberField;

        private double u_SAPvalueField;

        private double u_EIvalueField;

        private int u_SAPratingField;

        private int u_EIratingField;

        private string u_SAPbandField;

        private string u_EIbandField;

        private int u_CostSavingField;

        private double u_SAPchangeField;

        private double u_EIchangeField;

        private bool u_SelectedField;

        private string u_StatusField;

        private string u_CancelledField;

        private int v_RecNumberField;

        private double v_SAPvalueField;

        private double v_EIvalueField;

        private int v_SAPratingField;

        private int v_EIratingField;

        private string v_SAPbandField;

        private string v_EIbandField;

        private int v_CostSavingField;

        private double v_SAPchangeField;

        private double v_EIchangeField;

        private bool v_SelectedField;

        private string v_StatusField;
        
        private string v_CancelledField;
        
        private string a_AffectsField;
        
        private string b_AffectsField;
        
        private string q_AffectsField;
        
        private int current_SAPratingField;
        
        private string current_SAPbandField;
        
        private int current_EIratingField;
        
        private string current_EIbandField;
        
        private int potential_SAPratingField;
        
        private string potential_SAPbandField;
        
        private int potential_EIratingField;
        
        private string potential_EIbandField;
        
        private int enhanced_SAPratingField;
        
        private string enhanced_SAPbandField;
        
        private int enhanced_EIratingField;
        
        private string enhanced_EIbandField;

        private double current_SAPvalueField;

        private double potential_SAPvalueField;

        private double enhanced_SAPvalueField;

        private double current_EIvalueField;

        private double potential_EIvalueField;

        private double enhanced_EIvalueField;

        private double s_Potential_SAPvalueField;

        private int s_Potential_SAPratingField;

        private string s_Potential_SAPbandField;

        private double s_Potential_EIvalueField;

        private int s_Potential_EIratingField;

        private string s_Potential_EIbandField;

        public long PropertyCode {
            get {
                return this.propertyCodeField;
            }
            set {
                this.propertyCodeField = value;
            }
        }
        
        public long EnergyCode {
            get {
                return this.energyCodeField;
            }
            set {
                this.energyCodeField = value;
            }
        }

        public int A_RecNumber {
            get {
                return this.a_RecNumberField;
            }
            set {
                this.a_RecNumberField = value;
            }
        }
        
        public double A_SAPvalue {
            get {
                return this.a_SAPvalueField;
            }
            set {
                this.a_SAPvalueField = value;
            }
        }
        
        public double A_EIvalue {
            get {
                return this.a_EIvalueField;
            }
            set {
                this.a_EIvalueField = value;
            }
        }
        
        public int A_SAPrating {
            get {
                return this.a_SAPratingField;
            }
            set {
                this.a_SAPratingField = value;
            }
        }
        
        public int A_EIrating {
            get {
                return this.a_EIratingField;
            }
            set {
                this.a_EIratingField = value;
            }
        }
        
        public string A_SAPband {
            get {
                return this.a_SAPbandField;
            }
            set {
                this.a_SAPbandField = value;
            }
        }
        
        public string A_EIband {
            get {
                return this.a_EIbandField;
            }
            set {
                this.a_EIbandField = value;
            }
        }
        
        public int A_CostSaving {
            get {
                return this.a_CostSavingField;
            }
            set {
                this.a_CostSavingField = value;
            }
        }
        
        public double A_SAPchange {
            get {
                return this.a_SAPchangeField;
            }
            set {
                this.a_SAPchangeField = value;
            }
        }
        
        public double A_EIchange {
            get {
                return this.a_EIchangeField;
            }
            set {
                this.a_EIchangeField = value;
            }
        }
        
        public bool A_Selected {
            get {
                return this.a_SelectedField;
            }
            set {
                this.a_SelectedField = value;
            }
        }
        
        public string A_Status {
            get {
                return this.a_StatusField;
            }
            set {
                this.a_StatusField = value;
            }
        }
        
        public string A_Cancelled {
            get {
                return this.a_CancelledField;
            }
            set {
                this.a_CancelledField = value;
            }
        }

        public int B_RecNumber {
            get {
                return this.b_RecNumberField;
            }
            set {
                this.b_RecNumberField = value;
            }
        }

        public double B_SAPvalue {
            get {
                return this.b_SAPvalueField;
            }
            set {
                this.b_SAPvalueField = value;
            }
        }

        public double B_EIvalue {
            get {
                return this.b_EIvalueField;
            }
            set {
                this.b_EIvalueField = value;
            }
        }

        public int B_SAPrating {
            get {
                return this.b_SAPratingField;
            }
            set {
                this.b_SAPratingField = value;
            }
        }

        public int B_EIrating {
            get {
                return this.b_EIratingField;
            }
            set {
                this.b_EIratingField = value;
            }
        }

        public string B_SAPband {
            get {
                return this.b_SAPbandField;
            }
            set {
                this.b_SAPbandField = value;
            }
        }

        public string B_EIband {
            get {
                return this.b_EIbandField;
            }
            set {
                this.b_EIbandField = value;
            }
        }

        public int B_CostSaving {
            get {
                return this.b_CostSavingField;
            }
            set {
                this.b_CostSavingField = value;
            }
        }

        public double B_SAPchange {
            get {
                return this.b_SAPchangeField;
            }
            set {
                this.b_SAPchangeField = value;
            }
        }

        public double B_EIchange {
            get {
                return this.b_EIchangeField;
            }
            set {
                this.b_EIchangeField = value;
            }
        }

        public bool B_Selected {
            get {
                return this.b_SelectedField;
            }
            set {
                this.b_SelectedField = value;
            }
        }

        public string B_Status {
            get {
                return this.b_StatusField;
            }
            set {
                this.b_StatusField = value;
            }
        }

        public string B_Cancelled {
            get {
                return this.b_CancelledField;
            }
            set {
                this.b_CancelledField = value;
            }
        }

        public int C_RecNumber {
            get {
                return this.c_RecNumberField;
            }
            set {
                this.c_RecNumberField = value;
            }
        }

        public double C_SAPvalue {
            get {
                return this.c_SAPvalueField;
            }
            set {
                this.c_SAPvalueField = value;
            }
        }

        public double C_EIvalue {
            get {
                return this.c_EIvalueField;
            }
            set {
                this.c_EIvalueField = value;
            }
        }

        public int C_SAPrating {
            get {
                return this.c_SAPratingField;
            }
            set {
                this.c_SAPratingField = value;
            }
        }

        public int C_EIrating {
            get {
                return this.c_EIratingField;
            }
            set {
                this.c_EIratingField = value;
            }
        }

        public string C_SAPband {
            get {
                return this.c_SAPbandField;
            }
            set {
                this.c_SAPbandField = value;
            }
        }

        public string C_EIband {
            get {
                return this.c_EIbandField;
            }
            set {
                this.c_EIbandField = value;
            }
        }

        public int C_CostSaving {
            get {
                return this.c_CostSavingField;
            }
            set {
                this.c_CostSavingField = value;
            }
        }

        public double C_SAPchange {
            get {
                return this.c_SAPchangeField;
            }
            set {
                this.c_SAPchangeField = value;
            }
        }

        public double C_EIchange {
            get {
                return this.c_EIchangeField;
            }
            set {
                this.c_EIchangeField = value;
            }
        }

        public bool C_Selected {
            get {
                return this.c_SelectedField;
            }
            set {
                this.c_SelectedField = value;
            }
        }

        public string C_Status {
            get {
                return this.c_StatusField;
            }
            set {
                this.c_StatusField = value;
            }
        }

        public string C_Cancelled {
            get {
                return this.c_CancelledField;
            }
            set {
                this.c_CancelledField = value;
            }
        }

        public int D_RecNumber {
            get {
                return this.d_RecNumberField;
            }
            set {
                this.d_RecNumberField = value;
            }
        }

        public double D_SAPvalue {
            get {
                return this.d_SAPvalueField;
            }
            set {
                this.d_SAPvalueField = value;
            }
        }

        public double D_EIvalue {
            get {
                return this.d_EIvalueField;
            }
            set {
                this.d_EIvalueField = value;
            }
        }

        public int D_SAPrating {
            get {
                return this.d_SAPratingField;
            }
            set {
                this.d_SAPratingField = value;
            }
        }

        public int D_EIrating {
            get {
                return this.d_EIratingField;
            }
            set {
                this.d_EIratingField = value;
            }
        }

        public string D_SAPband {
            get {
                return this.d_SAPbandField;
            }
            set {
                this.d_SAPbandField = value;
            }
        }

        public string D_EIband {
            get {
                return this.d_EIbandField;
            }
            set {
                this.d_EIbandField = value;
            }
        }

        public int D_CostSaving {
            get {
                return this.d_CostSavingField;
            }
            set {
                this.d_CostSavingField = value;
            }
        }

        public double D_SAPchange {
            get {
                return this.d_SAPchangeField;
            }
            set {
                this.d_SAPchangeField = value;
            }
        }

        public double D_EIchange {
            get {
                return this.d_EIchangeField;
            }
            set {
                this.d_EIchangeField = value;
            }
        }

        public bool D_Selected {
            get {
                return this.d_SelectedField;
            }
            set {
                this.d_SelectedField = value;
            }
        }

        public string D_Status {
            get {
                return this.d_StatusField;
            }
            set {
                this.d_StatusField = value;
            }
        }

        public string D_Cancelled {
            get {
                return this.d_CancelledField;
            }
            set {
                this.d_CancelledField = value;
            }
        }

        public int E_RecNumber {
            get {
                return this.e_RecNumberField;
            }
            set {
                this.e_RecNumberField = value;
            }
        }

        public double E_SAPvalue {
            get {
                return this.e_SAPvalueField;
            }
            set {
                this.e_SAPvalueField = value;
            }
        }

        public double E_EIvalue {
            get {
                return this.e_EIvalueField;
            }
            set {
                this.e_EIvalueField = value;
            }
        }

        public int E_SAPrating {
            get {
                return this.e_SAPratingField;
            }
            set {
                this.e_SAPratingField = value;
            }
        }

        public int E_EIrating {
            get {
                return this.e_EIratingField;
            }
            set {
                this.e_EIratingField = value;
            }
        }

        public string E_SAPband {
            get {
                return this.e_SAPbandField;
            }
            set {
                this.e_SAPbandField = value;
            }
        }

        public string E_EIband {
            get {
                return this.e_EIbandField;
            }
            set {
                this.e_EIbandField = value;
            }
        }

        public int E_CostSaving {
            get {
                return this.e_CostSavingField;
            }
            set {
                this.e_CostSavingField = value;
            }
        }

        public double E_SAPchange {
            get {
                return this.e_SAPchangeField;
            }
            set {
                this.e_SAPchangeField = value;
            }
        }

        public double E_EIchange {
            get {
                return this.e_EIchangeField;
            }
            set {
                this.e_EIchangeField = value;
            }
        }

        public bool E_Selected {
            get {
                return this.e_SelectedField;
            }
            set {
                this.e_SelectedField = value;
            }
        }

        public string E_Status {
            get {
                return this.e_StatusField;
            }
            set {
                this.e_StatusField = value;
            }
        }

        public string E_Cancelled {
            get {
                return this.e_CancelledField;
            }
            set {
                this.e_CancelledField = value;
            }
        }

        public int F_RecNumber {
            get {
                return this.f_RecNumberField;
            }
            set {
                this.f_RecNumberField = value;
            }
        }

        public double F_SAPvalue {
            get {
                return this.f_SAPvalueField;
            }
            set {
                this.f_SAPvalueField = value;
            }
        }

        public double F_EIvalue {
            get {
                return this.f_EIvalueField;
            }
            set {
                this.f_EIvalueField = value;
            }
        }

        public int F_SAPrating {
            get {
                return this.f_SAPratingField;
            }
            set {
                this.f_SAPratingField = value;
            }
        }

        public int F_EIrating {
            get {
                return this.f_EIratingField;
            }
            set {
                this.f_EIratingField = value;
            }
        }

        public string F_SAPband {
            get {
                return this.f_SAPbandField;
            }
            set {
                this.f_SAPbandField = value;
            }
        }

        public string F_EIband {
            get {
                return this.f_EIbandField;
            }
            set {
                this.f_EIbandField = value;
            }
        }

        public int F_CostSaving {
            get {
                return this.f_CostSavingField;
            }
            set {
                this.f_CostSavingField = value;
            }
        }

        public double F_SAPchange {
            get {
                return this.f_SAPchangeField;
            }
            set {
                this.f_SAPchangeField = value;
            }
        }

        public double F_EIchange {
            get {
                return this.f_EIchangeField;
            }
            set {
                this.f_EIchangeField = value;
            }
        }

        public bool F_Selected {
            get {
                return this.f_SelectedField;
            }
            set {
                this.f_SelectedField = value;
            }
        }

        public string F_Status {
            get {
                return this.f_StatusField;
            }
            set {
                this.f_StatusField = value;
            }
        }

        public string F_Cancelled {
            get {
                return this.f_CancelledField;
            }
            set {
                this.f_CancelledField = value;
            }
        }

        public int G_RecNumber {
            get {
                return this.g_RecNumberField;
            }
            set {
                this.g_RecNumberField = value;
            }
        }

        public double G_SAPvalue {
            get {
                return this.g_SAPvalueField;
            }
            set {
                this.g_SAPvalueField = value;
            }
        }

        public double G_EIvalue {
            get {
                return this.g_EIvalueField;
            }
            set {
                this.g_EIvalueField = value;
            }
        }

        public int G_SAPrating {
            get {
                return this.g_SAPratingField;
            }
            set {
                this.g_SAPratingField = value;
            }
        }

        public int G_EIrating {
            get {
                return this.g_EIratingField;
            }
            set {
                this.g_EIratingField = value;
            }
        }

        public string G_SAPband {
            get {
                return this.g_SAPbandField;
            }
            set {
                this.g_SAPbandField = value;
            }
        }

        public string G_EIband {
            get {
                return this.g_EIbandField;
            }
            set {
                this.g_EIbandField = value;
            }
        }

        public int G_CostSaving {
            get {
                return this.g_CostSavingField;
            }
            set {
                this.g_CostSavingField = value;
            }
        }

        public double G_SAPchange {
            get {
                return this.g_SAPchangeField;
            }
            set {
                this.g_SAPchangeField = value;
            }
        }

        public double G_EIchange {
            get {
                return this.g_EIchangeField;
            }
            set {
                this.g_EIchangeField = value;
            }
        }

        public bool G_Selected {
            get {
                return this.g_SelectedField;
            }
            set {
                this.g_SelectedField = value;
            }
        }

        public string G_Status {
            get {
                return this.g_StatusField;
            }
            set {
                this.g_StatusField = value;
            }
        }

        public string G_Cancelled {
            get {
                return this.g_CancelledField;
            }
            set {
                this.g_CancelledField = value;
            }
        }

        public int H_RecNumber {
            get {
                return this.h_RecNumberField;
            }
            set {
                this.h_RecNumberField = value;
            }
        }

        public double H_SAPvalue {
            get {
                return this.h_SAPvalueField;
            }
            set {
                this.h_SAPvalueField = value;
            }
        }

        public double H_EIvalue {
            get {
                return this.h_EIvalueField;
            }
            set {
                this.h_EIvalueField = value;
            }
        }

        public int H_SAPrating {
            get {
                return this.h_SAPratingField;
            }
            set {
                this.h_SAPratingField = value;
            }
        }

        public int H_EIrating {
            get {
                return this.h_EIratingField;
            }
            set {
                this.h_EIratingField = value;
            }
        }

        public string H_SAPband {
            get {
                return this.h_SAPbandField;
            }
            set {
                this.h_SAPbandField = value;
            }
        }

        public string H_EIband {
            get {
                return this.h_EIbandField;
            }
            set {
                this.h_EIbandField = value;
            }
        }

        public int H_CostSaving {
            get {
                return this.h_CostSavingField;
            }
            set {
                this.h_CostSavingField = value;
            }
        }

        public double H_SAPchange {
            get {
                return this.h_SAPchangeField;
            }
            set {
                this.h_SAPchangeField = value;
            }
        }

        public double H_EIchange {
            get {
                return this.h_EIchangeField;
            }
            set {
                this.h_EIchangeField = value;
            }
        }

        public bool H_Selected {
            get {
                return this.h_SelectedField;
            }
            set {
                this.h_SelectedField = value;
            }
        }

        public string H_Status {
            get {
                return this.h_StatusField;
            }
            set {
                this.h_StatusField = value;
            }
        }

        public string H_Cancelled {
            get {
                return this.h_CancelledField;
            }
            set {
                this.h_CancelledField = value;
            }
        }

        public int I_RecNumber {
            get {
                return this.i_RecNumberField;
            }
            set {
                this.i_RecNumberField = value;
            }
        }

        public double I_SAPvalue {
            get {
                return this.i_SAPvalueField;
            }
            set {
                this.i_SAPvalueField = value;
            }
        }

        public double I_EIvalue {
            get {
                return this.i_EIvalueField;
            }
            set {
                this.i_EIvalueField = value;
            }
        }

        public int I_SAPrating {
            get {
                return this.i_SAPratingField;
            }
            set {
                this.i_SAPratingField = value;
            }
        }

        public int I_EIrating {
            get {
                return this.i_EIratingField;
            }
            set {
                this.i_EIratingField = value;
            }
        }

        public string I_SAPband {
            get {
                return this.i_SAPbandField;
            }
            set {
                this.i_SAPbandField = value;
            }
        }

        public string I_EIband {
            get {
                return this.i_EIbandField;
            }
            set {
                this.i_EIbandField = value;
            }
        }

        public int I_CostSaving {
            get {
                return this.i_CostSavingField;
            }
            set {
                this.i_CostSavingField = value;
            }
        }

        public double I_SAPchange {
            get {
                return this.i_SAPchangeField;
            }
            set {
                this.i_SAPchangeField = value;
            }
        }

        public double I_EIchange {
            get {
                return this.i_EIchangeField;
            }
            set {
                this.i_EIchangeField = value;
            }
        }

        public bool I_Selected {
            get {
                return this.i_SelectedField;
            }
            set {
                this.i_SelectedField = value;
            }
        }

        public string I_Status {
            get {
                return this.i_StatusField;
            }
            set {
                this.i_StatusField = value;
            }
        }

        public string I_Cancelled {
            get {
                return this.i_CancelledField;
            }
            set {
                this.i_CancelledField = value;
            }
        }

        public int J_RecNumber {
            get {
                return this.j_RecNumberField;
            }
            set {
                this.j_RecNumberField = value;
            }
        }

        public double J_SAPvalue {
            get {
                return this.j_SAPvalueField;
            }
            set {
                this.j_SAPvalueField = value;
            }
        }

        public double J_EIvalue {
            get {
                return this.j_EIvalueField;
            }
            set {
                this.j_EIvalueField = value;
            }
        }

        public int J_SAPrating {
            get {
                return this.j_SAPratingField;
            }
            set {
                this.j_SAPratingField = value;
            }
        }

        public int J_EIrating {
            get {
                return this.j_EIratingField;
            }
            set {
                this.j_EIratingField = value;
            }
        }

        public string J_SAPband {
            get {
                return this.j_SAPbandField;
            }
            set {
                this.j_SAPbandField = value;
            }
        }

        public string J_EIband {
            get {
                return this.j_EIbandField;
            }
            set {
                this.j_EIbandField = value;
            }
        }

        public int J_CostSaving {
            get {
                return this.j_CostSavingField;
            }
            set {
                this.j_CostSavingField = value;
            }
        }

        public double J_SAPchange {
            get {
                return this.j_SAPchangeField;
            }
            set {
                this.j_SAPchangeField = value;
            }
        }

        public double J_EIchange {
            get {
                return this.j_EIchangeField;
            }
            set {
                this.j_EIchangeField = value;
            }
        }

        public bool J_Selected {
            get {
                return this.j_SelectedField;
            }
            set {
                this.j_SelectedField = value;
            }
        }

        public string J_Status {
            get {
                return this.j_StatusField;
            }
            set {
                this.j_StatusField = value;
            }
        }

        public string J_Cancelled {
            get {
                return this.j_CancelledField;
            }
            set {
                this.j_CancelledField = value;
            }
        }

        public int K_RecNumber {
            get {
                return this.k_RecNumberField;
            }
            set {
                this.k_RecNumberField = value;
            }
        }

        public double K_SAPvalue {
            get {
                return this.k_SAPvalueField;
            }
            set {
                this.k_SAPvalueField = value;
            }
        }

        public double K_EIvalue {
            get {
                return this.k_EIvalueField;
            }
            set {
                this.k_EIvalueField = value;
            }
        }

        public int K_SAPrating {
            get {
                return this.k_SAPratingField;
            }
            set {
                this.k_SAPratingField = value;
            }
        }

        public int K_EIrating {
            get {
                return this.k_EIratingField;
            }
            set {
                this.k_EIratingField = value;
            }
        }

        public string K_SAPband {
            get {
                return this.k_SAPbandField;
            }
            set {
                this.k_SAPbandField = value;
            }
        }

        public string K_EIband {
            get {
                return this.k_EIbandField;
            }
            set {
                this.k_EIbandField = value;
            }
        }

        public int K_CostSaving {
            get {
                return this.k_CostSavingField;
            }
            set {
                this.k_CostSavingField = value;
            }
        }

        public double K_SAPchange {
            get {
                return this.k_SAPchangeField;
            }
            set {
                this.k_SAPchangeField = value;
            }
        }

        public double K_EIchange {
            get {
                return this.k_EIchangeField;
            }
            set {
                this.k_EIchangeField = value;
            }
        }

        public bool K_Selected {
            get {
                return this.k_SelectedField;
            }
            set {
                this.k_SelectedField = value;
            }
        }

        public string K_Status {
            get {
                return this.k_StatusField;
            }
            set {
                this.k_StatusField = value;
            }
        }

        public string K_Cancelled {
            get {
                return this.k_CancelledField;
            }
            set {
                this.k_CancelledField = value;
            }
        }

        public int L_RecNumber {
            get {
                return this.l_RecNumberField;
            }
            set {
                this.l_RecNumberField = value;
            }
        }

        public double L_SAPvalue {
            get {
                return this.l_SAPvalueField;
            }
            set {
                this.l_SAPvalueField = value;
            }
        }

        public double L_EIvalue {
            get {
                return this.l_EIvalueField;
            }
            set {
                this.l_EIvalueField = value;
            }
        }

        public int L_SAPrating {
            get {
                return this.l_SAPratingField;
            }
            set {
                this.l_SAPratingField = value;
            }
        }

        public int L_EIrating {
            get {
                return this.l_EIratingField;
            }
            set {
                this.l_EIratingField = value;
            }
        }

        public string L_SAPband {
            get {
                return this.l_SAPbandField;
            }
            set {
                this.l_SAPbandField = value;
            }
        }

        public string L_EIband {
            get {
                return this.l_EIbandField;
            }
            set {
                this.l_EIbandField = value;
            }
        }

        public int L_CostSaving {
            get {
                return this.l_CostSavingField;
            }
            set {
                this.l_CostSavingField = value;
            }
        }

        public double L_SAPchange {
            get {
                return this.l_SAPchangeField;
            }
            set {
                this.l_SAPchangeField = value;
            }
        }

        public double L_EIchange {
            get {
                return this.l_EIchangeField;
            }
            set {
                this.l_EIchangeField = value;
            }
        }

        public bool L_Selected {
            get {
                return this.l_SelectedField;
            }
            set {
                this.l_SelectedField = value;
            }
        }

        public string L_Status {
            get {
                return this.l_StatusField;
            }
            set {
                this.l_StatusField = value;
            }
        }

        public string L_Cancelled {
            get {
                return this.l_CancelledField;
            }
            set {
                this.l_CancelledField = value;
            }
        }

        public int M_RecNumber {
            get {
                return this.m_RecNumberField;
            }
            set {
                this.m_RecNumberField = value;
            }
        }

        public double M_SAPvalue {
            get {
                return this.m_SAPvalueField;
            }
            set {
                this.m_SAPvalueField = value;
            }
        }

        public double M_EIvalue {
            get {
                return this.m_EIvalueField;
            }
            set {
                this.m_EIvalueField = value;
            }
        }

        public int M_SAPrating {
            get {
                return this.m_SAPratingField;
            }
            set {
                this.m_SAPratingField = value;
            }
        }

        public int M_EIrating {
            get {
                return this.m_EIratingField;
            }
            set {
                this.m_EIratingField = value;
            }
        }

        public string M_SAPband {
            get {
                return this.m_SAPbandField;
            }
            set {
                this.m_SAPbandField = value;
            }
        }

        public string M_EIband {
            get {
                return this.m_EIbandField;
            }
            set {
                this.m_EIbandField = value;
            }
        }

        public int M_CostSaving {
            get {
                return this.m_CostSavingField;
            }
            set {
                this.m_CostSavingField = value;
            }
        }

        public double M_SAPchange {
            get {
                return this.m_SAPchangeField;
            }
            set {
                this.m_SAPchangeField = value;
            }
        }

        public double M_EIchange {
            get {
                return this.m_EIchangeField;
            }
            set {
                this.m_EIchangeField = value;
            }
        }

        public bool M_Selected {
            get {
                return this.m_SelectedField;
            }
            set {
                this.m_SelectedField = value;
            }
        }

        public string M_Status {
            get {
                return this.m_StatusField;
            }
            set {
                this.m_StatusField = value;
            }
        }

        public string M_Cancelled {
            get {
                return this.m_CancelledField;
            }
            set {
                this.m_CancelledField = value;
            }
        }

        public int N_RecNumber {
            get {
                return this.n_RecNumberField;
            }
            set {
                this.n_RecNumberField = value;
            }
        }

        public double N_SAPvalue {
            get {
                return this.n_SAPvalueField;
            }
            set {
                this.n_SAPvalueField = value;
            }
        }

        public double N_EIvalue {
            get {
                return this.n_EIvalueField;
            }
            set {
                this.n_EIvalueField = value;
            }
        }

        public int N_SAPrating {
            get {
                return this.n_SAPratingField;
            }
            set {
                this.n_SAPratingField = value;
            }
        }

        public int N_EIrating {
            get {
                return this.n_EIratingField;
            }
            set {
                this.n_EIratingField = value;
            }
        }

        public string N_SAPband {
            get {
                return this.n_SAPbandField;
            }
            set {
                this.n_SAPbandField = value;
            }
        }

        public string N_EIband {
            get {
                return this.n_EIbandField;
            }
            set {
                this.n_EIbandField = value;
            }
        }

        public int N_CostSaving {
            get {
                return this.n_CostSavingField;
            }
            set {
                this.n_CostSavingField = value;
            }
        }

        public double N_SAPchange {
            get {
                return this.n_SAPchangeField;
            }
            set {
                this.n_SAPchangeField = value;
            }
        }

        public double N_EIchange {
            get {
                return this.n_EIchangeField;
            }
            set {
                this.n_EIchangeField = value;
            }
        }

        public bool N_Selected {
            get {
                return this.n_SelectedField;
            }
            set {
                this.n_SelectedField = value;
            }
        }

        public string N_Status {
            get {
                return this.n_StatusField;
            }
            set {
                this.n_StatusField = value;
            }
        }

        public string N_Cancelled {
            get {
                return this.n_CancelledField;
            }
            set {
                this.n_CancelledField = value;
            }
        }

        public int O_RecNumber {
            get {
                return this.o_RecNumberField;
            }
            set {
                this.o_RecNumberField = value;
            }
        }

        public double O_SAPvalue {
            get {
                return this.o_SAPvalueField;
            }
            set {
                this.o_SAPvalueField = value;
            }
        }

        public double O_EIvalue {
            get {
                return this.o_EIvalueField;
            }
            set {
                this.o_EIvalueField = value;
            }
        }

        public int O_SAPrating {
            get {
                return this.o_SAPratingField;
            }
            set {
                this.o_SAPratingField = value;
            }
        }

        public int O_EIrating {
            get {
                return this.o_EIratingField;
            }
            set {
                this.o_EIratingField = value;
            }
        }

        public string O_SAPband {
            get {
                return this.o_SAPbandField;
            }
            set {
                this.o_SAPbandField = value;
            }
        }

        public string O_EIband {
            get {
                return this.o_EIbandField;
            }
            set {
                this.o_EIbandField = value;
            }
        }

        public int O_CostSaving {
            get {
                return this.o_CostSavingField;
            }
            set {
                this.o_CostSavingField = value;
            }
        }

        public double O_SAPchange {
            get {
                return this.o_SAPchangeField;
            }
            set {
                this.o_SAPchangeField = value;
            }
        }

        public double O_EIchange {
            get {
                return this.o_EIchangeField;
            }
            set {
                this.o_EIchangeField = value;
            }
        }

        public bool O_Selected {
            get {
                return this.o_SelectedField;
            }
            set {
                this.o_SelectedField = value;
            }
        }

        public string O_Status {
            get {
                return this.o_StatusField;
            }
            set {
                this.o_StatusField = value;
            }
        }

        public string O_Cancelled {
            get {
                return this.o_CancelledField;
            }
            set {
                this.o_CancelledField = value;
            }
        }

        public int P_RecNumber {
            get {
                return this.p_RecNumberField;
            }
            set {
                this.p_RecNumberField = value;
            }
        }

        public double P_SAPvalue {
            get {
                return this.p_SAPvalueField;
            }
            set {
                this.p_SAPvalueField = value;
            }
        }

        public double P_EIvalue {
            get {
                return this.p_EIvalueField;
            }
            set {
                this.p_EIvalueField = value;
            }
        }

        public int P_SAPrating {
            get {
                return this.p_SAPratingField;
            }
            set {
                this.p_SAPratingField = value;
            }
        }

        public int P_EIrating {
            get {
                return this.p_EIratingField;
            }
            set {
                this.p_EIratingField = value;
            }
        }

        public string P_SAPband {
            get {
                return this.p_SAPbandField;
            }
            set {
                this.p_SAPbandField = value;
            }
        }

        public string P_EIband {
            get {
                return this.p_EIbandField;
            }
            set {
                this.p_EIbandField = value;
            }
        }

        public int P_CostSaving {
            get {
                return this.p_CostSavingField;
            }
            set {
                this.p_CostSavingField = value;
            }
        }

        public double P_SAPchange {
            get {
                return this.p_SAPchangeField;
            }
            set {
                this.p_SAPchangeField = value;
            }
        }

        public double P_EIchange {
            get {
                return this.p_EIchangeField;
            }
            set {
                this.p_EIchangeField = value;
            }
        }

        public bool P_Selected {
            get {
                return this.p_SelectedField;
            }
            set {
                this.p_SelectedField = value;
            }
        }

        public string P_Status {
            get {
                return this.p_StatusField;
            }
            set {
                this.p_StatusField = value;
            }
        }

        public string P_Cancelled {
            get {
                return this.p_CancelledField;
            }
            set {
                this.p_CancelledField = value;
            }
        }

        public int Q_RecNumber {
            get {
                return this.q_RecNumberField;
            }
            set {
                this.q_RecNumberField = value;
            }
        }

        public double Q_SAPvalue {
            get {
                return this.q_SAPvalueField;
            }
            set {
                this.q_SAPvalueField = value;
            }
        }

        public double Q_EIvalue {
            get {
                return this.q_EIvalueField;
            }
            set {
                this.q_EIvalueField = value;
            }
        }

        public int Q_SAPrating {
            get {
                return this.q_SAPratingField;
            }
            set {
                this.q_SAPratingField = value;
            }
        }

        public int Q_EIrating {
            get {
                return this.q_EIratingField;
            }
            set {
                this.q_EIratingField = value;
            }
        }

        public string Q_SAPband {
            get {
                return this.q_SAPbandField;
            }
            set {
                this.q_SAPbandField = value;
            }
        }

        public string Q_EIband {
            get {
                return this.q_EIbandField;
            }
            set {
                this.q_EIbandField = value;
            }
        }

        public int Q_CostSaving {
            get {
                return this.q_CostSavingField;
            }
            set {
                this.q_CostSavingField = value;
            }
        }

        public double Q_SAPchange {
            get {
                return this.q_SAPchangeField;
            }
            set {
                this.q_SAPchangeField = value;
            }
        }

        public double Q_EIchange {
            get {
                return this.q_EIchangeField;
            }
            set {
                this.q_EIchangeField = value;
            }
        }

        public bool Q_Selected {
            get {
                return this.q_SelectedField;
            }
            set {
                this.q_SelectedField = value;
            }
        }

        public string Q_Status {
            get {
                return this.q_StatusField;
            }
            set {
                this.q_StatusField = value;
            }
        }

        public string Q_Cancelled {
            get {
                return this.q_CancelledField;
            }
            set {
                this.q_CancelledField = value;
            }
        }

        public int R_RecNumber {
            get {
                return this.r_RecNumberField;
            }
            set {
                this.r_RecNumberField = value;
            }
        }

        public double R_SAPvalue {
            get {
                return this.r_SAPvalueField;
            }
            set {
                this.r_SAPvalueField = value;
            }
        }

        public double R_EIvalue {
            get {
                return this.r_EIvalueField;
            }
            set {
                this.r_EIvalueField = value;
            }
        }

        public int R_SAPrating {
            get {
                return this.r_SAPratingField;
            }
            set {
                this.r_SAPratingField = value;
            }
        }

        public int R_EIrating {
            get {
                return this.r_EIratingField;
            }
            set {
                this.r_EIratingField = value;
            }
        }

        public string R_SAPband {
            get {
                return this.r_SAPbandField;
            }
            set {
                this.r_SAPbandField = value;
            }
        }

        public string R_EIband {
            get {
                return this.r_EIbandField;
            }
            set {
                this.r_EIbandField = value;
            }
        }

        public int R_CostSaving {
            get {
                return this.r_CostSavingField;
            }
            set {
                this.r_CostSavingField = value;
            }
        }

        public double R_SAPchange {
            get {
                return this.r_SAPchangeField;
            }
            set {
                this.r_SAPchangeField = value;
            }
        }

        public double R_EIchange {
            get {
                return this.r_EIchangeField;
            }
            set {
                this.r_EIchangeField = value;
            }
        }

        public bool R_Selected {
            get {
                return this.r_SelectedField;
            }
            set {
                this.r_SelectedField = value;
            }
        }

        public string R_Status {
            get {
                return this.r_StatusField;
            }
            set {
                this.r_StatusField = value;
            }
        }

        public string R_Cancelled {
            get {
                return this.r_CancelledField;
            }
            set {
                this.r_CancelledField = value;
            }
        }

        public int S_RecNumber {
            get {
                return this.s_RecNumberField;
            }
            set {
                this.s_RecNumberField = value;
            }
        }

        public double S_SAPvalue {
            get {
                return this.s_SAPvalueField;
            }
            set {
                this.s_SAPvalueField = value;
            }
        }

        public double S_EIvalue {
            get {
                return this.s_EIvalueField;
            }
            set {
                this.s_EIvalueField = value;
            }
        }

        public int S_SAPrating {
            get {
                return this.s_SAPratingField;
            }
            set {
                this.s_SAPratingField = value;
            }
        }

        public int S_EIrating {
            get {
                return this.s_EIratingField;
            }
            set {
                this.s_EIratingField = value;
            }
        }

        public string S_SAPband {
            get {
                return this.s_SAPbandField;
            }
            set {
                this.s_SAPbandField = value;
            }
        }

        public string S_EIband {
            get {
                return this.s_EIbandField;
            }
            set {
                this.s_EIbandField = value;
            }
        }

        public int S_CostSaving {
            get {
                return this.s_CostSavingField;
            }
            set {
                this.s_CostSavingField = value;
            }
        }

        public double S_SAPchange {
            get {
                return this.s_SAPchangeField;
            }
            set {
                this.s_SAPchangeField = value;
            }
        }

        public double S_EIchange {
            get {
                return this.s_EIchangeField;
            }
            set {
                this.s_EIchangeField = value;
            }
        }

        public bool S_Selected {
            get {
                return this.s_SelectedField;
            }
            set {
                this.s_SelectedField = value;
            }
        }

        public string S_Status {
            get {
                return this.s_StatusField;
            }
            set {
                this.s_StatusField = value;
            }
        }

        public string S_Cancelled {
            get {
                return this.s_CancelledField;
            }
            set {
                this.s_CancelledField = value;
            }
        }

        public int T_RecNumber {
            get {
                return this.t_RecNumberField;
            }
            set {
                this.t_RecNumberField = value;
            }
        }

        public double T_SAPvalue {
            get {
                return this.t_SAPvalueField;
            }
            set {
                this.t_SAPvalueField = value;
            }
        }

        public double T_EIvalue {
            get {
                return this.t_EIvalueField;
            }
            set {
                this.t_EIvalueField = value;
            }
        }

        public int T_SAPrating {
            get {
                return this.t_SAPratingField;
            }
            set {
                this.t_SAPratingField = value;
            }
        }

        public int T_EIrating {
            get {
                return this.t_EIratingField;
            }
            set {
                this.t_EIratingField = value;
            }
        }

        public string T_SAPband {
            get {
                return this.t_SAPbandField;
            }
            set {
                this.t_SAPbandField = value;
            }
        }

        public string T_EIband {
            get {
                return this.t_EIbandField;
            }
            set {
                this.t_EIbandField = value;
            }
        }

        public int T_CostSaving {
            get {
                return this.t_CostSavingField;
            }
            set {
                this.t_CostSavingField = value;
            }
        }

        public double T_SAPchange {
            get {
                return this.t_SAPchangeField;
            }
            set {
                this.t_SAPchangeField = value;
            }
        }

        public double T_EIchange {
            get {
                return this.t_EIchangeField;
            }
            set {
                this.t_EIchangeField = value;
            }
        }

        public bool T_Selected {
            get {
                return this.t_SelectedField;
            }
            set {
                this.t_SelectedField = value;
            }
        }

        public string T_Status {
            get {
                return this.t_StatusField;
            }
            set {
                this.t_StatusField = value;
            }
        }

        public string T_Cancelled {
            get {
                return this.t_CancelledField;
            }
            set {
                this.t_CancelledField = value;
            }
        }

        public int U_RecNumber {
            get {
                return this.u_RecNumberField;
            }
            set {
                this.u_RecNumberField = value;
            }
        }

        public double U_SAPvalue {
            get {
                return this.u_SAPvalueField;
            }
            set {
                this.u_SAPvalueField = value;
            }
        }

        public double U_EIvalue {
            get {
                return this.u_EIvalueField;
            }
            set {
                this.u_EIvalueField = value;
            }
        }

        public int U_SAPrating {
            get {
                return this.u_SAPratingField;
            }
            set {
                this.u_SAPratingField = value;
            }
        }

        public int U_EIrating {
            get {
                return this.u_EIratingField;
            }
            set {
                this.u_EIratingField = value;
            }
        }

        public string U_SAPband {
            get {
                return this.u_SAPbandField;
            }
            set {
                this.u_SAPbandField = value;
            }
        }

        public string U_EIband {
            get {
                return this.u_EIbandField;
            }
            set {
                this.u_EIbandField = value;
            }
        }

        public int U_CostSaving {
            get {
                return this.u_CostSavingField;
            }
            set {
                this.u_CostSavingField = value;
            }
        }

        public double U_SAPchange {
            get {
                return this.u_SAPchangeField;
            }
            set {
                this.u_SAPchangeField = value;
            }
        }

        public double U_EIchange {
            get {
                return this.u_EIchangeField;
            }
            set {
                this.u_EIchangeField = value;
            }
        }

        public bool U_Selected {
            get {
                return this.u_SelectedField;
            }
            set {
                this.u_SelectedField = value;
            }
        }

        public string U_Status {
            get {
                return this.u_StatusField;
            }
            set {
                this.u_StatusField = value;
            }
        }

        public string U_Cancelled {
            get {
                return this.u_CancelledField;
            }
            set {
                this.u_CancelledField = value;
            }
        }

        public int V_RecNumber {
            get {
                return this.v_RecNumberField;
            }
            set {
                this.v_RecNumberField = value;
            }
        }

        public double V_SAPvalue {
            get {
                return this.v_SAPvalueField;
            }
            set {
                this.v_SAPvalueField = value;
            }
        }

        public double V_EIvalue {
            get {
                return this.v_EIvalueField;
            }
            set {
                this.v_EIvalueField = value;
            }
        }

        public int V_SAPrating {
            get {
                return this.v_SAPratingField;
            }
            set {
                this.v_SAPratingField = value;
            }
        }

        public int V_EIrating {
            get {
                return this.v_EIratingField;
            }
            set {
                this.v_EIratingField = value;
            }
        }

        public string V_SAPband {
            get {
                return this.v_SAPbandField;
            }
            set {
                this.v_SAPbandField = value;
            }
        }

        public string V_EIband {
            get {
                return this.v_EIbandField;
            }
            set {
                this.v_EIbandField = value;
            }
        }

        public int V_CostSaving {
            get {
                return this.v_CostSavingField;
            }
            set {
                this.v_CostSavingField = value;
            }
        }

        public double V_SAPchange {
            get {
                return this.v_SAPchangeField;
            }
            set {
                this.v_SAPchangeField = value;
            }
        }

        public double V_EIchange {
            get {
                return this.v_EIchangeField;
            }
            set {
                this.v_EIchangeField = value;
            }
        }

        public bool V_Selected {
            get {
                return this.v_SelectedField;
            }
            set {
                this.v_SelectedField = value;
            }
        }

        public string V_Status {
            get {
                return this.v_StatusField;
            }
            set {
                this.v_StatusField = value;
            }
        }
        
        public string V_Cancelled {
            get {
                return this.v_CancelledField;
            }
            set {
                this.v_CancelledField = value;
            }
        }
        
        public string A_Affects {
            get {
                return this.a_AffectsField;
            }
            set {
                this.a_AffectsField = value;
            }
        }
        
        public string B_Affects {
            get {
                return this.b_AffectsField;
            }
            set {
                this.b_AffectsField = value;
            }
        }
        
        public string Q_Affects {
            get {
                return this.q_AffectsField;
            }
            set {
                this.q_AffectsField = value;
            }
        }
        
        public int Current_SAPrating {
            get {
                return this.current_SAPratingField;
            }
            set {
                this.current_SAPratingField = value;
            }
        }
        
        public string Current_SAPband {
            get {
                return this.current_SAPbandField;
            }
            set {
                this.current_SAPbandField = value;
            }
        }
        
        public int Current_EIrating {
            get {
                return this.current_EIratingField;
            }
            set {
                this.current_EIratingField = value;
            }
        }
        
        public string Current_EIband {
            get {
                return this.current_EIbandField;
            }
            set {
                this.current_EIbandField = value;
            }
        }
        
        public int Potential_SAPrating {
            get {
                return this.potential_SAPratingField;
            }
            set {
                this.potential_SAPratingField = value;
            }
        }
        
        public string Potential_SAPband {
            get {
                return this.potential_SAPbandField;
            }
            set {
                this.potential_SAPbandField = value;
            }
        }
        
        public int Potential_EIrating {
            get {
                return this.potential_EIratingField;
            }
            set {
                this.potential_EIratingField = value;
            }
        }
        
        public string Potential_EIband {
            get {
                return this.potential_EIbandField;
            }
            set {
                this.potential_EIbandField = value;
            }
        }
        
        public int Enhanced_SAPrating {
            get {
                return this.enhanced_SAPratingField;
            }
            set {
                this.enhanced_SAPratingField = value;
            }
        }
        
        public string Enhanced_SAPband {
            get {
                return this.enhanced_SAPbandField;
            }
            set {
                this.enhanced_SAPbandField = value;
            }
        }
        
        public int Enhanced_EIrating {
            get {
                return this.enhanced_EIratingField;
            }
            set {
                this.enhanced_EIratingField = value;
            }
        }
        
        public string Enhanced_EIband {
            get {
                return this.enhanced_EIbandField;
            }
            set {
                this.enhanced_EIbandField = value;
            }
        }

        public double Current_SAPvalue {
            get {
                return this.current_SAPvalueField;
            }
            set {
                this.current_SAPvalueField = value;
            }
        }

        public double Potential_SAPvalue {
            get {
                return this.potential_SAPvalueField;
            }
            set {
                this.potential_SAPvalueField = value;
            }
        }

        public double Enhanced_SAPvalue {
            get {
                return this.enhanced_SAPvalueField;
            }
            set {
                this.enhanced_SAPvalueField = value;
            }
        }

        public double Current_EIvalue {
            get {
                return this.current_EIvalueField;
            }
            set {
                this.current_EIvalueField = value;
            }
        }

        public double Potential_EIvalue {
            get {
                return this.potential_EIvalueField;
            }
            set {
                this.potential_EIvalueField = value;
            }
        }

        public double Enhanced_EIvalue {
            get {
                return this.enhanced_EIvalueField;
            }
            set {
                this.enhanced_EIvalueField = value;
            }
        }

        public double S_Potential_SAPvalue {
            get {
                return this.s_Potential_SAPvalueField;
            }
            set {
                this.s_Potential_SAPvalueField = value;
            }
        }

        public int S_Potential_SAPrating {
            get {
                return this.s_Potential_SAPratingField;
            }
            set {
                this.s_Potential_SAPratingField = value;
            }
        }

        public string S_Potential_SAPband {
            get {
                return this.s_Potential_SAPbandField;
            }
            set {
                this.s_Potential_SAPbandField = value;
            }
        }

        public double S_Potential_EIvalue {
            get {
                return this.s_Potential_EIvalueField;
            }
            set {
                this.s_Potential_EIvalueField = value;
            }
        }

        public int S_Potential_EIrating {
            get {
                return this.s_Potential_EIratingField;
            }
            set {
                this.s_Potential_EIratingField = value;
            }
        }

        public string S_Potential_EIband {
            get {
                return this.s_Potential_EIbandField;
            }
            set {
                this.s_Potential_EIbandField = value;
            }
        }
    }
}
