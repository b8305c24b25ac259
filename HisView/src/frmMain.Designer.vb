Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Tab_Analog_Slow = New System.Windows.Forms.TabPage()
        Me.DataGrid_Analog_Slow = New System.Windows.Forms.DataGridView()
        Me.AS_Col_N = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_TimeStamp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_DateTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_M_L1L2_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_M_L2L3_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_M_L3L1_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_MainsFreq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_L1L2_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_L2L3_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_L3L1_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_Hz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_L1_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_L2_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_L3_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_ActPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_ReaPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_AppPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_PowFact = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_LoadType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_BattV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_OilPress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_CoolTemp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_FuelLev = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_EngSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_Aux_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_ActPowBB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_Col_G_ReaPowBB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StripLblDate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StripLang = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Lang1_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lang2_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lang3_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lang4_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lang5_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lang6_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lang7_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripUpdatesStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar_WebUpdates = New System.Windows.Forms.ToolStripProgressBar()
        Me.StripEval = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StripRxCounter = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripRxLed = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StripCompany = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimerClock = New System.Windows.Forms.Timer(Me.components)
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownLoadDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SavedDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TC1 = New System.Windows.Forms.TabControl()
        Me.TabConnect = New System.Windows.Forms.TabPage()
        Me.btExit = New System.Windows.Forms.Button()
        Me.Panel_Download = New System.Windows.Forms.Panel()
        Me.Pic_Download_Board = New System.Windows.Forms.PictureBox()
        Me.Pic_Download_Arrow = New System.Windows.Forms.PictureBox()
        Me.Pic_Download_PC = New System.Windows.Forms.PictureBox()
        Me.btDownload = New System.Windows.Forms.Button()
        Me.Panel_RB_Dn = New System.Windows.Forms.Panel()
        Me.RB_Dn_All = New System.Windows.Forms.RadioButton()
        Me.RB_Dn_Only_New = New System.Windows.Forms.RadioButton()
        Me.ProgressBarRecord = New System.Windows.Forms.ProgressBar()
        Me.GroupBox_NRecord = New System.Windows.Forms.GroupBox()
        Me.txt_N_Pretrigger_DL = New System.Windows.Forms.TextBox()
        Me.txt_N_Pretrigger_New = New System.Windows.Forms.TextBox()
        Me.txt_N_Pretrigger = New System.Windows.Forms.TextBox()
        Me.lblRecord_Pretrigger = New System.Windows.Forms.Label()
        Me.lblRecord_Col_Downloaded = New System.Windows.Forms.Label()
        Me.txt_N_TotalRecords_DL = New System.Windows.Forms.TextBox()
        Me.txt_N_AnalogOnEvent_DL = New System.Windows.Forms.TextBox()
        Me.txt_N_SlowAnalog_DL = New System.Windows.Forms.TextBox()
        Me.txt_N_FastAnalog_DL = New System.Windows.Forms.TextBox()
        Me.txt_N_Event_DL = New System.Windows.Forms.TextBox()
        Me.lblRecord_Col_New = New System.Windows.Forms.Label()
        Me.lblRecord_Col_Tot = New System.Windows.Forms.Label()
        Me.txt_N_TotalRecords_New = New System.Windows.Forms.TextBox()
        Me.txt_N_AnalogOnEvent_New = New System.Windows.Forms.TextBox()
        Me.txt_N_SlowAnalog_New = New System.Windows.Forms.TextBox()
        Me.txt_N_FastAnalog_New = New System.Windows.Forms.TextBox()
        Me.txt_N_Event_New = New System.Windows.Forms.TextBox()
        Me.txt_N_TotalRecords = New System.Windows.Forms.TextBox()
        Me.lblRecord_Total = New System.Windows.Forms.Label()
        Me.txt_N_AnalogOnEvent = New System.Windows.Forms.TextBox()
        Me.lblRecord_AnalogOnEvent = New System.Windows.Forms.Label()
        Me.txt_N_SlowAnalog = New System.Windows.Forms.TextBox()
        Me.lblRecord_SlowAnalog = New System.Windows.Forms.Label()
        Me.txt_N_FastAnalog = New System.Windows.Forms.TextBox()
        Me.lblRecord_FastAnalog = New System.Windows.Forms.Label()
        Me.txt_N_Event = New System.Windows.Forms.TextBox()
        Me.lblRecord_Events = New System.Windows.Forms.Label()
        Me.txtFileLevel = New System.Windows.Forms.TextBox()
        Me.btGetFileLevel = New System.Windows.Forms.Button()
        Me.txtFileNameForFileLevel = New System.Windows.Forms.TextBox()
        Me.btErrorSim = New System.Windows.Forms.Button()
        Me.btSavedData = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LblMBAddr = New System.Windows.Forms.Label()
        Me.txtMBAddr = New System.Windows.Forms.TextBox()
        Me.lblModbusSelection = New System.Windows.Forms.Label()
        Me.lblConnect = New System.Windows.Forms.Label()
        Me.lblPlantName = New System.Windows.Forms.Label()
        Me.txtBoardPlantName = New System.Windows.Forms.TextBox()
        Me.Pic_Connection = New System.Windows.Forms.PictureBox()
        Me.lblIdCode = New System.Windows.Forms.Label()
        Me.txtIdCode = New System.Windows.Forms.TextBox()
        Me.txtBoardType = New System.Windows.Forms.TextBox()
        Me.txtBoardCode = New System.Windows.Forms.TextBox()
        Me.Panel_Interface = New System.Windows.Forms.Panel()
        Me.lblInterfaceSelection = New System.Windows.Forms.Label()
        Me.TabControlInterface = New System.Windows.Forms.TabControl()
        Me.TP_SerialPort = New System.Windows.Forms.TabPage()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblSerialPort_Handshake = New System.Windows.Forms.Label()
        Me.cboHandshake = New System.Windows.Forms.ComboBox()
        Me.cboStopBit = New System.Windows.Forms.ComboBox()
        Me.lblSerialPort_StopBit = New System.Windows.Forms.Label()
        Me.cboNBit = New System.Windows.Forms.ComboBox()
        Me.lblSerialPort_NBit = New System.Windows.Forms.Label()
        Me.cboParity = New System.Windows.Forms.ComboBox()
        Me.lblSerialPort_Parity = New System.Windows.Forms.Label()
        Me.cboBaud = New System.Windows.Forms.ComboBox()
        Me.lblSerialPort_Baud = New System.Windows.Forms.Label()
        Me.lblSerialPort_COM = New System.Windows.Forms.Label()
        Me.cboCOMPorts = New System.Windows.Forms.ComboBox()
        Me.TP_Ethernet = New System.Windows.Forms.TabPage()
        Me.PicEthernet = New System.Windows.Forms.PictureBox()
        Me.lblGateway = New System.Windows.Forms.Label()
        Me.lblTcpPort = New System.Windows.Forms.Label()
        Me.txt_TcpPort = New System.Windows.Forms.TextBox()
        Me.lblIpAddress = New System.Windows.Forms.Label()
        Me.txt_IPAddress = New System.Windows.Forms.TextBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.LblBoardType = New System.Windows.Forms.Label()
        Me.PicBoard = New System.Windows.Forms.PictureBox()
        Me.lblDisconnect = New System.Windows.Forms.Label()
        Me.Tab_Events = New System.Windows.Forms.TabPage()
        Me.DataGrid_Events = New System.Windows.Forms.DataGridView()
        Me.BtHist_Eve_Analog = New System.Windows.Forms.Button()
        Me.LblHisEventRec = New System.Windows.Forms.Label()
        Me.Tab_Analog_Fast = New System.Windows.Forms.TabPage()
        Me.DataGrid_Analog_Fast = New System.Windows.Forms.DataGridView()
        Me.Tab_Analog_OnEvent = New System.Windows.Forms.TabPage()
        Me.DataGrid_Analog_OnEvent = New System.Windows.Forms.DataGridView()
        Me.Col_N = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_TimeStamp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_DateTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_EID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_AlarmCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_EventDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_EventDes2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Mode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Engine = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Gen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Mains = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_KG_cmd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_KG_st = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_KM_cmd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_KM_st = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MGCB_cmd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MGCB_st = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MCB_cmd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MCB_st = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Inputs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Anom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Des_Anom_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Des_Anom_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Des_Anom_3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Des_Anom_4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Brk_01_cmd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Brk_01_st = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Brk_02_cmd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Brk_02_st = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Brk_03_cmd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Brk_03_st = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Brk_04_cmd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Brk_04_st = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Input_01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Input_02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Input_03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Input_04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Meas_01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Meas_02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Meas_03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Meas_04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Ev_Meas_05 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_N = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_TimeStamp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_DateTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_M_L1L2_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_M_L2L3_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_M_L3L1_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_MainsFreq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_L1L2_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_L2L3_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_L3L1_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_Hz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_L1_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_L2_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_L3_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_ActPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_ReaPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_AppPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_PowFact = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_LoadType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_BattV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_OilPress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_CoolTemp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_FuelLev = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_EngSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_Aux_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_ActPowBB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_Col_G_ReaPowBB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_05 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_06 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AF_GM_Col_25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_05 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_06 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AS_GM_Col_25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_05 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_06 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_GM_Col_25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_05 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_06 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EV_GM_Col_25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_N = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_TimeStamp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_DateTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_M_L1L2_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_M_L2L3_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_M_L3L1_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_MainsFreq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_L1L2_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_L2L3_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_L3L1_V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_Hz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_L1_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_L2_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_L3_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_ActPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_ReaPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_AppPow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_PowFact = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_LoadType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_BattV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_OilPress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_CoolTemp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_FuelLev = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_EngSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_Aux_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_ActPowBB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AE_Col_G_ReaPowBB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TimerSerialPort = New System.Windows.Forms.Timer(Me.components)
        Me.TimerBoardInterrogation = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckWebUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox_AutomaticUpdatesEnable = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommunicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnettiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownloadDataToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoardMemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowEventsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowFastAnalogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowSlowAnalogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAnalofOnEventToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchivesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenArchivesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tab_Analog_Slow.SuspendLayout()
        CType(Me.DataGrid_Analog_Slow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.TC1.SuspendLayout()
        Me.TabConnect.SuspendLayout()
        Me.Panel_Download.SuspendLayout()
        CType(Me.Pic_Download_Board, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Download_Arrow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Download_PC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_RB_Dn.SuspendLayout()
        Me.GroupBox_NRecord.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.Pic_Connection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Interface.SuspendLayout()
        Me.TabControlInterface.SuspendLayout()
        Me.TP_SerialPort.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Ethernet.SuspendLayout()
        CType(Me.PicEthernet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Events.SuspendLayout()
        CType(Me.DataGrid_Events, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Analog_Fast.SuspendLayout()
        CType(Me.DataGrid_Analog_Fast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Analog_OnEvent.SuspendLayout()
        CType(Me.DataGrid_Analog_OnEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab_Analog_Slow
        '
        Me.Tab_Analog_Slow.Controls.Add(Me.DataGrid_Analog_Slow)
        Me.Tab_Analog_Slow.Location = New System.Drawing.Point(4, 34)
        Me.Tab_Analog_Slow.Name = "Tab_Analog_Slow"
        Me.Tab_Analog_Slow.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Analog_Slow.Size = New System.Drawing.Size(774, 476)
        Me.Tab_Analog_Slow.TabIndex = 0
        Me.Tab_Analog_Slow.Text = "Slow Analog."
        Me.Tab_Analog_Slow.UseVisualStyleBackColor = True
        '
        'DataGrid_Analog_Slow
        '
        Me.DataGrid_Analog_Slow.AllowUserToAddRows = False
        Me.DataGrid_Analog_Slow.AllowUserToDeleteRows = False
        Me.DataGrid_Analog_Slow.AllowUserToOrderColumns = True
        Me.DataGrid_Analog_Slow.AllowUserToResizeRows = False
        Me.DataGrid_Analog_Slow.BackgroundColor = System.Drawing.Color.Teal
        Me.DataGrid_Analog_Slow.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Analog_Slow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Analog_Slow.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid_Analog_Slow.Name = "DataGrid_Analog_Slow"
        Me.DataGrid_Analog_Slow.ReadOnly = True
        Me.DataGrid_Analog_Slow.Size = New System.Drawing.Size(768, 470)
        Me.DataGrid_Analog_Slow.TabIndex = 3
        '
        'AS_Col_N
        '
        Me.AS_Col_N.FillWeight = 40.0!
        Me.AS_Col_N.HeaderText = "N."
        Me.AS_Col_N.Name = "AS_Col_N"
        Me.AS_Col_N.ReadOnly = True
        Me.AS_Col_N.Width = 50
        '
        'AS_Col_TimeStamp
        '
        Me.AS_Col_TimeStamp.HeaderText = "TimeStamp"
        Me.AS_Col_TimeStamp.Name = "AS_Col_TimeStamp"
        Me.AS_Col_TimeStamp.ReadOnly = True
        '
        'AS_Col_DateTime
        '
        Me.AS_Col_DateTime.FillWeight = 160.0!
        Me.AS_Col_DateTime.HeaderText = "DateTime"
        Me.AS_Col_DateTime.Name = "AS_Col_DateTime"
        Me.AS_Col_DateTime.ReadOnly = True
        Me.AS_Col_DateTime.Width = 160
        '
        'AS_Col_M_L1L2_V
        '
        Me.AS_Col_M_L1L2_V.FillWeight = 70.0!
        Me.AS_Col_M_L1L2_V.HeaderText = "Mains L1-L2 V"
        Me.AS_Col_M_L1L2_V.Name = "AS_Col_M_L1L2_V"
        Me.AS_Col_M_L1L2_V.ReadOnly = True
        Me.AS_Col_M_L1L2_V.Width = 70
        '
        'AS_Col_M_L2L3_V
        '
        Me.AS_Col_M_L2L3_V.FillWeight = 70.0!
        Me.AS_Col_M_L2L3_V.HeaderText = "Mains L2-L3 V"
        Me.AS_Col_M_L2L3_V.Name = "AS_Col_M_L2L3_V"
        Me.AS_Col_M_L2L3_V.ReadOnly = True
        Me.AS_Col_M_L2L3_V.Width = 70
        '
        'AS_Col_M_L3L1_V
        '
        Me.AS_Col_M_L3L1_V.FillWeight = 70.0!
        Me.AS_Col_M_L3L1_V.HeaderText = "Mains L3-L1 V"
        Me.AS_Col_M_L3L1_V.Name = "AS_Col_M_L3L1_V"
        Me.AS_Col_M_L3L1_V.ReadOnly = True
        Me.AS_Col_M_L3L1_V.Width = 70
        '
        'AS_Col_MainsFreq
        '
        Me.AS_Col_MainsFreq.HeaderText = "Mains Freq."
        Me.AS_Col_MainsFreq.Name = "AS_Col_MainsFreq"
        Me.AS_Col_MainsFreq.ReadOnly = True
        '
        'AS_Col_G_L1L2_V
        '
        Me.AS_Col_G_L1L2_V.FillWeight = 70.0!
        Me.AS_Col_G_L1L2_V.HeaderText = "Gen. L1-L2 V"
        Me.AS_Col_G_L1L2_V.Name = "AS_Col_G_L1L2_V"
        Me.AS_Col_G_L1L2_V.ReadOnly = True
        Me.AS_Col_G_L1L2_V.Width = 70
        '
        'AS_Col_G_L2L3_V
        '
        Me.AS_Col_G_L2L3_V.FillWeight = 70.0!
        Me.AS_Col_G_L2L3_V.HeaderText = "Gen. L2-L3 V"
        Me.AS_Col_G_L2L3_V.Name = "AS_Col_G_L2L3_V"
        Me.AS_Col_G_L2L3_V.ReadOnly = True
        Me.AS_Col_G_L2L3_V.Width = 70
        '
        'AS_Col_G_L3L1_V
        '
        Me.AS_Col_G_L3L1_V.FillWeight = 70.0!
        Me.AS_Col_G_L3L1_V.HeaderText = "Gen. L3-L1 V"
        Me.AS_Col_G_L3L1_V.Name = "AS_Col_G_L3L1_V"
        Me.AS_Col_G_L3L1_V.ReadOnly = True
        Me.AS_Col_G_L3L1_V.Width = 70
        '
        'AS_Col_G_Hz
        '
        Me.AS_Col_G_Hz.FillWeight = 70.0!
        Me.AS_Col_G_Hz.HeaderText = "Gen. Freq."
        Me.AS_Col_G_Hz.Name = "AS_Col_G_Hz"
        Me.AS_Col_G_Hz.ReadOnly = True
        Me.AS_Col_G_Hz.Width = 70
        '
        'AS_Col_G_L1_A
        '
        Me.AS_Col_G_L1_A.FillWeight = 70.0!
        Me.AS_Col_G_L1_A.HeaderText = "Gen. L1 A"
        Me.AS_Col_G_L1_A.Name = "AS_Col_G_L1_A"
        Me.AS_Col_G_L1_A.ReadOnly = True
        Me.AS_Col_G_L1_A.Width = 70
        '
        'AS_Col_G_L2_A
        '
        Me.AS_Col_G_L2_A.FillWeight = 70.0!
        Me.AS_Col_G_L2_A.HeaderText = "Gen. L2 A"
        Me.AS_Col_G_L2_A.Name = "AS_Col_G_L2_A"
        Me.AS_Col_G_L2_A.ReadOnly = True
        Me.AS_Col_G_L2_A.Width = 70
        '
        'AS_Col_G_L3_A
        '
        Me.AS_Col_G_L3_A.FillWeight = 70.0!
        Me.AS_Col_G_L3_A.HeaderText = "Gen. L3 A"
        Me.AS_Col_G_L3_A.Name = "AS_Col_G_L3_A"
        Me.AS_Col_G_L3_A.ReadOnly = True
        Me.AS_Col_G_L3_A.Width = 70
        '
        'AS_Col_ActPow
        '
        Me.AS_Col_ActPow.FillWeight = 70.0!
        Me.AS_Col_ActPow.HeaderText = "Active Pw."
        Me.AS_Col_ActPow.Name = "AS_Col_ActPow"
        Me.AS_Col_ActPow.ReadOnly = True
        Me.AS_Col_ActPow.Width = 70
        '
        'AS_Col_ReaPow
        '
        Me.AS_Col_ReaPow.FillWeight = 70.0!
        Me.AS_Col_ReaPow.HeaderText = "React. Pw."
        Me.AS_Col_ReaPow.Name = "AS_Col_ReaPow"
        Me.AS_Col_ReaPow.ReadOnly = True
        Me.AS_Col_ReaPow.Width = 70
        '
        'AS_Col_AppPow
        '
        Me.AS_Col_AppPow.FillWeight = 70.0!
        Me.AS_Col_AppPow.HeaderText = "App. Pw"
        Me.AS_Col_AppPow.Name = "AS_Col_AppPow"
        Me.AS_Col_AppPow.ReadOnly = True
        Me.AS_Col_AppPow.Width = 70
        '
        'AS_Col_PowFact
        '
        Me.AS_Col_PowFact.FillWeight = 70.0!
        Me.AS_Col_PowFact.HeaderText = "Power Fact."
        Me.AS_Col_PowFact.Name = "AS_Col_PowFact"
        Me.AS_Col_PowFact.ReadOnly = True
        Me.AS_Col_PowFact.Width = 70
        '
        'AS_Col_LoadType
        '
        Me.AS_Col_LoadType.FillWeight = 70.0!
        Me.AS_Col_LoadType.HeaderText = "Load Type"
        Me.AS_Col_LoadType.Name = "AS_Col_LoadType"
        Me.AS_Col_LoadType.ReadOnly = True
        Me.AS_Col_LoadType.Width = 70
        '
        'AS_Col_BattV
        '
        Me.AS_Col_BattV.FillWeight = 70.0!
        Me.AS_Col_BattV.HeaderText = "Battery Volt."
        Me.AS_Col_BattV.Name = "AS_Col_BattV"
        Me.AS_Col_BattV.ReadOnly = True
        Me.AS_Col_BattV.Width = 70
        '
        'AS_Col_OilPress
        '
        Me.AS_Col_OilPress.FillWeight = 70.0!
        Me.AS_Col_OilPress.HeaderText = "Oil Press."
        Me.AS_Col_OilPress.Name = "AS_Col_OilPress"
        Me.AS_Col_OilPress.ReadOnly = True
        Me.AS_Col_OilPress.Width = 70
        '
        'AS_Col_CoolTemp
        '
        Me.AS_Col_CoolTemp.FillWeight = 70.0!
        Me.AS_Col_CoolTemp.HeaderText = "Cool. Temp."
        Me.AS_Col_CoolTemp.Name = "AS_Col_CoolTemp"
        Me.AS_Col_CoolTemp.ReadOnly = True
        Me.AS_Col_CoolTemp.Width = 70
        '
        'AS_Col_FuelLev
        '
        Me.AS_Col_FuelLev.FillWeight = 70.0!
        Me.AS_Col_FuelLev.HeaderText = "Fuel Level"
        Me.AS_Col_FuelLev.Name = "AS_Col_FuelLev"
        Me.AS_Col_FuelLev.ReadOnly = True
        Me.AS_Col_FuelLev.Width = 70
        '
        'AS_Col_EngSpeed
        '
        Me.AS_Col_EngSpeed.FillWeight = 70.0!
        Me.AS_Col_EngSpeed.HeaderText = "Eng. Speed"
        Me.AS_Col_EngSpeed.Name = "AS_Col_EngSpeed"
        Me.AS_Col_EngSpeed.ReadOnly = True
        Me.AS_Col_EngSpeed.Width = 70
        '
        'AS_Col_G_Aux_A
        '
        Me.AS_Col_G_Aux_A.FillWeight = 70.0!
        Me.AS_Col_G_Aux_A.HeaderText = "Gen. Aux A"
        Me.AS_Col_G_Aux_A.Name = "AS_Col_G_Aux_A"
        Me.AS_Col_G_Aux_A.ReadOnly = True
        Me.AS_Col_G_Aux_A.Width = 70
        '
        'AS_Col_G_ActPowBB
        '
        Me.AS_Col_G_ActPowBB.FillWeight = 70.0!
        Me.AS_Col_G_ActPowBB.HeaderText = "Gen BusBars kW"
        Me.AS_Col_G_ActPowBB.Name = "AS_Col_G_ActPowBB"
        Me.AS_Col_G_ActPowBB.ReadOnly = True
        Me.AS_Col_G_ActPowBB.Width = 70
        '
        'AS_Col_G_ReaPowBB
        '
        Me.AS_Col_G_ReaPowBB.FillWeight = 70.0!
        Me.AS_Col_G_ReaPowBB.HeaderText = "Gen BusBars kvar"
        Me.AS_Col_G_ReaPowBB.Name = "AS_Col_G_ReaPowBB"
        Me.AS_Col_G_ReaPowBB.ReadOnly = True
        Me.AS_Col_G_ReaPowBB.Width = 70
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StripLblDate, Me.StripLang, Me.ToolStripUpdatesStatus, Me.ToolStripProgressBar_WebUpdates, Me.StripEval, Me.StripRxCounter, Me.ToolStripRxLed, Me.StripCompany})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 538)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 24)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StripLblDate
        '
        Me.StripLblDate.AutoSize = False
        Me.StripLblDate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StripLblDate.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StripLblDate.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.StripLblDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StripLblDate.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.StripLblDate.Name = "StripLblDate"
        Me.StripLblDate.Size = New System.Drawing.Size(180, 19)
        '
        'StripLang
        '
        Me.StripLang.AutoSize = False
        Me.StripLang.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StripLang.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Lang1_ToolStripMenuItem, Me.Lang2_ToolStripMenuItem, Me.Lang3_ToolStripMenuItem, Me.Lang4_ToolStripMenuItem, Me.Lang5_ToolStripMenuItem, Me.Lang6_ToolStripMenuItem, Me.Lang7_ToolStripMenuItem})
        Me.StripLang.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StripLang.Name = "StripLang"
        Me.StripLang.Size = New System.Drawing.Size(100, 22)
        Me.StripLang.Text = "English"
        '
        'Lang1_ToolStripMenuItem
        '
        Me.Lang1_ToolStripMenuItem.Name = "Lang1_ToolStripMenuItem"
        Me.Lang1_ToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.Lang1_ToolStripMenuItem.Text = "Italiano"
        '
        'Lang2_ToolStripMenuItem
        '
        Me.Lang2_ToolStripMenuItem.Name = "Lang2_ToolStripMenuItem"
        Me.Lang2_ToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.Lang2_ToolStripMenuItem.Text = "English"
        '
        'Lang3_ToolStripMenuItem
        '
        Me.Lang3_ToolStripMenuItem.Name = "Lang3_ToolStripMenuItem"
        Me.Lang3_ToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.Lang3_ToolStripMenuItem.Text = "Deutsch"
        Me.Lang3_ToolStripMenuItem.Visible = False
        '
        'Lang4_ToolStripMenuItem
        '
        Me.Lang4_ToolStripMenuItem.Name = "Lang4_ToolStripMenuItem"
        Me.Lang4_ToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.Lang4_ToolStripMenuItem.Text = "Français"
        Me.Lang4_ToolStripMenuItem.Visible = False
        '
        'Lang5_ToolStripMenuItem
        '
        Me.Lang5_ToolStripMenuItem.Name = "Lang5_ToolStripMenuItem"
        Me.Lang5_ToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.Lang5_ToolStripMenuItem.Text = "Português"
        '
        'Lang6_ToolStripMenuItem
        '
        Me.Lang6_ToolStripMenuItem.Name = "Lang6_ToolStripMenuItem"
        Me.Lang6_ToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.Lang6_ToolStripMenuItem.Text = "Español"
        Me.Lang6_ToolStripMenuItem.Visible = False
        '
        'Lang7_ToolStripMenuItem
        '
        Me.Lang7_ToolStripMenuItem.Name = "Lang7_ToolStripMenuItem"
        Me.Lang7_ToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.Lang7_ToolStripMenuItem.Text = "ΕΛΛΗΝΙΚΑ"
        Me.Lang7_ToolStripMenuItem.Visible = False
        '
        'ToolStripUpdatesStatus
        '
        Me.ToolStripUpdatesStatus.BackColor = System.Drawing.Color.PeachPuff
        Me.ToolStripUpdatesStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripUpdatesStatus.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripUpdatesStatus.Name = "ToolStripUpdatesStatus"
        Me.ToolStripUpdatesStatus.Size = New System.Drawing.Size(122, 19)
        Me.ToolStripUpdatesStatus.Text = "checking for updates"
        Me.ToolStripUpdatesStatus.ToolTipText = "automatic web updates for the RemoteWriter program"
        '
        'ToolStripProgressBar_WebUpdates
        '
        Me.ToolStripProgressBar_WebUpdates.ForeColor = System.Drawing.Color.DarkOrange
        Me.ToolStripProgressBar_WebUpdates.MarqueeAnimationSpeed = 10
        Me.ToolStripProgressBar_WebUpdates.Maximum = 10
        Me.ToolStripProgressBar_WebUpdates.Name = "ToolStripProgressBar_WebUpdates"
        Me.ToolStripProgressBar_WebUpdates.Size = New System.Drawing.Size(100, 18)
        Me.ToolStripProgressBar_WebUpdates.Step = 1
        Me.ToolStripProgressBar_WebUpdates.ToolTipText = "WebUpdates: check  in progress..."
        Me.ToolStripProgressBar_WebUpdates.Visible = False
        '
        'StripEval
        '
        Me.StripEval.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StripEval.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.StripEval.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StripEval.ForeColor = System.Drawing.Color.IndianRed
        Me.StripEval.Name = "StripEval"
        Me.StripEval.Size = New System.Drawing.Size(4, 19)
        Me.StripEval.Visible = False
        '
        'StripRxCounter
        '
        Me.StripRxCounter.AutoSize = False
        Me.StripRxCounter.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StripRxCounter.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.StripRxCounter.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StripRxCounter.Name = "StripRxCounter"
        Me.StripRxCounter.Size = New System.Drawing.Size(80, 19)
        Me.StripRxCounter.ToolTipText = "Rx Ok / Rx Error"
        '
        'ToolStripRxLed
        '
        Me.ToolStripRxLed.Font = New System.Drawing.Font("Wingdings 2", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.ToolStripRxLed.ForeColor = System.Drawing.Color.DimGray
        Me.ToolStripRxLed.Name = "ToolStripRxLed"
        Me.ToolStripRxLed.Size = New System.Drawing.Size(23, 19)
        Me.ToolStripRxLed.Text = ChrW(&HF098)
        Me.ToolStripRxLed.Visible = False
        '
        'StripCompany
        '
        Me.StripCompany.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StripCompany.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.StripCompany.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StripCompany.Name = "StripCompany"
        Me.StripCompany.Size = New System.Drawing.Size(287, 19)
        Me.StripCompany.Spring = True
        Me.StripCompany.Text = "DalveRo VeldeDor srl"
        Me.StripCompany.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TimerClock
        '
        Me.TimerClock.Enabled = True
        Me.TimerClock.Interval = 1000
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        '
        'DownLoadDataToolStripMenuItem
        '
        Me.DownLoadDataToolStripMenuItem.Name = "DownLoadDataToolStripMenuItem"
        Me.DownLoadDataToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 6)
        '
        'SavedDataToolStripMenuItem
        '
        Me.SavedDataToolStripMenuItem.Name = "SavedDataToolStripMenuItem"
        Me.SavedDataToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        '
        'RegToolStripMenuItem
        '
        Me.RegToolStripMenuItem.Name = "RegToolStripMenuItem"
        Me.RegToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        '
        'TC1
        '
        Me.TC1.Controls.Add(Me.TabConnect)
        Me.TC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC1.ItemSize = New System.Drawing.Size(140, 30)
        Me.TC1.Location = New System.Drawing.Point(0, 24)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(784, 514)
        Me.TC1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC1.TabIndex = 117
        '
        'TabConnect
        '
        Me.TabConnect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabConnect.Controls.Add(Me.btExit)
        Me.TabConnect.Controls.Add(Me.Panel_Download)
        Me.TabConnect.Controls.Add(Me.txtFileLevel)
        Me.TabConnect.Controls.Add(Me.btGetFileLevel)
        Me.TabConnect.Controls.Add(Me.txtFileNameForFileLevel)
        Me.TabConnect.Controls.Add(Me.btErrorSim)
        Me.TabConnect.Controls.Add(Me.btSavedData)
        Me.TabConnect.Controls.Add(Me.Panel1)
        Me.TabConnect.Controls.Add(Me.lblConnect)
        Me.TabConnect.Controls.Add(Me.lblPlantName)
        Me.TabConnect.Controls.Add(Me.txtBoardPlantName)
        Me.TabConnect.Controls.Add(Me.Pic_Connection)
        Me.TabConnect.Controls.Add(Me.lblIdCode)
        Me.TabConnect.Controls.Add(Me.txtIdCode)
        Me.TabConnect.Controls.Add(Me.txtBoardType)
        Me.TabConnect.Controls.Add(Me.txtBoardCode)
        Me.TabConnect.Controls.Add(Me.Panel_Interface)
        Me.TabConnect.Controls.Add(Me.lblMessage)
        Me.TabConnect.Controls.Add(Me.PicLogo)
        Me.TabConnect.Controls.Add(Me.LblBoardType)
        Me.TabConnect.Controls.Add(Me.PicBoard)
        Me.TabConnect.Controls.Add(Me.lblDisconnect)
        Me.TabConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabConnect.Location = New System.Drawing.Point(4, 34)
        Me.TabConnect.Name = "TabConnect"
        Me.TabConnect.Padding = New System.Windows.Forms.Padding(3)
        Me.TabConnect.Size = New System.Drawing.Size(776, 476)
        Me.TabConnect.TabIndex = 2
        Me.TabConnect.Text = "Connect"
        '
        'btExit
        '
        Me.btExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btExit.Location = New System.Drawing.Point(476, 430)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(126, 43)
        Me.btExit.TabIndex = 171
        Me.btExit.Text = "Exit"
        Me.btExit.UseVisualStyleBackColor = True
        '
        'Panel_Download
        '
        Me.Panel_Download.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Download.BackColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Panel_Download.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_Download.Controls.Add(Me.Pic_Download_Board)
        Me.Panel_Download.Controls.Add(Me.Pic_Download_Arrow)
        Me.Panel_Download.Controls.Add(Me.Pic_Download_PC)
        Me.Panel_Download.Controls.Add(Me.btDownload)
        Me.Panel_Download.Controls.Add(Me.Panel_RB_Dn)
        Me.Panel_Download.Controls.Add(Me.ProgressBarRecord)
        Me.Panel_Download.Controls.Add(Me.GroupBox_NRecord)
        Me.Panel_Download.Location = New System.Drawing.Point(475, 5)
        Me.Panel_Download.MaximumSize = New System.Drawing.Size(400, 400)
        Me.Panel_Download.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Panel_Download.Name = "Panel_Download"
        Me.Panel_Download.Size = New System.Drawing.Size(300, 357)
        Me.Panel_Download.TabIndex = 170
        '
        'Pic_Download_Board
        '
        Me.Pic_Download_Board.Image = My.Resources.Resources.Board_03_Blue2
        Me.Pic_Download_Board.Location = New System.Drawing.Point(29, 10)
        Me.Pic_Download_Board.Name = "Pic_Download_Board"
        Me.Pic_Download_Board.Size = New System.Drawing.Size(57, 43)
        Me.Pic_Download_Board.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Download_Board.TabIndex = 168
        Me.Pic_Download_Board.TabStop = False
        '
        'Pic_Download_Arrow
        '
        Me.Pic_Download_Arrow.Image = My.Resources.Resources.Arrow_to_Right_Trasp
        Me.Pic_Download_Arrow.Location = New System.Drawing.Point(107, 17)
        Me.Pic_Download_Arrow.Name = "Pic_Download_Arrow"
        Me.Pic_Download_Arrow.Size = New System.Drawing.Size(75, 26)
        Me.Pic_Download_Arrow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Download_Arrow.TabIndex = 167
        Me.Pic_Download_Arrow.TabStop = False
        '
        'Pic_Download_PC
        '
        Me.Pic_Download_PC.Image = My.Resources.Resources.PC3_Trasp_Blue
        Me.Pic_Download_PC.Location = New System.Drawing.Point(198, 5)
        Me.Pic_Download_PC.Name = "Pic_Download_PC"
        Me.Pic_Download_PC.Size = New System.Drawing.Size(85, 51)
        Me.Pic_Download_PC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Download_PC.TabIndex = 166
        Me.Pic_Download_PC.TabStop = False
        '
        'btDownload
        '
        Me.btDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDownload.BackColor = System.Drawing.Color.Gainsboro
        Me.btDownload.Enabled = False
        Me.btDownload.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btDownload.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDownload.Location = New System.Drawing.Point(57, 59)
        Me.btDownload.Name = "btDownload"
        Me.btDownload.Size = New System.Drawing.Size(175, 28)
        Me.btDownload.TabIndex = 1
        Me.btDownload.Text = "Download Data"
        Me.btDownload.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btDownload.UseVisualStyleBackColor = False
        '
        'Panel_RB_Dn
        '
        Me.Panel_RB_Dn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_RB_Dn.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel_RB_Dn.Controls.Add(Me.RB_Dn_All)
        Me.Panel_RB_Dn.Controls.Add(Me.RB_Dn_Only_New)
        Me.Panel_RB_Dn.Location = New System.Drawing.Point(2, 90)
        Me.Panel_RB_Dn.Name = "Panel_RB_Dn"
        Me.Panel_RB_Dn.Size = New System.Drawing.Size(289, 28)
        Me.Panel_RB_Dn.TabIndex = 165
        '
        'RB_Dn_All
        '
        Me.RB_Dn_All.BackColor = System.Drawing.Color.WhiteSmoke
        Me.RB_Dn_All.FlatAppearance.CheckedBackColor = System.Drawing.Color.IndianRed
        Me.RB_Dn_All.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Dn_All.Location = New System.Drawing.Point(4, 3)
        Me.RB_Dn_All.Name = "RB_Dn_All"
        Me.RB_Dn_All.Size = New System.Drawing.Size(134, 22)
        Me.RB_Dn_All.TabIndex = 165
        Me.RB_Dn_All.Text = "All Data"
        Me.RB_Dn_All.UseVisualStyleBackColor = False
        '
        'RB_Dn_Only_New
        '
        Me.RB_Dn_Only_New.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_Dn_Only_New.BackColor = System.Drawing.Color.WhiteSmoke
        Me.RB_Dn_Only_New.Checked = True
        Me.RB_Dn_Only_New.FlatAppearance.CheckedBackColor = System.Drawing.Color.IndianRed
        Me.RB_Dn_Only_New.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Dn_Only_New.Location = New System.Drawing.Point(143, 3)
        Me.RB_Dn_Only_New.Name = "RB_Dn_Only_New"
        Me.RB_Dn_Only_New.Size = New System.Drawing.Size(134, 22)
        Me.RB_Dn_Only_New.TabIndex = 164
        Me.RB_Dn_Only_New.TabStop = True
        Me.RB_Dn_Only_New.Text = "Only New Data"
        Me.RB_Dn_Only_New.UseVisualStyleBackColor = False
        '
        'ProgressBarRecord
        '
        Me.ProgressBarRecord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarRecord.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.ProgressBarRecord.Location = New System.Drawing.Point(3, 119)
        Me.ProgressBarRecord.Name = "ProgressBarRecord"
        Me.ProgressBarRecord.Size = New System.Drawing.Size(287, 25)
        Me.ProgressBarRecord.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarRecord.TabIndex = 136
        Me.ProgressBarRecord.Visible = False
        '
        'GroupBox_NRecord
        '
        Me.GroupBox_NRecord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_NRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_Pretrigger_DL)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_Pretrigger_New)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_Pretrigger)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_Pretrigger)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_Col_Downloaded)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_TotalRecords_DL)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_AnalogOnEvent_DL)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_SlowAnalog_DL)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_FastAnalog_DL)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_Event_DL)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_Col_New)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_Col_Tot)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_TotalRecords_New)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_AnalogOnEvent_New)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_SlowAnalog_New)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_FastAnalog_New)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_Event_New)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_TotalRecords)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_Total)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_AnalogOnEvent)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_AnalogOnEvent)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_SlowAnalog)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_SlowAnalog)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_FastAnalog)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_FastAnalog)
        Me.GroupBox_NRecord.Controls.Add(Me.txt_N_Event)
        Me.GroupBox_NRecord.Controls.Add(Me.lblRecord_Events)
        Me.GroupBox_NRecord.Location = New System.Drawing.Point(2, 147)
        Me.GroupBox_NRecord.Name = "GroupBox_NRecord"
        Me.GroupBox_NRecord.Size = New System.Drawing.Size(291, 203)
        Me.GroupBox_NRecord.TabIndex = 160
        Me.GroupBox_NRecord.TabStop = False
        Me.GroupBox_NRecord.Text = "Records"
        Me.GroupBox_NRecord.Visible = False
        '
        'txt_N_Pretrigger_DL
        '
        Me.txt_N_Pretrigger_DL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_Pretrigger_DL.BackColor = System.Drawing.Color.PowderBlue
        Me.txt_N_Pretrigger_DL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_Pretrigger_DL.Location = New System.Drawing.Point(244, 137)
        Me.txt_N_Pretrigger_DL.Name = "txt_N_Pretrigger_DL"
        Me.txt_N_Pretrigger_DL.ReadOnly = True
        Me.txt_N_Pretrigger_DL.Size = New System.Drawing.Size(50, 21)
        Me.txt_N_Pretrigger_DL.TabIndex = 29
        Me.txt_N_Pretrigger_DL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_Pretrigger_New
        '
        Me.txt_N_Pretrigger_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_Pretrigger_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txt_N_Pretrigger_New.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_Pretrigger_New.Location = New System.Drawing.Point(201, 137)
        Me.txt_N_Pretrigger_New.Name = "txt_N_Pretrigger_New"
        Me.txt_N_Pretrigger_New.ReadOnly = True
        Me.txt_N_Pretrigger_New.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_Pretrigger_New.TabIndex = 28
        Me.txt_N_Pretrigger_New.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_Pretrigger
        '
        Me.txt_N_Pretrigger.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_Pretrigger.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_N_Pretrigger.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_Pretrigger.Location = New System.Drawing.Point(157, 137)
        Me.txt_N_Pretrigger.Name = "txt_N_Pretrigger"
        Me.txt_N_Pretrigger.ReadOnly = True
        Me.txt_N_Pretrigger.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_Pretrigger.TabIndex = 27
        Me.txt_N_Pretrigger.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRecord_Pretrigger
        '
        Me.lblRecord_Pretrigger.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_Pretrigger.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_Pretrigger.Location = New System.Drawing.Point(6, 142)
        Me.lblRecord_Pretrigger.Name = "lblRecord_Pretrigger"
        Me.lblRecord_Pretrigger.Size = New System.Drawing.Size(146, 16)
        Me.lblRecord_Pretrigger.TabIndex = 26
        Me.lblRecord_Pretrigger.Text = "Pretrigger"
        '
        'lblRecord_Col_Downloaded
        '
        Me.lblRecord_Col_Downloaded.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_Col_Downloaded.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_Col_Downloaded.Location = New System.Drawing.Point(239, 12)
        Me.lblRecord_Col_Downloaded.Name = "lblRecord_Col_Downloaded"
        Me.lblRecord_Col_Downloaded.Size = New System.Drawing.Size(50, 24)
        Me.lblRecord_Col_Downloaded.TabIndex = 25
        Me.lblRecord_Col_Downloaded.Text = "Down loaded"
        Me.lblRecord_Col_Downloaded.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_N_TotalRecords_DL
        '
        Me.txt_N_TotalRecords_DL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_TotalRecords_DL.BackColor = System.Drawing.Color.PowderBlue
        Me.txt_N_TotalRecords_DL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_TotalRecords_DL.Location = New System.Drawing.Point(244, 176)
        Me.txt_N_TotalRecords_DL.Name = "txt_N_TotalRecords_DL"
        Me.txt_N_TotalRecords_DL.ReadOnly = True
        Me.txt_N_TotalRecords_DL.Size = New System.Drawing.Size(50, 21)
        Me.txt_N_TotalRecords_DL.TabIndex = 24
        Me.txt_N_TotalRecords_DL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_AnalogOnEvent_DL
        '
        Me.txt_N_AnalogOnEvent_DL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_AnalogOnEvent_DL.BackColor = System.Drawing.Color.PowderBlue
        Me.txt_N_AnalogOnEvent_DL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_AnalogOnEvent_DL.Location = New System.Drawing.Point(244, 112)
        Me.txt_N_AnalogOnEvent_DL.Name = "txt_N_AnalogOnEvent_DL"
        Me.txt_N_AnalogOnEvent_DL.ReadOnly = True
        Me.txt_N_AnalogOnEvent_DL.Size = New System.Drawing.Size(50, 21)
        Me.txt_N_AnalogOnEvent_DL.TabIndex = 23
        Me.txt_N_AnalogOnEvent_DL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_SlowAnalog_DL
        '
        Me.txt_N_SlowAnalog_DL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_SlowAnalog_DL.BackColor = System.Drawing.Color.PowderBlue
        Me.txt_N_SlowAnalog_DL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_SlowAnalog_DL.Location = New System.Drawing.Point(244, 88)
        Me.txt_N_SlowAnalog_DL.Name = "txt_N_SlowAnalog_DL"
        Me.txt_N_SlowAnalog_DL.ReadOnly = True
        Me.txt_N_SlowAnalog_DL.Size = New System.Drawing.Size(50, 21)
        Me.txt_N_SlowAnalog_DL.TabIndex = 22
        Me.txt_N_SlowAnalog_DL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_FastAnalog_DL
        '
        Me.txt_N_FastAnalog_DL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_FastAnalog_DL.BackColor = System.Drawing.Color.PowderBlue
        Me.txt_N_FastAnalog_DL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_FastAnalog_DL.Location = New System.Drawing.Point(244, 63)
        Me.txt_N_FastAnalog_DL.Name = "txt_N_FastAnalog_DL"
        Me.txt_N_FastAnalog_DL.ReadOnly = True
        Me.txt_N_FastAnalog_DL.Size = New System.Drawing.Size(50, 21)
        Me.txt_N_FastAnalog_DL.TabIndex = 21
        Me.txt_N_FastAnalog_DL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_Event_DL
        '
        Me.txt_N_Event_DL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_Event_DL.BackColor = System.Drawing.Color.PowderBlue
        Me.txt_N_Event_DL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_Event_DL.Location = New System.Drawing.Point(244, 38)
        Me.txt_N_Event_DL.Name = "txt_N_Event_DL"
        Me.txt_N_Event_DL.ReadOnly = True
        Me.txt_N_Event_DL.Size = New System.Drawing.Size(50, 21)
        Me.txt_N_Event_DL.TabIndex = 20
        Me.txt_N_Event_DL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRecord_Col_New
        '
        Me.lblRecord_Col_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_Col_New.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_Col_New.Location = New System.Drawing.Point(196, 11)
        Me.lblRecord_Col_New.Name = "lblRecord_Col_New"
        Me.lblRecord_Col_New.Size = New System.Drawing.Size(41, 25)
        Me.lblRecord_Col_New.TabIndex = 19
        Me.lblRecord_Col_New.Text = "New"
        Me.lblRecord_Col_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRecord_Col_Tot
        '
        Me.lblRecord_Col_Tot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_Col_Tot.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_Col_Tot.Location = New System.Drawing.Point(146, 11)
        Me.lblRecord_Col_Tot.Name = "lblRecord_Col_Tot"
        Me.lblRecord_Col_Tot.Size = New System.Drawing.Size(51, 25)
        Me.lblRecord_Col_Tot.TabIndex = 18
        Me.lblRecord_Col_Tot.Text = "On Board"
        Me.lblRecord_Col_Tot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_N_TotalRecords_New
        '
        Me.txt_N_TotalRecords_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_TotalRecords_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txt_N_TotalRecords_New.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_TotalRecords_New.Location = New System.Drawing.Point(201, 176)
        Me.txt_N_TotalRecords_New.Name = "txt_N_TotalRecords_New"
        Me.txt_N_TotalRecords_New.ReadOnly = True
        Me.txt_N_TotalRecords_New.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_TotalRecords_New.TabIndex = 17
        Me.txt_N_TotalRecords_New.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_AnalogOnEvent_New
        '
        Me.txt_N_AnalogOnEvent_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_AnalogOnEvent_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txt_N_AnalogOnEvent_New.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_AnalogOnEvent_New.Location = New System.Drawing.Point(201, 112)
        Me.txt_N_AnalogOnEvent_New.Name = "txt_N_AnalogOnEvent_New"
        Me.txt_N_AnalogOnEvent_New.ReadOnly = True
        Me.txt_N_AnalogOnEvent_New.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_AnalogOnEvent_New.TabIndex = 16
        Me.txt_N_AnalogOnEvent_New.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_SlowAnalog_New
        '
        Me.txt_N_SlowAnalog_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_SlowAnalog_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txt_N_SlowAnalog_New.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_SlowAnalog_New.Location = New System.Drawing.Point(201, 88)
        Me.txt_N_SlowAnalog_New.Name = "txt_N_SlowAnalog_New"
        Me.txt_N_SlowAnalog_New.ReadOnly = True
        Me.txt_N_SlowAnalog_New.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_SlowAnalog_New.TabIndex = 15
        Me.txt_N_SlowAnalog_New.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_FastAnalog_New
        '
        Me.txt_N_FastAnalog_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_FastAnalog_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txt_N_FastAnalog_New.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_FastAnalog_New.Location = New System.Drawing.Point(201, 63)
        Me.txt_N_FastAnalog_New.Name = "txt_N_FastAnalog_New"
        Me.txt_N_FastAnalog_New.ReadOnly = True
        Me.txt_N_FastAnalog_New.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_FastAnalog_New.TabIndex = 14
        Me.txt_N_FastAnalog_New.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_Event_New
        '
        Me.txt_N_Event_New.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_Event_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txt_N_Event_New.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_Event_New.Location = New System.Drawing.Point(201, 38)
        Me.txt_N_Event_New.Name = "txt_N_Event_New"
        Me.txt_N_Event_New.ReadOnly = True
        Me.txt_N_Event_New.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_Event_New.TabIndex = 13
        Me.txt_N_Event_New.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_N_TotalRecords
        '
        Me.txt_N_TotalRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_TotalRecords.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_N_TotalRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_TotalRecords.Location = New System.Drawing.Point(157, 176)
        Me.txt_N_TotalRecords.Name = "txt_N_TotalRecords"
        Me.txt_N_TotalRecords.ReadOnly = True
        Me.txt_N_TotalRecords.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_TotalRecords.TabIndex = 12
        Me.txt_N_TotalRecords.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRecord_Total
        '
        Me.lblRecord_Total.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_Total.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_Total.Location = New System.Drawing.Point(6, 181)
        Me.lblRecord_Total.Name = "lblRecord_Total"
        Me.lblRecord_Total.Size = New System.Drawing.Size(146, 16)
        Me.lblRecord_Total.TabIndex = 11
        Me.lblRecord_Total.Text = "Total records"
        '
        'txt_N_AnalogOnEvent
        '
        Me.txt_N_AnalogOnEvent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_AnalogOnEvent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_N_AnalogOnEvent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_AnalogOnEvent.Location = New System.Drawing.Point(157, 112)
        Me.txt_N_AnalogOnEvent.Name = "txt_N_AnalogOnEvent"
        Me.txt_N_AnalogOnEvent.ReadOnly = True
        Me.txt_N_AnalogOnEvent.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_AnalogOnEvent.TabIndex = 9
        Me.txt_N_AnalogOnEvent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRecord_AnalogOnEvent
        '
        Me.lblRecord_AnalogOnEvent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_AnalogOnEvent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_AnalogOnEvent.Location = New System.Drawing.Point(6, 117)
        Me.lblRecord_AnalogOnEvent.Name = "lblRecord_AnalogOnEvent"
        Me.lblRecord_AnalogOnEvent.Size = New System.Drawing.Size(146, 16)
        Me.lblRecord_AnalogOnEvent.TabIndex = 8
        Me.lblRecord_AnalogOnEvent.Text = "Analog On Event N."
        '
        'txt_N_SlowAnalog
        '
        Me.txt_N_SlowAnalog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_SlowAnalog.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_N_SlowAnalog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_SlowAnalog.Location = New System.Drawing.Point(157, 88)
        Me.txt_N_SlowAnalog.Name = "txt_N_SlowAnalog"
        Me.txt_N_SlowAnalog.ReadOnly = True
        Me.txt_N_SlowAnalog.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_SlowAnalog.TabIndex = 7
        Me.txt_N_SlowAnalog.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRecord_SlowAnalog
        '
        Me.lblRecord_SlowAnalog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_SlowAnalog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_SlowAnalog.Location = New System.Drawing.Point(6, 93)
        Me.lblRecord_SlowAnalog.Name = "lblRecord_SlowAnalog"
        Me.lblRecord_SlowAnalog.Size = New System.Drawing.Size(145, 16)
        Me.lblRecord_SlowAnalog.TabIndex = 6
        Me.lblRecord_SlowAnalog.Text = "Slow Analog N."
        '
        'txt_N_FastAnalog
        '
        Me.txt_N_FastAnalog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_FastAnalog.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_N_FastAnalog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_FastAnalog.Location = New System.Drawing.Point(157, 63)
        Me.txt_N_FastAnalog.Name = "txt_N_FastAnalog"
        Me.txt_N_FastAnalog.ReadOnly = True
        Me.txt_N_FastAnalog.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_FastAnalog.TabIndex = 5
        Me.txt_N_FastAnalog.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRecord_FastAnalog
        '
        Me.lblRecord_FastAnalog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_FastAnalog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_FastAnalog.Location = New System.Drawing.Point(6, 68)
        Me.lblRecord_FastAnalog.Name = "lblRecord_FastAnalog"
        Me.lblRecord_FastAnalog.Size = New System.Drawing.Size(146, 17)
        Me.lblRecord_FastAnalog.TabIndex = 4
        Me.lblRecord_FastAnalog.Text = "Fast Analog N."
        '
        'txt_N_Event
        '
        Me.txt_N_Event.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_N_Event.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_N_Event.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_N_Event.Location = New System.Drawing.Point(157, 37)
        Me.txt_N_Event.Name = "txt_N_Event"
        Me.txt_N_Event.ReadOnly = True
        Me.txt_N_Event.Size = New System.Drawing.Size(38, 21)
        Me.txt_N_Event.TabIndex = 3
        Me.txt_N_Event.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRecord_Events
        '
        Me.lblRecord_Events.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecord_Events.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecord_Events.Location = New System.Drawing.Point(6, 42)
        Me.lblRecord_Events.Name = "lblRecord_Events"
        Me.lblRecord_Events.Size = New System.Drawing.Size(146, 17)
        Me.lblRecord_Events.TabIndex = 0
        Me.lblRecord_Events.Text = "Events N."
        '
        'txtFileLevel
        '
        Me.txtFileLevel.Location = New System.Drawing.Point(196, 446)
        Me.txtFileLevel.Name = "txtFileLevel"
        Me.txtFileLevel.Size = New System.Drawing.Size(51, 21)
        Me.txtFileLevel.TabIndex = 169
        Me.txtFileLevel.Visible = False
        '
        'btGetFileLevel
        '
        Me.btGetFileLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGetFileLevel.Location = New System.Drawing.Point(98, 446)
        Me.btGetFileLevel.Name = "btGetFileLevel"
        Me.btGetFileLevel.Size = New System.Drawing.Size(94, 23)
        Me.btGetFileLevel.TabIndex = 168
        Me.btGetFileLevel.Text = "Leggi FileLevel"
        Me.btGetFileLevel.UseVisualStyleBackColor = True
        Me.btGetFileLevel.Visible = False
        '
        'txtFileNameForFileLevel
        '
        Me.txtFileNameForFileLevel.Location = New System.Drawing.Point(6, 447)
        Me.txtFileNameForFileLevel.Name = "txtFileNameForFileLevel"
        Me.txtFileNameForFileLevel.Size = New System.Drawing.Size(88, 21)
        Me.txtFileNameForFileLevel.TabIndex = 167
        Me.txtFileNameForFileLevel.Text = "provaF2.txt"
        Me.txtFileNameForFileLevel.Visible = False
        '
        'btErrorSim
        '
        Me.btErrorSim.Location = New System.Drawing.Point(169, 347)
        Me.btErrorSim.Name = "btErrorSim"
        Me.btErrorSim.Size = New System.Drawing.Size(87, 50)
        Me.btErrorSim.TabIndex = 166
        Me.btErrorSim.Text = "Error Simulation"
        Me.btErrorSim.UseVisualStyleBackColor = True
        Me.btErrorSim.Visible = False
        '
        'btSavedData
        '
        Me.btSavedData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSavedData.BackColor = System.Drawing.Color.Transparent
        Me.btSavedData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSavedData.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btSavedData.Image = My.Resources.Resources.STORICO2_blue_40x48
        Me.btSavedData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btSavedData.Location = New System.Drawing.Point(476, 368)
        Me.btSavedData.MaximumSize = New System.Drawing.Size(400, 80)
        Me.btSavedData.Name = "btSavedData"
        Me.btSavedData.Size = New System.Drawing.Size(294, 56)
        Me.btSavedData.TabIndex = 162
        Me.btSavedData.Text = "View Saved Data"
        Me.btSavedData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btSavedData.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.MidnightBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.lblModbusSelection)
        Me.Panel1.Location = New System.Drawing.Point(3, 241)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(257, 88)
        Me.Panel1.TabIndex = 161
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 23)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(253, 61)
        Me.Panel2.TabIndex = 142
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Panel3.Controls.Add(Me.LblMBAddr)
        Me.Panel3.Controls.Add(Me.txtMBAddr)
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(246, 55)
        Me.Panel3.TabIndex = 0
        '
        'LblMBAddr
        '
        Me.LblMBAddr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMBAddr.Location = New System.Drawing.Point(7, 9)
        Me.LblMBAddr.Name = "LblMBAddr"
        Me.LblMBAddr.Size = New System.Drawing.Size(233, 14)
        Me.LblMBAddr.TabIndex = 5
        Me.LblMBAddr.Text = "MODBUS address"
        Me.LblMBAddr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMBAddr
        '
        Me.txtMBAddr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMBAddr.Location = New System.Drawing.Point(104, 26)
        Me.txtMBAddr.Name = "txtMBAddr"
        Me.txtMBAddr.Size = New System.Drawing.Size(42, 22)
        Me.txtMBAddr.TabIndex = 4
        Me.txtMBAddr.Text = "1"
        Me.txtMBAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblModbusSelection
        '
        Me.lblModbusSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModbusSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModbusSelection.ForeColor = System.Drawing.Color.Gold
        Me.lblModbusSelection.Location = New System.Drawing.Point(3, 3)
        Me.lblModbusSelection.Name = "lblModbusSelection"
        Me.lblModbusSelection.Size = New System.Drawing.Size(246, 13)
        Me.lblModbusSelection.TabIndex = 141
        Me.lblModbusSelection.Text = "Modbus network"
        Me.lblModbusSelection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblConnect
        '
        Me.lblConnect.BackColor = System.Drawing.Color.Transparent
        Me.lblConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnect.Location = New System.Drawing.Point(28, 397)
        Me.lblConnect.Name = "lblConnect"
        Me.lblConnect.Size = New System.Drawing.Size(200, 20)
        Me.lblConnect.TabIndex = 158
        Me.lblConnect.Text = "Connect"
        Me.lblConnect.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPlantName
        '
        Me.lblPlantName.AutoSize = True
        Me.lblPlantName.BackColor = System.Drawing.Color.Transparent
        Me.lblPlantName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlantName.Location = New System.Drawing.Point(271, 430)
        Me.lblPlantName.Name = "lblPlantName"
        Me.lblPlantName.Size = New System.Drawing.Size(72, 13)
        Me.lblPlantName.TabIndex = 157
        Me.lblPlantName.Text = "Plant Name"
        '
        'txtBoardPlantName
        '
        Me.txtBoardPlantName.BackColor = System.Drawing.Color.Cornsilk
        Me.txtBoardPlantName.Location = New System.Drawing.Point(274, 445)
        Me.txtBoardPlantName.Name = "txtBoardPlantName"
        Me.txtBoardPlantName.ReadOnly = True
        Me.txtBoardPlantName.Size = New System.Drawing.Size(173, 21)
        Me.txtBoardPlantName.TabIndex = 156
        '
        'Pic_Connection
        '
        Me.Pic_Connection.BackColor = System.Drawing.Color.Transparent
        Me.Pic_Connection.Image = My.Resources.Resources.Connect_50
        Me.Pic_Connection.Location = New System.Drawing.Point(99, 335)
        Me.Pic_Connection.Name = "Pic_Connection"
        Me.Pic_Connection.Size = New System.Drawing.Size(61, 61)
        Me.Pic_Connection.TabIndex = 155
        Me.Pic_Connection.TabStop = False
        '
        'lblIdCode
        '
        Me.lblIdCode.AutoSize = True
        Me.lblIdCode.BackColor = System.Drawing.Color.Transparent
        Me.lblIdCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdCode.Location = New System.Drawing.Point(271, 388)
        Me.lblIdCode.Name = "lblIdCode"
        Me.lblIdCode.Size = New System.Drawing.Size(53, 13)
        Me.lblIdCode.TabIndex = 154
        Me.lblIdCode.Text = "ID Code"
        '
        'txtIdCode
        '
        Me.txtIdCode.BackColor = System.Drawing.Color.Cornsilk
        Me.txtIdCode.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdCode.Location = New System.Drawing.Point(274, 404)
        Me.txtIdCode.Name = "txtIdCode"
        Me.txtIdCode.ReadOnly = True
        Me.txtIdCode.Size = New System.Drawing.Size(124, 22)
        Me.txtIdCode.TabIndex = 153
        Me.txtIdCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBoardType
        '
        Me.txtBoardType.BackColor = System.Drawing.Color.Cornsilk
        Me.txtBoardType.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBoardType.Location = New System.Drawing.Point(266, 21)
        Me.txtBoardType.Name = "txtBoardType"
        Me.txtBoardType.ReadOnly = True
        Me.txtBoardType.Size = New System.Drawing.Size(204, 29)
        Me.txtBoardType.TabIndex = 143
        Me.txtBoardType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBoardCode
        '
        Me.txtBoardCode.BackColor = System.Drawing.Color.Cornsilk
        Me.txtBoardCode.Location = New System.Drawing.Point(270, 310)
        Me.txtBoardCode.Multiline = True
        Me.txtBoardCode.Name = "txtBoardCode"
        Me.txtBoardCode.ReadOnly = True
        Me.txtBoardCode.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBoardCode.Size = New System.Drawing.Size(198, 74)
        Me.txtBoardCode.TabIndex = 142
        '
        'Panel_Interface
        '
        Me.Panel_Interface.BackColor = System.Drawing.Color.MidnightBlue
        Me.Panel_Interface.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_Interface.Controls.Add(Me.lblInterfaceSelection)
        Me.Panel_Interface.Controls.Add(Me.TabControlInterface)
        Me.Panel_Interface.Location = New System.Drawing.Point(3, 3)
        Me.Panel_Interface.Name = "Panel_Interface"
        Me.Panel_Interface.Size = New System.Drawing.Size(257, 236)
        Me.Panel_Interface.TabIndex = 140
        '
        'lblInterfaceSelection
        '
        Me.lblInterfaceSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInterfaceSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterfaceSelection.ForeColor = System.Drawing.Color.Gold
        Me.lblInterfaceSelection.Location = New System.Drawing.Point(3, 5)
        Me.lblInterfaceSelection.Name = "lblInterfaceSelection"
        Me.lblInterfaceSelection.Size = New System.Drawing.Size(246, 13)
        Me.lblInterfaceSelection.TabIndex = 141
        Me.lblInterfaceSelection.Text = "Interface selection"
        Me.lblInterfaceSelection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControlInterface
        '
        Me.TabControlInterface.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControlInterface.Controls.Add(Me.TP_SerialPort)
        Me.TabControlInterface.Controls.Add(Me.TP_Ethernet)
        Me.TabControlInterface.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabControlInterface.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControlInterface.ItemSize = New System.Drawing.Size(86, 23)
        Me.TabControlInterface.Location = New System.Drawing.Point(0, 28)
        Me.TabControlInterface.Name = "TabControlInterface"
        Me.TabControlInterface.Padding = New System.Drawing.Point(8, 3)
        Me.TabControlInterface.SelectedIndex = 0
        Me.TabControlInterface.Size = New System.Drawing.Size(253, 204)
        Me.TabControlInterface.TabIndex = 140
        '
        'TP_SerialPort
        '
        Me.TP_SerialPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.TP_SerialPort.Controls.Add(Me.PictureBox2)
        Me.TP_SerialPort.Controls.Add(Me.PictureBox1)
        Me.TP_SerialPort.Controls.Add(Me.lblSerialPort_Handshake)
        Me.TP_SerialPort.Controls.Add(Me.cboHandshake)
        Me.TP_SerialPort.Controls.Add(Me.cboStopBit)
        Me.TP_SerialPort.Controls.Add(Me.lblSerialPort_StopBit)
        Me.TP_SerialPort.Controls.Add(Me.cboNBit)
        Me.TP_SerialPort.Controls.Add(Me.lblSerialPort_NBit)
        Me.TP_SerialPort.Controls.Add(Me.cboParity)
        Me.TP_SerialPort.Controls.Add(Me.lblSerialPort_Parity)
        Me.TP_SerialPort.Controls.Add(Me.cboBaud)
        Me.TP_SerialPort.Controls.Add(Me.lblSerialPort_Baud)
        Me.TP_SerialPort.Controls.Add(Me.lblSerialPort_COM)
        Me.TP_SerialPort.Controls.Add(Me.cboCOMPorts)
        Me.TP_SerialPort.Location = New System.Drawing.Point(4, 27)
        Me.TP_SerialPort.Name = "TP_SerialPort"
        Me.TP_SerialPort.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_SerialPort.Size = New System.Drawing.Size(245, 173)
        Me.TP_SerialPort.TabIndex = 0
        Me.TP_SerialPort.Text = "Serial Port"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.RS232_50x32
        Me.PictureBox2.Location = New System.Drawing.Point(9, 50)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(54, 26)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 170
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.USB_50x26
        Me.PictureBox1.Location = New System.Drawing.Point(9, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(54, 26)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 169
        Me.PictureBox1.TabStop = False
        '
        'lblSerialPort_Handshake
        '
        Me.lblSerialPort_Handshake.AutoSize = True
        Me.lblSerialPort_Handshake.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialPort_Handshake.Location = New System.Drawing.Point(77, 147)
        Me.lblSerialPort_Handshake.Name = "lblSerialPort_Handshake"
        Me.lblSerialPort_Handshake.Size = New System.Drawing.Size(71, 13)
        Me.lblSerialPort_Handshake.TabIndex = 16
        Me.lblSerialPort_Handshake.Text = "Handshake"
        '
        'cboHandshake
        '
        Me.cboHandshake.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHandshake.FormattingEnabled = True
        Me.cboHandshake.Items.AddRange(New Object() {"None", "Hardware (RTS)", "Xon/Xoff", "Xon/Xoff + Hardware (RTS)"})
        Me.cboHandshake.Location = New System.Drawing.Point(155, 142)
        Me.cboHandshake.Name = "cboHandshake"
        Me.cboHandshake.Size = New System.Drawing.Size(84, 23)
        Me.cboHandshake.TabIndex = 15
        Me.cboHandshake.Text = "None"
        '
        'cboStopBit
        '
        Me.cboStopBit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStopBit.FormattingEnabled = True
        Me.cboStopBit.Items.AddRange(New Object() {"None", "1", "1.5", "2"})
        Me.cboStopBit.Location = New System.Drawing.Point(155, 115)
        Me.cboStopBit.Name = "cboStopBit"
        Me.cboStopBit.Size = New System.Drawing.Size(84, 23)
        Me.cboStopBit.TabIndex = 14
        Me.cboStopBit.Text = "1"
        '
        'lblSerialPort_StopBit
        '
        Me.lblSerialPort_StopBit.AutoSize = True
        Me.lblSerialPort_StopBit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialPort_StopBit.Location = New System.Drawing.Point(76, 120)
        Me.lblSerialPort_StopBit.Name = "lblSerialPort_StopBit"
        Me.lblSerialPort_StopBit.Size = New System.Drawing.Size(52, 13)
        Me.lblSerialPort_StopBit.TabIndex = 13
        Me.lblSerialPort_StopBit.Text = "Stop Bit"
        '
        'cboNBit
        '
        Me.cboNBit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboNBit.FormattingEnabled = True
        Me.cboNBit.Items.AddRange(New Object() {"8", "7", "6", "5"})
        Me.cboNBit.Location = New System.Drawing.Point(155, 88)
        Me.cboNBit.Name = "cboNBit"
        Me.cboNBit.Size = New System.Drawing.Size(84, 23)
        Me.cboNBit.TabIndex = 12
        Me.cboNBit.Text = "8"
        '
        'lblSerialPort_NBit
        '
        Me.lblSerialPort_NBit.AutoSize = True
        Me.lblSerialPort_NBit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialPort_NBit.Location = New System.Drawing.Point(76, 94)
        Me.lblSerialPort_NBit.Name = "lblSerialPort_NBit"
        Me.lblSerialPort_NBit.Size = New System.Drawing.Size(35, 13)
        Me.lblSerialPort_NBit.TabIndex = 11
        Me.lblSerialPort_NBit.Text = "N.Bit"
        '
        'cboParity
        '
        Me.cboParity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboParity.FormattingEnabled = True
        Me.cboParity.Items.AddRange(New Object() {"None", "Even", "Odd", "Mark", "Space"})
        Me.cboParity.Location = New System.Drawing.Point(155, 61)
        Me.cboParity.Name = "cboParity"
        Me.cboParity.Size = New System.Drawing.Size(84, 23)
        Me.cboParity.TabIndex = 10
        Me.cboParity.Text = "None"
        '
        'lblSerialPort_Parity
        '
        Me.lblSerialPort_Parity.AutoSize = True
        Me.lblSerialPort_Parity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialPort_Parity.Location = New System.Drawing.Point(76, 67)
        Me.lblSerialPort_Parity.Name = "lblSerialPort_Parity"
        Me.lblSerialPort_Parity.Size = New System.Drawing.Size(39, 13)
        Me.lblSerialPort_Parity.TabIndex = 9
        Me.lblSerialPort_Parity.Text = "Parity"
        '
        'cboBaud
        '
        Me.cboBaud.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBaud.FormattingEnabled = True
        Me.cboBaud.Items.AddRange(New Object() {"110", "300", "600", "1200", "2400", "4800", "9600", "14400", "19200", "38400", "56000", "57600", "115200", "128000", "256000"})
        Me.cboBaud.Location = New System.Drawing.Point(155, 34)
        Me.cboBaud.Name = "cboBaud"
        Me.cboBaud.Size = New System.Drawing.Size(84, 23)
        Me.cboBaud.TabIndex = 8
        Me.cboBaud.Text = "9600"
        '
        'lblSerialPort_Baud
        '
        Me.lblSerialPort_Baud.AutoSize = True
        Me.lblSerialPort_Baud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialPort_Baud.Location = New System.Drawing.Point(76, 39)
        Me.lblSerialPort_Baud.Name = "lblSerialPort_Baud"
        Me.lblSerialPort_Baud.Size = New System.Drawing.Size(36, 13)
        Me.lblSerialPort_Baud.TabIndex = 7
        Me.lblSerialPort_Baud.Text = "Baud"
        '
        'lblSerialPort_COM
        '
        Me.lblSerialPort_COM.AutoSize = True
        Me.lblSerialPort_COM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialPort_COM.Location = New System.Drawing.Point(76, 12)
        Me.lblSerialPort_COM.Name = "lblSerialPort_COM"
        Me.lblSerialPort_COM.Size = New System.Drawing.Size(66, 13)
        Me.lblSerialPort_COM.TabIndex = 6
        Me.lblSerialPort_COM.Text = "Serial Port"
        '
        'cboCOMPorts
        '
        Me.cboCOMPorts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCOMPorts.FormattingEnabled = True
        Me.cboCOMPorts.Location = New System.Drawing.Point(155, 7)
        Me.cboCOMPorts.Name = "cboCOMPorts"
        Me.cboCOMPorts.Size = New System.Drawing.Size(84, 23)
        Me.cboCOMPorts.TabIndex = 5
        Me.cboCOMPorts.Text = "COM1"
        '
        'TP_Ethernet
        '
        Me.TP_Ethernet.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TP_Ethernet.Controls.Add(Me.PicEthernet)
        Me.TP_Ethernet.Controls.Add(Me.lblGateway)
        Me.TP_Ethernet.Controls.Add(Me.lblTcpPort)
        Me.TP_Ethernet.Controls.Add(Me.txt_TcpPort)
        Me.TP_Ethernet.Controls.Add(Me.lblIpAddress)
        Me.TP_Ethernet.Controls.Add(Me.txt_IPAddress)
        Me.TP_Ethernet.Location = New System.Drawing.Point(4, 27)
        Me.TP_Ethernet.Name = "TP_Ethernet"
        Me.TP_Ethernet.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Ethernet.Size = New System.Drawing.Size(245, 173)
        Me.TP_Ethernet.TabIndex = 1
        Me.TP_Ethernet.Text = "Ethernet"
        '
        'PicEthernet
        '
        Me.PicEthernet.Image = My.Resources.Resources.Ethernet_32x32
        Me.PicEthernet.Location = New System.Drawing.Point(12, 12)
        Me.PicEthernet.Name = "PicEthernet"
        Me.PicEthernet.Size = New System.Drawing.Size(56, 50)
        Me.PicEthernet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicEthernet.TabIndex = 131
        Me.PicEthernet.TabStop = False
        '
        'lblGateway
        '
        Me.lblGateway.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGateway.Location = New System.Drawing.Point(95, 3)
        Me.lblGateway.Name = "lblGateway"
        Me.lblGateway.Size = New System.Drawing.Size(144, 33)
        Me.lblGateway.TabIndex = 130
        Me.lblGateway.Text = "ETHERNET-TCP"
        Me.lblGateway.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTcpPort
        '
        Me.lblTcpPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTcpPort.Location = New System.Drawing.Point(100, 100)
        Me.lblTcpPort.Name = "lblTcpPort"
        Me.lblTcpPort.Size = New System.Drawing.Size(89, 18)
        Me.lblTcpPort.TabIndex = 129
        Me.lblTcpPort.Text = "Tcp Port"
        Me.lblTcpPort.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txt_TcpPort
        '
        Me.txt_TcpPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TcpPort.Location = New System.Drawing.Point(189, 101)
        Me.txt_TcpPort.Name = "txt_TcpPort"
        Me.txt_TcpPort.Size = New System.Drawing.Size(49, 20)
        Me.txt_TcpPort.TabIndex = 128
        Me.txt_TcpPort.Text = "502"
        Me.txt_TcpPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIpAddress
        '
        Me.lblIpAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIpAddress.Location = New System.Drawing.Point(97, 54)
        Me.lblIpAddress.Name = "lblIpAddress"
        Me.lblIpAddress.Size = New System.Drawing.Size(144, 18)
        Me.lblIpAddress.TabIndex = 127
        Me.lblIpAddress.Text = "IP Address"
        Me.lblIpAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_IPAddress
        '
        Me.txt_IPAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IPAddress.Location = New System.Drawing.Point(96, 75)
        Me.txt_IPAddress.Name = "txt_IPAddress"
        Me.txt_IPAddress.Size = New System.Drawing.Size(144, 20)
        Me.txt_IPAddress.TabIndex = 125
        Me.txt_IPAddress.Text = "192.168.1.113"
        Me.txt_IPAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.SkyBlue
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Location = New System.Drawing.Point(4, 419)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(251, 25)
        Me.lblMessage.TabIndex = 128
        Me.lblMessage.Text = "Not Connected"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PicLogo
        '
        Me.PicLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicLogo.BackColor = System.Drawing.Color.White
        Me.PicLogo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicLogo.Image = My.Resources.Resources.MA_Blue_Logo_RGB
        Me.PicLogo.Location = New System.Drawing.Point(622, 430)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(148, 43)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicLogo.TabIndex = 123
        Me.PicLogo.TabStop = False
        '
        'LblBoardType
        '
        Me.LblBoardType.AutoSize = True
        Me.LblBoardType.BackColor = System.Drawing.Color.Transparent
        Me.LblBoardType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBoardType.Location = New System.Drawing.Point(270, 5)
        Me.LblBoardType.Name = "LblBoardType"
        Me.LblBoardType.Size = New System.Drawing.Size(72, 13)
        Me.LblBoardType.TabIndex = 118
        Me.LblBoardType.Text = "Board Type"
        '
        'PicBoard
        '
        Me.PicBoard.BackColor = System.Drawing.Color.Transparent
        Me.PicBoard.Location = New System.Drawing.Point(263, 54)
        Me.PicBoard.Name = "PicBoard"
        Me.PicBoard.Size = New System.Drawing.Size(207, 253)
        Me.PicBoard.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicBoard.TabIndex = 116
        Me.PicBoard.TabStop = False
        '
        'lblDisconnect
        '
        Me.lblDisconnect.BackColor = System.Drawing.Color.Transparent
        Me.lblDisconnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisconnect.Location = New System.Drawing.Point(28, 399)
        Me.lblDisconnect.Name = "lblDisconnect"
        Me.lblDisconnect.Size = New System.Drawing.Size(200, 20)
        Me.lblDisconnect.TabIndex = 159
        Me.lblDisconnect.Text = "Disconnect"
        Me.lblDisconnect.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Tab_Events
        '
        Me.Tab_Events.Controls.Add(Me.DataGrid_Events)
        Me.Tab_Events.Controls.Add(Me.BtHist_Eve_Analog)
        Me.Tab_Events.Controls.Add(Me.LblHisEventRec)
        Me.Tab_Events.Location = New System.Drawing.Point(4, 34)
        Me.Tab_Events.Name = "Tab_Events"
        Me.Tab_Events.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Events.Size = New System.Drawing.Size(773, 476)
        Me.Tab_Events.TabIndex = 1
        Me.Tab_Events.Text = "Events"
        Me.Tab_Events.UseVisualStyleBackColor = True
        '
        'DataGrid_Events
        '
        Me.DataGrid_Events.AllowUserToAddRows = False
        Me.DataGrid_Events.AllowUserToDeleteRows = False
        Me.DataGrid_Events.AllowUserToOrderColumns = True
        Me.DataGrid_Events.AllowUserToResizeRows = False
        Me.DataGrid_Events.BackgroundColor = System.Drawing.Color.Teal
        Me.DataGrid_Events.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Events.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Events.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid_Events.Name = "DataGrid_Events"
        Me.DataGrid_Events.ReadOnly = True
        Me.DataGrid_Events.Size = New System.Drawing.Size(767, 470)
        Me.DataGrid_Events.TabIndex = 137
        '
        'BtHist_Eve_Analog
        '
        Me.BtHist_Eve_Analog.BackColor = System.Drawing.Color.BurlyWood
        Me.BtHist_Eve_Analog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtHist_Eve_Analog.Location = New System.Drawing.Point(789, 3)
        Me.BtHist_Eve_Analog.Name = "BtHist_Eve_Analog"
        Me.BtHist_Eve_Analog.Size = New System.Drawing.Size(108, 39)
        Me.BtHist_Eve_Analog.TabIndex = 135
        Me.BtHist_Eve_Analog.Text = "Event Analog Data"
        Me.BtHist_Eve_Analog.UseVisualStyleBackColor = False
        Me.BtHist_Eve_Analog.Visible = False
        '
        'LblHisEventRec
        '
        Me.LblHisEventRec.AutoSize = True
        Me.LblHisEventRec.Location = New System.Drawing.Point(657, 12)
        Me.LblHisEventRec.Name = "LblHisEventRec"
        Me.LblHisEventRec.Size = New System.Drawing.Size(13, 13)
        Me.LblHisEventRec.TabIndex = 132
        Me.LblHisEventRec.Text = "0"
        '
        'Tab_Analog_Fast
        '
        Me.Tab_Analog_Fast.Controls.Add(Me.DataGrid_Analog_Fast)
        Me.Tab_Analog_Fast.Location = New System.Drawing.Point(4, 34)
        Me.Tab_Analog_Fast.Name = "Tab_Analog_Fast"
        Me.Tab_Analog_Fast.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Analog_Fast.Size = New System.Drawing.Size(773, 476)
        Me.Tab_Analog_Fast.TabIndex = 3
        Me.Tab_Analog_Fast.Text = "Fast Analog."
        Me.Tab_Analog_Fast.UseVisualStyleBackColor = True
        '
        'DataGrid_Analog_Fast
        '
        Me.DataGrid_Analog_Fast.AllowUserToAddRows = False
        Me.DataGrid_Analog_Fast.AllowUserToDeleteRows = False
        Me.DataGrid_Analog_Fast.AllowUserToOrderColumns = True
        Me.DataGrid_Analog_Fast.AllowUserToResizeRows = False
        Me.DataGrid_Analog_Fast.BackgroundColor = System.Drawing.Color.Teal
        Me.DataGrid_Analog_Fast.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Analog_Fast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Analog_Fast.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid_Analog_Fast.Name = "DataGrid_Analog_Fast"
        Me.DataGrid_Analog_Fast.ReadOnly = True
        Me.DataGrid_Analog_Fast.Size = New System.Drawing.Size(767, 470)
        Me.DataGrid_Analog_Fast.TabIndex = 1
        '
        'Tab_Analog_OnEvent
        '
        Me.Tab_Analog_OnEvent.Controls.Add(Me.DataGrid_Analog_OnEvent)
        Me.Tab_Analog_OnEvent.Location = New System.Drawing.Point(4, 34)
        Me.Tab_Analog_OnEvent.Name = "Tab_Analog_OnEvent"
        Me.Tab_Analog_OnEvent.Size = New System.Drawing.Size(774, 476)
        Me.Tab_Analog_OnEvent.TabIndex = 4
        Me.Tab_Analog_OnEvent.Text = "Analog. On Event"
        Me.Tab_Analog_OnEvent.UseVisualStyleBackColor = True
        '
        'DataGrid_Analog_OnEvent
        '
        Me.DataGrid_Analog_OnEvent.AllowUserToAddRows = False
        Me.DataGrid_Analog_OnEvent.AllowUserToDeleteRows = False
        Me.DataGrid_Analog_OnEvent.AllowUserToOrderColumns = True
        Me.DataGrid_Analog_OnEvent.AllowUserToResizeRows = False
        Me.DataGrid_Analog_OnEvent.BackgroundColor = System.Drawing.Color.Teal
        Me.DataGrid_Analog_OnEvent.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Analog_OnEvent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Analog_OnEvent.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_Analog_OnEvent.Name = "DataGrid_Analog_OnEvent"
        Me.DataGrid_Analog_OnEvent.ReadOnly = True
        Me.DataGrid_Analog_OnEvent.Size = New System.Drawing.Size(774, 476)
        Me.DataGrid_Analog_OnEvent.TabIndex = 3
        '
        'Col_N
        '
        Me.Col_N.FillWeight = 40.0!
        Me.Col_N.HeaderText = "N."
        Me.Col_N.Name = "Col_N"
        Me.Col_N.ReadOnly = True
        Me.Col_N.Width = 50
        '
        'Col_TimeStamp
        '
        Me.Col_TimeStamp.FillWeight = 90.0!
        Me.Col_TimeStamp.HeaderText = "TimeStamp"
        Me.Col_TimeStamp.Name = "Col_TimeStamp"
        Me.Col_TimeStamp.ReadOnly = True
        Me.Col_TimeStamp.Width = 90
        '
        'Col_DateTime
        '
        Me.Col_DateTime.FillWeight = 140.0!
        Me.Col_DateTime.HeaderText = "DateTime"
        Me.Col_DateTime.Name = "Col_DateTime"
        Me.Col_DateTime.ReadOnly = True
        Me.Col_DateTime.Width = 140
        '
        'Col_EID
        '
        Me.Col_EID.HeaderText = "Event ID"
        Me.Col_EID.Name = "Col_EID"
        Me.Col_EID.ReadOnly = True
        Me.Col_EID.Width = 50
        '
        'Col_AlarmCode
        '
        Me.Col_AlarmCode.HeaderText = "Alarm Code"
        Me.Col_AlarmCode.Name = "Col_AlarmCode"
        Me.Col_AlarmCode.ReadOnly = True
        Me.Col_AlarmCode.Width = 50
        '
        'Col_EventDes
        '
        Me.Col_EventDes.HeaderText = "Event Description"
        Me.Col_EventDes.Name = "Col_EventDes"
        Me.Col_EventDes.ReadOnly = True
        Me.Col_EventDes.Width = 150
        '
        'Col_EventDes2
        '
        Me.Col_EventDes2.FillWeight = 150.0!
        Me.Col_EventDes2.HeaderText = "Description from board"
        Me.Col_EventDes2.Name = "Col_EventDes2"
        Me.Col_EventDes2.ReadOnly = True
        Me.Col_EventDes2.Width = 150
        '
        'Col_Mode
        '
        Me.Col_Mode.FillWeight = 80.0!
        Me.Col_Mode.HeaderText = "Mode"
        Me.Col_Mode.Name = "Col_Mode"
        Me.Col_Mode.ReadOnly = True
        Me.Col_Mode.Width = 80
        '
        'Col_Engine
        '
        Me.Col_Engine.HeaderText = "Engine"
        Me.Col_Engine.Name = "Col_Engine"
        Me.Col_Engine.ReadOnly = True
        '
        'Col_Gen
        '
        Me.Col_Gen.HeaderText = "Generator"
        Me.Col_Gen.Name = "Col_Gen"
        Me.Col_Gen.ReadOnly = True
        '
        'Col_Mains
        '
        Me.Col_Mains.HeaderText = "Mains"
        Me.Col_Mains.Name = "Col_Mains"
        Me.Col_Mains.ReadOnly = True
        '
        'Col_KG_cmd
        '
        Me.Col_KG_cmd.HeaderText = "KG cmd"
        Me.Col_KG_cmd.Name = "Col_KG_cmd"
        Me.Col_KG_cmd.ReadOnly = True
        '
        'Col_KG_st
        '
        Me.Col_KG_st.HeaderText = "KG status"
        Me.Col_KG_st.Name = "Col_KG_st"
        Me.Col_KG_st.ReadOnly = True
        '
        'Col_KM_cmd
        '
        Me.Col_KM_cmd.HeaderText = "KM cmd"
        Me.Col_KM_cmd.Name = "Col_KM_cmd"
        Me.Col_KM_cmd.ReadOnly = True
        '
        'Col_KM_st
        '
        Me.Col_KM_st.HeaderText = "KM status"
        Me.Col_KM_st.Name = "Col_KM_st"
        Me.Col_KM_st.ReadOnly = True
        '
        'Col_MGCB_cmd
        '
        Me.Col_MGCB_cmd.HeaderText = "MGCB cmd"
        Me.Col_MGCB_cmd.Name = "Col_MGCB_cmd"
        Me.Col_MGCB_cmd.ReadOnly = True
        Me.Col_MGCB_cmd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Col_MGCB_st
        '
        Me.Col_MGCB_st.HeaderText = "MGCB status"
        Me.Col_MGCB_st.Name = "Col_MGCB_st"
        Me.Col_MGCB_st.ReadOnly = True
        Me.Col_MGCB_st.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Col_MCB_cmd
        '
        Me.Col_MCB_cmd.HeaderText = "MCB cmd"
        Me.Col_MCB_cmd.Name = "Col_MCB_cmd"
        Me.Col_MCB_cmd.ReadOnly = True
        Me.Col_MCB_cmd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Col_MCB_st
        '
        Me.Col_MCB_st.HeaderText = "MCB status"
        Me.Col_MCB_st.Name = "Col_MCB_st"
        Me.Col_MCB_st.ReadOnly = True
        Me.Col_MCB_st.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Col_Inputs
        '
        Me.Col_Inputs.HeaderText = "Active digital Inputs"
        Me.Col_Inputs.Name = "Col_Inputs"
        Me.Col_Inputs.ReadOnly = True
        '
        'Col_Anom
        '
        Me.Col_Anom.HeaderText = "Active anomalies"
        Me.Col_Anom.Name = "Col_Anom"
        Me.Col_Anom.ReadOnly = True
        '
        'Col_Des_Anom_1
        '
        Me.Col_Des_Anom_1.HeaderText = "Anomaly 1"
        Me.Col_Des_Anom_1.Name = "Col_Des_Anom_1"
        Me.Col_Des_Anom_1.ReadOnly = True
        '
        'Col_Des_Anom_2
        '
        Me.Col_Des_Anom_2.HeaderText = "Anomaly 2"
        Me.Col_Des_Anom_2.Name = "Col_Des_Anom_2"
        Me.Col_Des_Anom_2.ReadOnly = True
        '
        'Col_Des_Anom_3
        '
        Me.Col_Des_Anom_3.HeaderText = "Anomaly 3"
        Me.Col_Des_Anom_3.Name = "Col_Des_Anom_3"
        Me.Col_Des_Anom_3.ReadOnly = True
        '
        'Col_Des_Anom_4
        '
        Me.Col_Des_Anom_4.HeaderText = "Anomaly 4"
        Me.Col_Des_Anom_4.Name = "Col_Des_Anom_4"
        Me.Col_Des_Anom_4.ReadOnly = True
        '
        'Col_Ev_Brk_01_cmd
        '
        Me.Col_Ev_Brk_01_cmd.HeaderText = "GCB Command"
        Me.Col_Ev_Brk_01_cmd.Name = "Col_Ev_Brk_01_cmd"
        Me.Col_Ev_Brk_01_cmd.ReadOnly = True
        '
        'Col_Ev_Brk_01_st
        '
        Me.Col_Ev_Brk_01_st.HeaderText = "GCB Status"
        Me.Col_Ev_Brk_01_st.Name = "Col_Ev_Brk_01_st"
        Me.Col_Ev_Brk_01_st.ReadOnly = True
        '
        'Col_Ev_Brk_02_cmd
        '
        Me.Col_Ev_Brk_02_cmd.HeaderText = "BCB Command"
        Me.Col_Ev_Brk_02_cmd.Name = "Col_Ev_Brk_02_cmd"
        Me.Col_Ev_Brk_02_cmd.ReadOnly = True
        '
        'Col_Ev_Brk_02_st
        '
        Me.Col_Ev_Brk_02_st.HeaderText = "BCB Status"
        Me.Col_Ev_Brk_02_st.Name = "Col_Ev_Brk_02_st"
        Me.Col_Ev_Brk_02_st.ReadOnly = True
        '
        'Col_Ev_Brk_03_cmd
        '
        Me.Col_Ev_Brk_03_cmd.HeaderText = "LCB Command"
        Me.Col_Ev_Brk_03_cmd.Name = "Col_Ev_Brk_03_cmd"
        Me.Col_Ev_Brk_03_cmd.ReadOnly = True
        '
        'Col_Ev_Brk_03_st
        '
        Me.Col_Ev_Brk_03_st.HeaderText = "LCB Status"
        Me.Col_Ev_Brk_03_st.Name = "Col_Ev_Brk_03_st"
        Me.Col_Ev_Brk_03_st.ReadOnly = True
        '
        'Col_Ev_Brk_04_cmd
        '
        Me.Col_Ev_Brk_04_cmd.HeaderText = "ACB Command"
        Me.Col_Ev_Brk_04_cmd.Name = "Col_Ev_Brk_04_cmd"
        Me.Col_Ev_Brk_04_cmd.ReadOnly = True
        '
        'Col_Ev_Brk_04_st
        '
        Me.Col_Ev_Brk_04_st.HeaderText = "ACB Status"
        Me.Col_Ev_Brk_04_st.Name = "Col_Ev_Brk_04_st"
        Me.Col_Ev_Brk_04_st.ReadOnly = True
        '
        'Col_Ev_Input_01
        '
        Me.Col_Ev_Input_01.HeaderText = "Digital Inputs (board)"
        Me.Col_Ev_Input_01.Name = "Col_Ev_Input_01"
        Me.Col_Ev_Input_01.ReadOnly = True
        '
        'Col_Ev_Input_02
        '
        Me.Col_Ev_Input_02.HeaderText = "Digital Inputs (virtual)"
        Me.Col_Ev_Input_02.Name = "Col_Ev_Input_02"
        Me.Col_Ev_Input_02.ReadOnly = True
        '
        'Col_Ev_Input_03
        '
        Me.Col_Ev_Input_03.HeaderText = "Digital Inputs (DITEL1)"
        Me.Col_Ev_Input_03.Name = "Col_Ev_Input_03"
        Me.Col_Ev_Input_03.ReadOnly = True
        '
        'Col_Ev_Input_04
        '
        Me.Col_Ev_Input_04.HeaderText = "Digital Inputs (DITEL2)"
        Me.Col_Ev_Input_04.Name = "Col_Ev_Input_04"
        Me.Col_Ev_Input_04.ReadOnly = True
        '
        'Col_Ev_Meas_01
        '
        Me.Col_Ev_Meas_01.HeaderText = "Plant Batt. Volt."
        Me.Col_Ev_Meas_01.Name = "Col_Ev_Meas_01"
        Me.Col_Ev_Meas_01.ReadOnly = True
        '
        'Col_Ev_Meas_02
        '
        Me.Col_Ev_Meas_02.HeaderText = "Plant Batt. Curr."
        Me.Col_Ev_Meas_02.Name = "Col_Ev_Meas_02"
        Me.Col_Ev_Meas_02.ReadOnly = True
        '
        'Col_Ev_Meas_03
        '
        Me.Col_Ev_Meas_03.HeaderText = "Plant Batt.Charge Lev."
        Me.Col_Ev_Meas_03.Name = "Col_Ev_Meas_03"
        Me.Col_Ev_Meas_03.ReadOnly = True
        '
        'Col_Ev_Meas_04
        '
        Me.Col_Ev_Meas_04.HeaderText = "Meas.4"
        Me.Col_Ev_Meas_04.Name = "Col_Ev_Meas_04"
        Me.Col_Ev_Meas_04.ReadOnly = True
        '
        'Col_Ev_Meas_05
        '
        Me.Col_Ev_Meas_05.HeaderText = "Meas.5"
        Me.Col_Ev_Meas_05.Name = "Col_Ev_Meas_05"
        Me.Col_Ev_Meas_05.ReadOnly = True
        '
        'AF_Col_N
        '
        Me.AF_Col_N.FillWeight = 40.0!
        Me.AF_Col_N.HeaderText = "N."
        Me.AF_Col_N.Name = "AF_Col_N"
        Me.AF_Col_N.ReadOnly = True
        Me.AF_Col_N.Width = 50
        '
        'AF_Col_TimeStamp
        '
        Me.AF_Col_TimeStamp.HeaderText = "TimeStamp"
        Me.AF_Col_TimeStamp.Name = "AF_Col_TimeStamp"
        Me.AF_Col_TimeStamp.ReadOnly = True
        '
        'AF_Col_DateTime
        '
        Me.AF_Col_DateTime.FillWeight = 160.0!
        Me.AF_Col_DateTime.HeaderText = "DateTime"
        Me.AF_Col_DateTime.Name = "AF_Col_DateTime"
        Me.AF_Col_DateTime.ReadOnly = True
        Me.AF_Col_DateTime.Width = 160
        '
        'AF_Col_M_L1L2_V
        '
        Me.AF_Col_M_L1L2_V.FillWeight = 70.0!
        Me.AF_Col_M_L1L2_V.HeaderText = "Mains L1-L2 V"
        Me.AF_Col_M_L1L2_V.Name = "AF_Col_M_L1L2_V"
        Me.AF_Col_M_L1L2_V.ReadOnly = True
        Me.AF_Col_M_L1L2_V.Width = 70
        '
        'AF_Col_M_L2L3_V
        '
        Me.AF_Col_M_L2L3_V.FillWeight = 70.0!
        Me.AF_Col_M_L2L3_V.HeaderText = "Mains L2-L3 V"
        Me.AF_Col_M_L2L3_V.Name = "AF_Col_M_L2L3_V"
        Me.AF_Col_M_L2L3_V.ReadOnly = True
        Me.AF_Col_M_L2L3_V.Width = 70
        '
        'AF_Col_M_L3L1_V
        '
        Me.AF_Col_M_L3L1_V.FillWeight = 70.0!
        Me.AF_Col_M_L3L1_V.HeaderText = "Mains L3-L1 V"
        Me.AF_Col_M_L3L1_V.Name = "AF_Col_M_L3L1_V"
        Me.AF_Col_M_L3L1_V.ReadOnly = True
        Me.AF_Col_M_L3L1_V.Width = 70
        '
        'AF_Col_MainsFreq
        '
        Me.AF_Col_MainsFreq.HeaderText = "Mains Freq."
        Me.AF_Col_MainsFreq.Name = "AF_Col_MainsFreq"
        Me.AF_Col_MainsFreq.ReadOnly = True
        '
        'AF_Col_G_L1L2_V
        '
        Me.AF_Col_G_L1L2_V.FillWeight = 70.0!
        Me.AF_Col_G_L1L2_V.HeaderText = "Gen. L1-L2 V"
        Me.AF_Col_G_L1L2_V.Name = "AF_Col_G_L1L2_V"
        Me.AF_Col_G_L1L2_V.ReadOnly = True
        Me.AF_Col_G_L1L2_V.Width = 70
        '
        'AF_Col_G_L2L3_V
        '
        Me.AF_Col_G_L2L3_V.FillWeight = 70.0!
        Me.AF_Col_G_L2L3_V.HeaderText = "Gen. L2-L3 V"
        Me.AF_Col_G_L2L3_V.Name = "AF_Col_G_L2L3_V"
        Me.AF_Col_G_L2L3_V.ReadOnly = True
        Me.AF_Col_G_L2L3_V.Width = 70
        '
        'AF_Col_G_L3L1_V
        '
        Me.AF_Col_G_L3L1_V.FillWeight = 70.0!
        Me.AF_Col_G_L3L1_V.HeaderText = "Gen. L3-L1 V"
        Me.AF_Col_G_L3L1_V.Name = "AF_Col_G_L3L1_V"
        Me.AF_Col_G_L3L1_V.ReadOnly = True
        Me.AF_Col_G_L3L1_V.Width = 70
        '
        'AF_Col_G_Hz
        '
        Me.AF_Col_G_Hz.FillWeight = 70.0!
        Me.AF_Col_G_Hz.HeaderText = "Gen. Freq."
        Me.AF_Col_G_Hz.Name = "AF_Col_G_Hz"
        Me.AF_Col_G_Hz.ReadOnly = True
        Me.AF_Col_G_Hz.Width = 70
        '
        'AF_Col_G_L1_A
        '
        Me.AF_Col_G_L1_A.FillWeight = 70.0!
        Me.AF_Col_G_L1_A.HeaderText = "Gen. L1 A"
        Me.AF_Col_G_L1_A.Name = "AF_Col_G_L1_A"
        Me.AF_Col_G_L1_A.ReadOnly = True
        Me.AF_Col_G_L1_A.Width = 70
        '
        'AF_Col_G_L2_A
        '
        Me.AF_Col_G_L2_A.FillWeight = 70.0!
        Me.AF_Col_G_L2_A.HeaderText = "Gen. L2 A"
        Me.AF_Col_G_L2_A.Name = "AF_Col_G_L2_A"
        Me.AF_Col_G_L2_A.ReadOnly = True
        Me.AF_Col_G_L2_A.Width = 70
        '
        'AF_Col_G_L3_A
        '
        Me.AF_Col_G_L3_A.FillWeight = 70.0!
        Me.AF_Col_G_L3_A.HeaderText = "Gen. L3 A"
        Me.AF_Col_G_L3_A.Name = "AF_Col_G_L3_A"
        Me.AF_Col_G_L3_A.ReadOnly = True
        Me.AF_Col_G_L3_A.Width = 70
        '
        'AF_Col_ActPow
        '
        Me.AF_Col_ActPow.FillWeight = 70.0!
        Me.AF_Col_ActPow.HeaderText = "Active Pw."
        Me.AF_Col_ActPow.Name = "AF_Col_ActPow"
        Me.AF_Col_ActPow.ReadOnly = True
        Me.AF_Col_ActPow.Width = 70
        '
        'AF_Col_ReaPow
        '
        Me.AF_Col_ReaPow.FillWeight = 70.0!
        Me.AF_Col_ReaPow.HeaderText = "React. Pw."
        Me.AF_Col_ReaPow.Name = "AF_Col_ReaPow"
        Me.AF_Col_ReaPow.ReadOnly = True
        Me.AF_Col_ReaPow.Width = 70
        '
        'AF_Col_AppPow
        '
        Me.AF_Col_AppPow.FillWeight = 70.0!
        Me.AF_Col_AppPow.HeaderText = "App. Pw"
        Me.AF_Col_AppPow.Name = "AF_Col_AppPow"
        Me.AF_Col_AppPow.ReadOnly = True
        Me.AF_Col_AppPow.Width = 70
        '
        'AF_Col_PowFact
        '
        Me.AF_Col_PowFact.FillWeight = 70.0!
        Me.AF_Col_PowFact.HeaderText = "Power Fact."
        Me.AF_Col_PowFact.Name = "AF_Col_PowFact"
        Me.AF_Col_PowFact.ReadOnly = True
        Me.AF_Col_PowFact.Width = 70
        '
        'AF_Col_LoadType
        '
        Me.AF_Col_LoadType.FillWeight = 70.0!
        Me.AF_Col_LoadType.HeaderText = "Load Type"
        Me.AF_Col_LoadType.Name = "AF_Col_LoadType"
        Me.AF_Col_LoadType.ReadOnly = True
        Me.AF_Col_LoadType.Width = 70
        '
        'AF_Col_BattV
        '
        Me.AF_Col_BattV.FillWeight = 70.0!
        Me.AF_Col_BattV.HeaderText = "Battery Volt."
        Me.AF_Col_BattV.Name = "AF_Col_BattV"
        Me.AF_Col_BattV.ReadOnly = True
        Me.AF_Col_BattV.Width = 70
        '
        'AF_Col_OilPress
        '
        Me.AF_Col_OilPress.FillWeight = 70.0!
        Me.AF_Col_OilPress.HeaderText = "Oil Press."
        Me.AF_Col_OilPress.Name = "AF_Col_OilPress"
        Me.AF_Col_OilPress.ReadOnly = True
        Me.AF_Col_OilPress.Width = 70
        '
        'AF_Col_CoolTemp
        '
        Me.AF_Col_CoolTemp.FillWeight = 70.0!
        Me.AF_Col_CoolTemp.HeaderText = "Cool. Temp."
        Me.AF_Col_CoolTemp.Name = "AF_Col_CoolTemp"
        Me.AF_Col_CoolTemp.ReadOnly = True
        Me.AF_Col_CoolTemp.Width = 70
        '
        'AF_Col_FuelLev
        '
        Me.AF_Col_FuelLev.FillWeight = 70.0!
        Me.AF_Col_FuelLev.HeaderText = "Fuel Level"
        Me.AF_Col_FuelLev.Name = "AF_Col_FuelLev"
        Me.AF_Col_FuelLev.ReadOnly = True
        Me.AF_Col_FuelLev.Width = 70
        '
        'AF_Col_EngSpeed
        '
        Me.AF_Col_EngSpeed.FillWeight = 70.0!
        Me.AF_Col_EngSpeed.HeaderText = "Eng. Speed"
        Me.AF_Col_EngSpeed.Name = "AF_Col_EngSpeed"
        Me.AF_Col_EngSpeed.ReadOnly = True
        Me.AF_Col_EngSpeed.Width = 70
        '
        'AF_Col_G_Aux_A
        '
        Me.AF_Col_G_Aux_A.FillWeight = 70.0!
        Me.AF_Col_G_Aux_A.HeaderText = "Gen. Aux A"
        Me.AF_Col_G_Aux_A.Name = "AF_Col_G_Aux_A"
        Me.AF_Col_G_Aux_A.ReadOnly = True
        Me.AF_Col_G_Aux_A.Width = 70
        '
        'AF_Col_G_ActPowBB
        '
        Me.AF_Col_G_ActPowBB.FillWeight = 70.0!
        Me.AF_Col_G_ActPowBB.HeaderText = "Gen.BusBars kW"
        Me.AF_Col_G_ActPowBB.Name = "AF_Col_G_ActPowBB"
        Me.AF_Col_G_ActPowBB.ReadOnly = True
        Me.AF_Col_G_ActPowBB.Width = 70
        '
        'AF_Col_G_ReaPowBB
        '
        Me.AF_Col_G_ReaPowBB.FillWeight = 70.0!
        Me.AF_Col_G_ReaPowBB.HeaderText = "Gen.BusBars kvar"
        Me.AF_Col_G_ReaPowBB.Name = "AF_Col_G_ReaPowBB"
        Me.AF_Col_G_ReaPowBB.ReadOnly = True
        Me.AF_Col_G_ReaPowBB.Width = 70
        '
        'AF_GM_Col_01
        '
        Me.AF_GM_Col_01.FillWeight = 70.0!
        Me.AF_GM_Col_01.HeaderText = "Generic Meas.01"
        Me.AF_GM_Col_01.Name = "AF_GM_Col_01"
        Me.AF_GM_Col_01.ReadOnly = True
        Me.AF_GM_Col_01.Width = 70
        '
        'AF_GM_Col_02
        '
        Me.AF_GM_Col_02.FillWeight = 70.0!
        Me.AF_GM_Col_02.HeaderText = "Generic Meas.02"
        Me.AF_GM_Col_02.Name = "AF_GM_Col_02"
        Me.AF_GM_Col_02.ReadOnly = True
        Me.AF_GM_Col_02.Width = 70
        '
        'AF_GM_Col_03
        '
        Me.AF_GM_Col_03.FillWeight = 70.0!
        Me.AF_GM_Col_03.HeaderText = "Generic Meas.03"
        Me.AF_GM_Col_03.Name = "AF_GM_Col_03"
        Me.AF_GM_Col_03.ReadOnly = True
        Me.AF_GM_Col_03.Width = 70
        '
        'AF_GM_Col_04
        '
        Me.AF_GM_Col_04.FillWeight = 70.0!
        Me.AF_GM_Col_04.HeaderText = "Generic Meas.04"
        Me.AF_GM_Col_04.Name = "AF_GM_Col_04"
        Me.AF_GM_Col_04.ReadOnly = True
        Me.AF_GM_Col_04.Width = 70
        '
        'AF_GM_Col_05
        '
        Me.AF_GM_Col_05.FillWeight = 70.0!
        Me.AF_GM_Col_05.HeaderText = "Generic Meas.05"
        Me.AF_GM_Col_05.Name = "AF_GM_Col_05"
        Me.AF_GM_Col_05.ReadOnly = True
        Me.AF_GM_Col_05.Width = 70
        '
        'AF_GM_Col_06
        '
        Me.AF_GM_Col_06.FillWeight = 70.0!
        Me.AF_GM_Col_06.HeaderText = "Generic Meas.06"
        Me.AF_GM_Col_06.Name = "AF_GM_Col_06"
        Me.AF_GM_Col_06.ReadOnly = True
        Me.AF_GM_Col_06.Width = 70
        '
        'AF_GM_Col_07
        '
        Me.AF_GM_Col_07.FillWeight = 70.0!
        Me.AF_GM_Col_07.HeaderText = "Generic Meas.07"
        Me.AF_GM_Col_07.Name = "AF_GM_Col_07"
        Me.AF_GM_Col_07.ReadOnly = True
        Me.AF_GM_Col_07.Width = 70
        '
        'AF_GM_Col_08
        '
        Me.AF_GM_Col_08.FillWeight = 70.0!
        Me.AF_GM_Col_08.HeaderText = "Generic Meas.08"
        Me.AF_GM_Col_08.Name = "AF_GM_Col_08"
        Me.AF_GM_Col_08.ReadOnly = True
        Me.AF_GM_Col_08.Width = 70
        '
        'AF_GM_Col_09
        '
        Me.AF_GM_Col_09.FillWeight = 70.0!
        Me.AF_GM_Col_09.HeaderText = "Generic Meas.09"
        Me.AF_GM_Col_09.Name = "AF_GM_Col_09"
        Me.AF_GM_Col_09.ReadOnly = True
        Me.AF_GM_Col_09.Width = 70
        '
        'AF_GM_Col_10
        '
        Me.AF_GM_Col_10.FillWeight = 70.0!
        Me.AF_GM_Col_10.HeaderText = "Generic Meas.10"
        Me.AF_GM_Col_10.Name = "AF_GM_Col_10"
        Me.AF_GM_Col_10.ReadOnly = True
        Me.AF_GM_Col_10.Width = 70
        '
        'AF_GM_Col_11
        '
        Me.AF_GM_Col_11.FillWeight = 70.0!
        Me.AF_GM_Col_11.HeaderText = "Generic Meas.11"
        Me.AF_GM_Col_11.Name = "AF_GM_Col_11"
        Me.AF_GM_Col_11.ReadOnly = True
        Me.AF_GM_Col_11.Width = 70
        '
        'AF_GM_Col_12
        '
        Me.AF_GM_Col_12.FillWeight = 70.0!
        Me.AF_GM_Col_12.HeaderText = "Generic Meas.12"
        Me.AF_GM_Col_12.Name = "AF_GM_Col_12"
        Me.AF_GM_Col_12.ReadOnly = True
        Me.AF_GM_Col_12.Width = 70
        '
        'AF_GM_Col_13
        '
        Me.AF_GM_Col_13.FillWeight = 70.0!
        Me.AF_GM_Col_13.HeaderText = "Generic Meas.13"
        Me.AF_GM_Col_13.Name = "AF_GM_Col_13"
        Me.AF_GM_Col_13.ReadOnly = True
        Me.AF_GM_Col_13.Width = 70
        '
        'AF_GM_Col_14
        '
        Me.AF_GM_Col_14.FillWeight = 70.0!
        Me.AF_GM_Col_14.HeaderText = "Generic Meas.14"
        Me.AF_GM_Col_14.Name = "AF_GM_Col_14"
        Me.AF_GM_Col_14.ReadOnly = True
        Me.AF_GM_Col_14.Width = 70
        '
        'AF_GM_Col_15
        '
        Me.AF_GM_Col_15.FillWeight = 70.0!
        Me.AF_GM_Col_15.HeaderText = "Generic Meas.15"
        Me.AF_GM_Col_15.Name = "AF_GM_Col_15"
        Me.AF_GM_Col_15.ReadOnly = True
        Me.AF_GM_Col_15.Width = 70
        '
        'AF_GM_Col_16
        '
        Me.AF_GM_Col_16.FillWeight = 70.0!
        Me.AF_GM_Col_16.HeaderText = "Generic Meas.16"
        Me.AF_GM_Col_16.Name = "AF_GM_Col_16"
        Me.AF_GM_Col_16.ReadOnly = True
        Me.AF_GM_Col_16.Width = 70
        '
        'AF_GM_Col_17
        '
        Me.AF_GM_Col_17.FillWeight = 70.0!
        Me.AF_GM_Col_17.HeaderText = "Generic Meas.17"
        Me.AF_GM_Col_17.Name = "AF_GM_Col_17"
        Me.AF_GM_Col_17.ReadOnly = True
        Me.AF_GM_Col_17.Width = 70
        '
        'AF_GM_Col_18
        '
        Me.AF_GM_Col_18.FillWeight = 70.0!
        Me.AF_GM_Col_18.HeaderText = "Generic Meas.18"
        Me.AF_GM_Col_18.Name = "AF_GM_Col_18"
        Me.AF_GM_Col_18.ReadOnly = True
        Me.AF_GM_Col_18.Width = 70
        '
        'AF_GM_Col_19
        '
        Me.AF_GM_Col_19.FillWeight = 70.0!
        Me.AF_GM_Col_19.HeaderText = "Generic Meas.19"
        Me.AF_GM_Col_19.Name = "AF_GM_Col_19"
        Me.AF_GM_Col_19.ReadOnly = True
        Me.AF_GM_Col_19.Width = 70
        '
        'AF_GM_Col_20
        '
        Me.AF_GM_Col_20.FillWeight = 70.0!
        Me.AF_GM_Col_20.HeaderText = "Generic Meas.20"
        Me.AF_GM_Col_20.Name = "AF_GM_Col_20"
        Me.AF_GM_Col_20.ReadOnly = True
        Me.AF_GM_Col_20.Width = 70
        '
        'AF_GM_Col_21
        '
        Me.AF_GM_Col_21.FillWeight = 70.0!
        Me.AF_GM_Col_21.HeaderText = "Generic Meas.21"
        Me.AF_GM_Col_21.Name = "AF_GM_Col_21"
        Me.AF_GM_Col_21.ReadOnly = True
        Me.AF_GM_Col_21.Width = 70
        '
        'AF_GM_Col_22
        '
        Me.AF_GM_Col_22.FillWeight = 70.0!
        Me.AF_GM_Col_22.HeaderText = "Generic Meas.22"
        Me.AF_GM_Col_22.Name = "AF_GM_Col_22"
        Me.AF_GM_Col_22.ReadOnly = True
        Me.AF_GM_Col_22.Width = 70
        '
        'AF_GM_Col_23
        '
        Me.AF_GM_Col_23.FillWeight = 70.0!
        Me.AF_GM_Col_23.HeaderText = "Generic Meas.23"
        Me.AF_GM_Col_23.Name = "AF_GM_Col_23"
        Me.AF_GM_Col_23.ReadOnly = True
        Me.AF_GM_Col_23.Width = 70
        '
        'AF_GM_Col_24
        '
        Me.AF_GM_Col_24.FillWeight = 70.0!
        Me.AF_GM_Col_24.HeaderText = "Generic Meas.24"
        Me.AF_GM_Col_24.Name = "AF_GM_Col_24"
        Me.AF_GM_Col_24.ReadOnly = True
        Me.AF_GM_Col_24.Width = 70
        '
        'AF_GM_Col_25
        '
        Me.AF_GM_Col_25.FillWeight = 70.0!
        Me.AF_GM_Col_25.HeaderText = "Generic Meas.25"
        Me.AF_GM_Col_25.Name = "AF_GM_Col_25"
        Me.AF_GM_Col_25.ReadOnly = True
        Me.AF_GM_Col_25.Width = 70
        '
        'AS_GM_Col_01
        '
        Me.AS_GM_Col_01.FillWeight = 70.0!
        Me.AS_GM_Col_01.HeaderText = "Generic Meas.01"
        Me.AS_GM_Col_01.Name = "AS_GM_Col_01"
        Me.AS_GM_Col_01.ReadOnly = True
        Me.AS_GM_Col_01.Width = 70
        '
        'AS_GM_Col_02
        '
        Me.AS_GM_Col_02.FillWeight = 70.0!
        Me.AS_GM_Col_02.HeaderText = "Generic Meas.02"
        Me.AS_GM_Col_02.Name = "AS_GM_Col_02"
        Me.AS_GM_Col_02.ReadOnly = True
        Me.AS_GM_Col_02.Width = 70
        '
        'AS_GM_Col_03
        '
        Me.AS_GM_Col_03.FillWeight = 70.0!
        Me.AS_GM_Col_03.HeaderText = "Generic Meas.03"
        Me.AS_GM_Col_03.Name = "AS_GM_Col_03"
        Me.AS_GM_Col_03.ReadOnly = True
        Me.AS_GM_Col_03.Width = 70
        '
        'AS_GM_Col_04
        '
        Me.AS_GM_Col_04.FillWeight = 70.0!
        Me.AS_GM_Col_04.HeaderText = "Generic Meas.04"
        Me.AS_GM_Col_04.Name = "AS_GM_Col_04"
        Me.AS_GM_Col_04.ReadOnly = True
        Me.AS_GM_Col_04.Width = 70
        '
        'AS_GM_Col_05
        '
        Me.AS_GM_Col_05.FillWeight = 70.0!
        Me.AS_GM_Col_05.HeaderText = "Generic Meas.05"
        Me.AS_GM_Col_05.Name = "AS_GM_Col_05"
        Me.AS_GM_Col_05.ReadOnly = True
        Me.AS_GM_Col_05.Width = 70
        '
        'AS_GM_Col_06
        '
        Me.AS_GM_Col_06.FillWeight = 70.0!
        Me.AS_GM_Col_06.HeaderText = "Generic Meas.06"
        Me.AS_GM_Col_06.Name = "AS_GM_Col_06"
        Me.AS_GM_Col_06.ReadOnly = True
        Me.AS_GM_Col_06.Width = 70
        '
        'AS_GM_Col_07
        '
        Me.AS_GM_Col_07.FillWeight = 70.0!
        Me.AS_GM_Col_07.HeaderText = "Generic Meas.07"
        Me.AS_GM_Col_07.Name = "AS_GM_Col_07"
        Me.AS_GM_Col_07.ReadOnly = True
        Me.AS_GM_Col_07.Width = 70
        '
        'AS_GM_Col_08
        '
        Me.AS_GM_Col_08.FillWeight = 70.0!
        Me.AS_GM_Col_08.HeaderText = "Generic Meas.08"
        Me.AS_GM_Col_08.Name = "AS_GM_Col_08"
        Me.AS_GM_Col_08.ReadOnly = True
        Me.AS_GM_Col_08.Width = 70
        '
        'AS_GM_Col_09
        '
        Me.AS_GM_Col_09.FillWeight = 70.0!
        Me.AS_GM_Col_09.HeaderText = "Generic Meas.09"
        Me.AS_GM_Col_09.Name = "AS_GM_Col_09"
        Me.AS_GM_Col_09.ReadOnly = True
        Me.AS_GM_Col_09.Width = 70
        '
        'AS_GM_Col_10
        '
        Me.AS_GM_Col_10.FillWeight = 70.0!
        Me.AS_GM_Col_10.HeaderText = "Generic Meas.10"
        Me.AS_GM_Col_10.Name = "AS_GM_Col_10"
        Me.AS_GM_Col_10.ReadOnly = True
        Me.AS_GM_Col_10.Width = 70
        '
        'AS_GM_Col_11
        '
        Me.AS_GM_Col_11.FillWeight = 70.0!
        Me.AS_GM_Col_11.HeaderText = "Generic Meas.11"
        Me.AS_GM_Col_11.Name = "AS_GM_Col_11"
        Me.AS_GM_Col_11.ReadOnly = True
        Me.AS_GM_Col_11.Width = 70
        '
        'AS_GM_Col_12
        '
        Me.AS_GM_Col_12.FillWeight = 70.0!
        Me.AS_GM_Col_12.HeaderText = "Generic Meas.12"
        Me.AS_GM_Col_12.Name = "AS_GM_Col_12"
        Me.AS_GM_Col_12.ReadOnly = True
        Me.AS_GM_Col_12.Width = 70
        '
        'AS_GM_Col_13
        '
        Me.AS_GM_Col_13.FillWeight = 70.0!
        Me.AS_GM_Col_13.HeaderText = "Generic Meas.13"
        Me.AS_GM_Col_13.Name = "AS_GM_Col_13"
        Me.AS_GM_Col_13.ReadOnly = True
        Me.AS_GM_Col_13.Width = 70
        '
        'AS_GM_Col_14
        '
        Me.AS_GM_Col_14.FillWeight = 70.0!
        Me.AS_GM_Col_14.HeaderText = "Generic Meas.14"
        Me.AS_GM_Col_14.Name = "AS_GM_Col_14"
        Me.AS_GM_Col_14.ReadOnly = True
        Me.AS_GM_Col_14.Width = 70
        '
        'AS_GM_Col_15
        '
        Me.AS_GM_Col_15.FillWeight = 70.0!
        Me.AS_GM_Col_15.HeaderText = "Generic Meas.15"
        Me.AS_GM_Col_15.Name = "AS_GM_Col_15"
        Me.AS_GM_Col_15.ReadOnly = True
        Me.AS_GM_Col_15.Width = 70
        '
        'AS_GM_Col_16
        '
        Me.AS_GM_Col_16.FillWeight = 70.0!
        Me.AS_GM_Col_16.HeaderText = "Generic Meas.16"
        Me.AS_GM_Col_16.Name = "AS_GM_Col_16"
        Me.AS_GM_Col_16.ReadOnly = True
        Me.AS_GM_Col_16.Width = 70
        '
        'AS_GM_Col_17
        '
        Me.AS_GM_Col_17.FillWeight = 70.0!
        Me.AS_GM_Col_17.HeaderText = "Generic Meas.17"
        Me.AS_GM_Col_17.Name = "AS_GM_Col_17"
        Me.AS_GM_Col_17.ReadOnly = True
        Me.AS_GM_Col_17.Width = 70
        '
        'AS_GM_Col_18
        '
        Me.AS_GM_Col_18.FillWeight = 70.0!
        Me.AS_GM_Col_18.HeaderText = "Generic Meas.18"
        Me.AS_GM_Col_18.Name = "AS_GM_Col_18"
        Me.AS_GM_Col_18.ReadOnly = True
        Me.AS_GM_Col_18.Width = 70
        '
        'AS_GM_Col_19
        '
        Me.AS_GM_Col_19.FillWeight = 70.0!
        Me.AS_GM_Col_19.HeaderText = "Generic Meas.19"
        Me.AS_GM_Col_19.Name = "AS_GM_Col_19"
        Me.AS_GM_Col_19.ReadOnly = True
        Me.AS_GM_Col_19.Width = 70
        '
        'AS_GM_Col_20
        '
        Me.AS_GM_Col_20.FillWeight = 70.0!
        Me.AS_GM_Col_20.HeaderText = "Generic Meas.20"
        Me.AS_GM_Col_20.Name = "AS_GM_Col_20"
        Me.AS_GM_Col_20.ReadOnly = True
        Me.AS_GM_Col_20.Width = 70
        '
        'AS_GM_Col_21
        '
        Me.AS_GM_Col_21.FillWeight = 70.0!
        Me.AS_GM_Col_21.HeaderText = "Generic Meas.21"
        Me.AS_GM_Col_21.Name = "AS_GM_Col_21"
        Me.AS_GM_Col_21.ReadOnly = True
        Me.AS_GM_Col_21.Width = 70
        '
        'AS_GM_Col_22
        '
        Me.AS_GM_Col_22.FillWeight = 70.0!
        Me.AS_GM_Col_22.HeaderText = "Generic Meas.22"
        Me.AS_GM_Col_22.Name = "AS_GM_Col_22"
        Me.AS_GM_Col_22.ReadOnly = True
        Me.AS_GM_Col_22.Width = 70
        '
        'AS_GM_Col_23
        '
        Me.AS_GM_Col_23.FillWeight = 70.0!
        Me.AS_GM_Col_23.HeaderText = "Generic Meas.23"
        Me.AS_GM_Col_23.Name = "AS_GM_Col_23"
        Me.AS_GM_Col_23.ReadOnly = True
        Me.AS_GM_Col_23.Width = 70
        '
        'AS_GM_Col_24
        '
        Me.AS_GM_Col_24.FillWeight = 70.0!
        Me.AS_GM_Col_24.HeaderText = "Generic Meas.24"
        Me.AS_GM_Col_24.Name = "AS_GM_Col_24"
        Me.AS_GM_Col_24.ReadOnly = True
        Me.AS_GM_Col_24.Width = 70
        '
        'AS_GM_Col_25
        '
        Me.AS_GM_Col_25.FillWeight = 70.0!
        Me.AS_GM_Col_25.HeaderText = "Generic Meas.25"
        Me.AS_GM_Col_25.Name = "AS_GM_Col_25"
        Me.AS_GM_Col_25.ReadOnly = True
        Me.AS_GM_Col_25.Width = 70
        '
        'AE_GM_Col_01
        '
        Me.AE_GM_Col_01.FillWeight = 70.0!
        Me.AE_GM_Col_01.HeaderText = "Generic Meas.01"
        Me.AE_GM_Col_01.Name = "AE_GM_Col_01"
        Me.AE_GM_Col_01.ReadOnly = True
        Me.AE_GM_Col_01.Width = 70
        '
        'AE_GM_Col_02
        '
        Me.AE_GM_Col_02.FillWeight = 70.0!
        Me.AE_GM_Col_02.HeaderText = "Generic Meas.02"
        Me.AE_GM_Col_02.Name = "AE_GM_Col_02"
        Me.AE_GM_Col_02.ReadOnly = True
        Me.AE_GM_Col_02.Width = 70
        '
        'AE_GM_Col_03
        '
        Me.AE_GM_Col_03.FillWeight = 70.0!
        Me.AE_GM_Col_03.HeaderText = "Generic Meas.03"
        Me.AE_GM_Col_03.Name = "AE_GM_Col_03"
        Me.AE_GM_Col_03.ReadOnly = True
        Me.AE_GM_Col_03.Width = 70
        '
        'AE_GM_Col_04
        '
        Me.AE_GM_Col_04.FillWeight = 70.0!
        Me.AE_GM_Col_04.HeaderText = "Generic Meas.04"
        Me.AE_GM_Col_04.Name = "AE_GM_Col_04"
        Me.AE_GM_Col_04.ReadOnly = True
        Me.AE_GM_Col_04.Width = 70
        '
        'AE_GM_Col_05
        '
        Me.AE_GM_Col_05.FillWeight = 70.0!
        Me.AE_GM_Col_05.HeaderText = "Generic Meas.05"
        Me.AE_GM_Col_05.Name = "AE_GM_Col_05"
        Me.AE_GM_Col_05.ReadOnly = True
        Me.AE_GM_Col_05.Width = 70
        '
        'AE_GM_Col_06
        '
        Me.AE_GM_Col_06.FillWeight = 70.0!
        Me.AE_GM_Col_06.HeaderText = "Generic Meas.06"
        Me.AE_GM_Col_06.Name = "AE_GM_Col_06"
        Me.AE_GM_Col_06.ReadOnly = True
        Me.AE_GM_Col_06.Width = 70
        '
        'AE_GM_Col_07
        '
        Me.AE_GM_Col_07.FillWeight = 70.0!
        Me.AE_GM_Col_07.HeaderText = "Generic Meas.07"
        Me.AE_GM_Col_07.Name = "AE_GM_Col_07"
        Me.AE_GM_Col_07.ReadOnly = True
        Me.AE_GM_Col_07.Width = 70
        '
        'AE_GM_Col_08
        '
        Me.AE_GM_Col_08.FillWeight = 70.0!
        Me.AE_GM_Col_08.HeaderText = "Generic Meas.08"
        Me.AE_GM_Col_08.Name = "AE_GM_Col_08"
        Me.AE_GM_Col_08.ReadOnly = True
        Me.AE_GM_Col_08.Width = 70
        '
        'AE_GM_Col_09
        '
        Me.AE_GM_Col_09.FillWeight = 70.0!
        Me.AE_GM_Col_09.HeaderText = "Generic Meas.09"
        Me.AE_GM_Col_09.Name = "AE_GM_Col_09"
        Me.AE_GM_Col_09.ReadOnly = True
        Me.AE_GM_Col_09.Width = 70
        '
        'AE_GM_Col_10
        '
        Me.AE_GM_Col_10.FillWeight = 70.0!
        Me.AE_GM_Col_10.HeaderText = "Generic Meas.10"
        Me.AE_GM_Col_10.Name = "AE_GM_Col_10"
        Me.AE_GM_Col_10.ReadOnly = True
        Me.AE_GM_Col_10.Width = 70
        '
        'AE_GM_Col_11
        '
        Me.AE_GM_Col_11.FillWeight = 70.0!
        Me.AE_GM_Col_11.HeaderText = "Generic Meas.11"
        Me.AE_GM_Col_11.Name = "AE_GM_Col_11"
        Me.AE_GM_Col_11.ReadOnly = True
        Me.AE_GM_Col_11.Width = 70
        '
        'AE_GM_Col_12
        '
        Me.AE_GM_Col_12.FillWeight = 70.0!
        Me.AE_GM_Col_12.HeaderText = "Generic Meas.12"
        Me.AE_GM_Col_12.Name = "AE_GM_Col_12"
        Me.AE_GM_Col_12.ReadOnly = True
        Me.AE_GM_Col_12.Width = 70
        '
        'AE_GM_Col_13
        '
        Me.AE_GM_Col_13.FillWeight = 70.0!
        Me.AE_GM_Col_13.HeaderText = "Generic Meas.13"
        Me.AE_GM_Col_13.Name = "AE_GM_Col_13"
        Me.AE_GM_Col_13.ReadOnly = True
        Me.AE_GM_Col_13.Width = 70
        '
        'AE_GM_Col_14
        '
        Me.AE_GM_Col_14.FillWeight = 70.0!
        Me.AE_GM_Col_14.HeaderText = "Generic Meas.14"
        Me.AE_GM_Col_14.Name = "AE_GM_Col_14"
        Me.AE_GM_Col_14.ReadOnly = True
        Me.AE_GM_Col_14.Width = 70
        '
        'AE_GM_Col_15
        '
        Me.AE_GM_Col_15.FillWeight = 70.0!
        Me.AE_GM_Col_15.HeaderText = "Generic Meas.15"
        Me.AE_GM_Col_15.Name = "AE_GM_Col_15"
        Me.AE_GM_Col_15.ReadOnly = True
        Me.AE_GM_Col_15.Width = 70
        '
        'AE_GM_Col_16
        '
        Me.AE_GM_Col_16.FillWeight = 70.0!
        Me.AE_GM_Col_16.HeaderText = "Generic Meas.16"
        Me.AE_GM_Col_16.Name = "AE_GM_Col_16"
        Me.AE_GM_Col_16.ReadOnly = True
        Me.AE_GM_Col_16.Width = 70
        '
        'AE_GM_Col_17
        '
        Me.AE_GM_Col_17.FillWeight = 70.0!
        Me.AE_GM_Col_17.HeaderText = "Generic Meas.17"
        Me.AE_GM_Col_17.Name = "AE_GM_Col_17"
        Me.AE_GM_Col_17.ReadOnly = True
        Me.AE_GM_Col_17.Width = 70
        '
        'AE_GM_Col_18
        '
        Me.AE_GM_Col_18.FillWeight = 70.0!
        Me.AE_GM_Col_18.HeaderText = "Generic Meas.18"
        Me.AE_GM_Col_18.Name = "AE_GM_Col_18"
        Me.AE_GM_Col_18.ReadOnly = True
        Me.AE_GM_Col_18.Width = 70
        '
        'AE_GM_Col_19
        '
        Me.AE_GM_Col_19.FillWeight = 70.0!
        Me.AE_GM_Col_19.HeaderText = "Generic Meas.19"
        Me.AE_GM_Col_19.Name = "AE_GM_Col_19"
        Me.AE_GM_Col_19.ReadOnly = True
        Me.AE_GM_Col_19.Width = 70
        '
        'AE_GM_Col_20
        '
        Me.AE_GM_Col_20.FillWeight = 70.0!
        Me.AE_GM_Col_20.HeaderText = "Generic Meas.20"
        Me.AE_GM_Col_20.Name = "AE_GM_Col_20"
        Me.AE_GM_Col_20.ReadOnly = True
        Me.AE_GM_Col_20.Width = 70
        '
        'AE_GM_Col_21
        '
        Me.AE_GM_Col_21.FillWeight = 70.0!
        Me.AE_GM_Col_21.HeaderText = "Generic Meas.21"
        Me.AE_GM_Col_21.Name = "AE_GM_Col_21"
        Me.AE_GM_Col_21.ReadOnly = True
        Me.AE_GM_Col_21.Width = 70
        '
        'AE_GM_Col_22
        '
        Me.AE_GM_Col_22.FillWeight = 70.0!
        Me.AE_GM_Col_22.HeaderText = "Generic Meas.22"
        Me.AE_GM_Col_22.Name = "AE_GM_Col_22"
        Me.AE_GM_Col_22.ReadOnly = True
        Me.AE_GM_Col_22.Width = 70
        '
        'AE_GM_Col_23
        '
        Me.AE_GM_Col_23.FillWeight = 70.0!
        Me.AE_GM_Col_23.HeaderText = "Generic Meas.23"
        Me.AE_GM_Col_23.Name = "AE_GM_Col_23"
        Me.AE_GM_Col_23.ReadOnly = True
        Me.AE_GM_Col_23.Width = 70
        '
        'AE_GM_Col_24
        '
        Me.AE_GM_Col_24.FillWeight = 70.0!
        Me.AE_GM_Col_24.HeaderText = "Generic Meas.24"
        Me.AE_GM_Col_24.Name = "AE_GM_Col_24"
        Me.AE_GM_Col_24.ReadOnly = True
        Me.AE_GM_Col_24.Width = 70
        '
        'AE_GM_Col_25
        '
        Me.AE_GM_Col_25.FillWeight = 70.0!
        Me.AE_GM_Col_25.HeaderText = "Generic Meas.25"
        Me.AE_GM_Col_25.Name = "AE_GM_Col_25"
        Me.AE_GM_Col_25.ReadOnly = True
        Me.AE_GM_Col_25.Width = 70
        '
        'EV_GM_Col_01
        '
        Me.EV_GM_Col_01.FillWeight = 70.0!
        Me.EV_GM_Col_01.HeaderText = "Generic Meas.01"
        Me.EV_GM_Col_01.Name = "EV_GM_Col_01"
        Me.EV_GM_Col_01.ReadOnly = True
        Me.EV_GM_Col_01.Width = 70
        '
        'EV_GM_Col_02
        '
        Me.EV_GM_Col_02.FillWeight = 70.0!
        Me.EV_GM_Col_02.HeaderText = "Generic Meas.02"
        Me.EV_GM_Col_02.Name = "EV_GM_Col_02"
        Me.EV_GM_Col_02.ReadOnly = True
        Me.EV_GM_Col_02.Width = 70
        '
        'EV_GM_Col_03
        '
        Me.EV_GM_Col_03.FillWeight = 70.0!
        Me.EV_GM_Col_03.HeaderText = "Generic Meas.03"
        Me.EV_GM_Col_03.Name = "EV_GM_Col_03"
        Me.EV_GM_Col_03.ReadOnly = True
        Me.EV_GM_Col_03.Width = 70
        '
        'EV_GM_Col_04
        '
        Me.EV_GM_Col_04.FillWeight = 70.0!
        Me.EV_GM_Col_04.HeaderText = "Generic Meas.04"
        Me.EV_GM_Col_04.Name = "EV_GM_Col_04"
        Me.EV_GM_Col_04.ReadOnly = True
        Me.EV_GM_Col_04.Width = 70
        '
        'EV_GM_Col_05
        '
        Me.EV_GM_Col_05.FillWeight = 70.0!
        Me.EV_GM_Col_05.HeaderText = "Generic Meas.05"
        Me.EV_GM_Col_05.Name = "EV_GM_Col_05"
        Me.EV_GM_Col_05.ReadOnly = True
        Me.EV_GM_Col_05.Width = 70
        '
        'EV_GM_Col_06
        '
        Me.EV_GM_Col_06.FillWeight = 70.0!
        Me.EV_GM_Col_06.HeaderText = "Generic Meas.06"
        Me.EV_GM_Col_06.Name = "EV_GM_Col_06"
        Me.EV_GM_Col_06.ReadOnly = True
        Me.EV_GM_Col_06.Width = 70
        '
        'EV_GM_Col_07
        '
        Me.EV_GM_Col_07.FillWeight = 70.0!
        Me.EV_GM_Col_07.HeaderText = "Generic Meas.07"
        Me.EV_GM_Col_07.Name = "EV_GM_Col_07"
        Me.EV_GM_Col_07.ReadOnly = True
        Me.EV_GM_Col_07.Width = 70
        '
        'EV_GM_Col_08
        '
        Me.EV_GM_Col_08.FillWeight = 70.0!
        Me.EV_GM_Col_08.HeaderText = "Generic Meas.08"
        Me.EV_GM_Col_08.Name = "EV_GM_Col_08"
        Me.EV_GM_Col_08.ReadOnly = True
        Me.EV_GM_Col_08.Width = 70
        '
        'EV_GM_Col_09
        '
        Me.EV_GM_Col_09.FillWeight = 70.0!
        Me.EV_GM_Col_09.HeaderText = "Generic Meas.09"
        Me.EV_GM_Col_09.Name = "EV_GM_Col_09"
        Me.EV_GM_Col_09.ReadOnly = True
        Me.EV_GM_Col_09.Width = 70
        '
        'EV_GM_Col_10
        '
        Me.EV_GM_Col_10.FillWeight = 70.0!
        Me.EV_GM_Col_10.HeaderText = "Generic Meas.10"
        Me.EV_GM_Col_10.Name = "EV_GM_Col_10"
        Me.EV_GM_Col_10.ReadOnly = True
        Me.EV_GM_Col_10.Width = 70
        '
        'EV_GM_Col_11
        '
        Me.EV_GM_Col_11.FillWeight = 70.0!
        Me.EV_GM_Col_11.HeaderText = "Generic Meas.11"
        Me.EV_GM_Col_11.Name = "EV_GM_Col_11"
        Me.EV_GM_Col_11.ReadOnly = True
        Me.EV_GM_Col_11.Width = 70
        '
        'EV_GM_Col_12
        '
        Me.EV_GM_Col_12.FillWeight = 70.0!
        Me.EV_GM_Col_12.HeaderText = "Generic Meas.12"
        Me.EV_GM_Col_12.Name = "EV_GM_Col_12"
        Me.EV_GM_Col_12.ReadOnly = True
        Me.EV_GM_Col_12.Width = 70
        '
        'EV_GM_Col_13
        '
        Me.EV_GM_Col_13.FillWeight = 70.0!
        Me.EV_GM_Col_13.HeaderText = "Generic Meas.13"
        Me.EV_GM_Col_13.Name = "EV_GM_Col_13"
        Me.EV_GM_Col_13.ReadOnly = True
        Me.EV_GM_Col_13.Width = 70
        '
        'EV_GM_Col_14
        '
        Me.EV_GM_Col_14.FillWeight = 70.0!
        Me.EV_GM_Col_14.HeaderText = "Generic Meas.14"
        Me.EV_GM_Col_14.Name = "EV_GM_Col_14"
        Me.EV_GM_Col_14.ReadOnly = True
        Me.EV_GM_Col_14.Width = 70
        '
        'EV_GM_Col_15
        '
        Me.EV_GM_Col_15.FillWeight = 70.0!
        Me.EV_GM_Col_15.HeaderText = "Generic Meas.15"
        Me.EV_GM_Col_15.Name = "EV_GM_Col_15"
        Me.EV_GM_Col_15.ReadOnly = True
        Me.EV_GM_Col_15.Width = 70
        '
        'EV_GM_Col_16
        '
        Me.EV_GM_Col_16.FillWeight = 70.0!
        Me.EV_GM_Col_16.HeaderText = "Generic Meas.16"
        Me.EV_GM_Col_16.Name = "EV_GM_Col_16"
        Me.EV_GM_Col_16.ReadOnly = True
        Me.EV_GM_Col_16.Width = 70
        '
        'EV_GM_Col_17
        '
        Me.EV_GM_Col_17.FillWeight = 70.0!
        Me.EV_GM_Col_17.HeaderText = "Generic Meas.17"
        Me.EV_GM_Col_17.Name = "EV_GM_Col_17"
        Me.EV_GM_Col_17.ReadOnly = True
        Me.EV_GM_Col_17.Width = 70
        '
        'EV_GM_Col_18
        '
        Me.EV_GM_Col_18.FillWeight = 70.0!
        Me.EV_GM_Col_18.HeaderText = "Generic Meas.18"
        Me.EV_GM_Col_18.Name = "EV_GM_Col_18"
        Me.EV_GM_Col_18.ReadOnly = True
        Me.EV_GM_Col_18.Width = 70
        '
        'EV_GM_Col_19
        '
        Me.EV_GM_Col_19.FillWeight = 70.0!
        Me.EV_GM_Col_19.HeaderText = "Generic Meas.19"
        Me.EV_GM_Col_19.Name = "EV_GM_Col_19"
        Me.EV_GM_Col_19.ReadOnly = True
        Me.EV_GM_Col_19.Width = 70
        '
        'EV_GM_Col_20
        '
        Me.EV_GM_Col_20.FillWeight = 70.0!
        Me.EV_GM_Col_20.HeaderText = "Generic Meas.20"
        Me.EV_GM_Col_20.Name = "EV_GM_Col_20"
        Me.EV_GM_Col_20.ReadOnly = True
        Me.EV_GM_Col_20.Width = 70
        '
        'EV_GM_Col_21
        '
        Me.EV_GM_Col_21.FillWeight = 70.0!
        Me.EV_GM_Col_21.HeaderText = "Generic Meas.21"
        Me.EV_GM_Col_21.Name = "EV_GM_Col_21"
        Me.EV_GM_Col_21.ReadOnly = True
        Me.EV_GM_Col_21.Width = 70
        '
        'EV_GM_Col_22
        '
        Me.EV_GM_Col_22.FillWeight = 70.0!
        Me.EV_GM_Col_22.HeaderText = "Generic Meas.22"
        Me.EV_GM_Col_22.Name = "EV_GM_Col_22"
        Me.EV_GM_Col_22.ReadOnly = True
        Me.EV_GM_Col_22.Width = 70
        '
        'EV_GM_Col_23
        '
        Me.EV_GM_Col_23.FillWeight = 70.0!
        Me.EV_GM_Col_23.HeaderText = "Generic Meas.23"
        Me.EV_GM_Col_23.Name = "EV_GM_Col_23"
        Me.EV_GM_Col_23.ReadOnly = True
        Me.EV_GM_Col_23.Width = 70
        '
        'EV_GM_Col_24
        '
        Me.EV_GM_Col_24.FillWeight = 70.0!
        Me.EV_GM_Col_24.HeaderText = "Generic Meas.24"
        Me.EV_GM_Col_24.Name = "EV_GM_Col_24"
        Me.EV_GM_Col_24.ReadOnly = True
        Me.EV_GM_Col_24.Width = 70
        '
        'EV_GM_Col_25
        '
        Me.EV_GM_Col_25.FillWeight = 70.0!
        Me.EV_GM_Col_25.HeaderText = "Generic Meas.25"
        Me.EV_GM_Col_25.Name = "EV_GM_Col_25"
        Me.EV_GM_Col_25.ReadOnly = True
        Me.EV_GM_Col_25.Width = 70
        '
        'AE_Col_N
        '
        Me.AE_Col_N.FillWeight = 40.0!
        Me.AE_Col_N.HeaderText = "N."
        Me.AE_Col_N.Name = "AE_Col_N"
        Me.AE_Col_N.ReadOnly = True
        Me.AE_Col_N.Width = 50
        '
        'AE_Col_TimeStamp
        '
        Me.AE_Col_TimeStamp.HeaderText = "TimeStamp"
        Me.AE_Col_TimeStamp.Name = "AE_Col_TimeStamp"
        Me.AE_Col_TimeStamp.ReadOnly = True
        '
        'AE_Col_DateTime
        '
        Me.AE_Col_DateTime.FillWeight = 160.0!
        Me.AE_Col_DateTime.HeaderText = "DateTime"
        Me.AE_Col_DateTime.Name = "AE_Col_DateTime"
        Me.AE_Col_DateTime.ReadOnly = True
        Me.AE_Col_DateTime.Width = 160
        '
        'AE_Col_M_L1L2_V
        '
        Me.AE_Col_M_L1L2_V.FillWeight = 70.0!
        Me.AE_Col_M_L1L2_V.HeaderText = "Mains L1-L2 V"
        Me.AE_Col_M_L1L2_V.Name = "AE_Col_M_L1L2_V"
        Me.AE_Col_M_L1L2_V.ReadOnly = True
        Me.AE_Col_M_L1L2_V.Width = 70
        '
        'AE_Col_M_L2L3_V
        '
        Me.AE_Col_M_L2L3_V.FillWeight = 70.0!
        Me.AE_Col_M_L2L3_V.HeaderText = "Mains L2-L3 V"
        Me.AE_Col_M_L2L3_V.Name = "AE_Col_M_L2L3_V"
        Me.AE_Col_M_L2L3_V.ReadOnly = True
        Me.AE_Col_M_L2L3_V.Width = 70
        '
        'AE_Col_M_L3L1_V
        '
        Me.AE_Col_M_L3L1_V.FillWeight = 70.0!
        Me.AE_Col_M_L3L1_V.HeaderText = "Mains L3-L1 V"
        Me.AE_Col_M_L3L1_V.Name = "AE_Col_M_L3L1_V"
        Me.AE_Col_M_L3L1_V.ReadOnly = True
        Me.AE_Col_M_L3L1_V.Width = 70
        '
        'AE_Col_MainsFreq
        '
        Me.AE_Col_MainsFreq.HeaderText = "Mains Freq."
        Me.AE_Col_MainsFreq.Name = "AE_Col_MainsFreq"
        Me.AE_Col_MainsFreq.ReadOnly = True
        '
        'AE_Col_G_L1L2_V
        '
        Me.AE_Col_G_L1L2_V.FillWeight = 70.0!
        Me.AE_Col_G_L1L2_V.HeaderText = "Gen. L1-L2 V"
        Me.AE_Col_G_L1L2_V.Name = "AE_Col_G_L1L2_V"
        Me.AE_Col_G_L1L2_V.ReadOnly = True
        Me.AE_Col_G_L1L2_V.Width = 70
        '
        'AE_Col_G_L2L3_V
        '
        Me.AE_Col_G_L2L3_V.FillWeight = 70.0!
        Me.AE_Col_G_L2L3_V.HeaderText = "Gen. L2-L3 V"
        Me.AE_Col_G_L2L3_V.Name = "AE_Col_G_L2L3_V"
        Me.AE_Col_G_L2L3_V.ReadOnly = True
        Me.AE_Col_G_L2L3_V.Width = 70
        '
        'AE_Col_G_L3L1_V
        '
        Me.AE_Col_G_L3L1_V.FillWeight = 70.0!
        Me.AE_Col_G_L3L1_V.HeaderText = "Gen. L3-L1 V"
        Me.AE_Col_G_L3L1_V.Name = "AE_Col_G_L3L1_V"
        Me.AE_Col_G_L3L1_V.ReadOnly = True
        Me.AE_Col_G_L3L1_V.Width = 70
        '
        'AE_Col_G_Hz
        '
        Me.AE_Col_G_Hz.FillWeight = 70.0!
        Me.AE_Col_G_Hz.HeaderText = "Gen. Freq."
        Me.AE_Col_G_Hz.Name = "AE_Col_G_Hz"
        Me.AE_Col_G_Hz.ReadOnly = True
        Me.AE_Col_G_Hz.Width = 70
        '
        'AE_Col_G_L1_A
        '
        Me.AE_Col_G_L1_A.FillWeight = 70.0!
        Me.AE_Col_G_L1_A.HeaderText = "Gen. L1 A"
        Me.AE_Col_G_L1_A.Name = "AE_Col_G_L1_A"
        Me.AE_Col_G_L1_A.ReadOnly = True
        Me.AE_Col_G_L1_A.Width = 70
        '
        'AE_Col_G_L2_A
        '
        Me.AE_Col_G_L2_A.FillWeight = 70.0!
        Me.AE_Col_G_L2_A.HeaderText = "Gen. L2 A"
        Me.AE_Col_G_L2_A.Name = "AE_Col_G_L2_A"
        Me.AE_Col_G_L2_A.ReadOnly = True
        Me.AE_Col_G_L2_A.Width = 70
        '
        'AE_Col_G_L3_A
        '
        Me.AE_Col_G_L3_A.FillWeight = 70.0!
        Me.AE_Col_G_L3_A.HeaderText = "Gen. L3 A"
        Me.AE_Col_G_L3_A.Name = "AE_Col_G_L3_A"
        Me.AE_Col_G_L3_A.ReadOnly = True
        Me.AE_Col_G_L3_A.Width = 70
        '
        'AE_Col_ActPow
        '
        Me.AE_Col_ActPow.FillWeight = 70.0!
        Me.AE_Col_ActPow.HeaderText = "Active Pw."
        Me.AE_Col_ActPow.Name = "AE_Col_ActPow"
        Me.AE_Col_ActPow.ReadOnly = True
        Me.AE_Col_ActPow.Width = 70
        '
        'AE_Col_ReaPow
        '
        Me.AE_Col_ReaPow.FillWeight = 70.0!
        Me.AE_Col_ReaPow.HeaderText = "React. Pw."
        Me.AE_Col_ReaPow.Name = "AE_Col_ReaPow"
        Me.AE_Col_ReaPow.ReadOnly = True
        Me.AE_Col_ReaPow.Width = 70
        '
        'AE_Col_AppPow
        '
        Me.AE_Col_AppPow.FillWeight = 70.0!
        Me.AE_Col_AppPow.HeaderText = "App. Pw"
        Me.AE_Col_AppPow.Name = "AE_Col_AppPow"
        Me.AE_Col_AppPow.ReadOnly = True
        Me.AE_Col_AppPow.Width = 70
        '
        'AE_Col_PowFact
        '
        Me.AE_Col_PowFact.FillWeight = 70.0!
        Me.AE_Col_PowFact.HeaderText = "Power Fact."
        Me.AE_Col_PowFact.Name = "AE_Col_PowFact"
        Me.AE_Col_PowFact.ReadOnly = True
        Me.AE_Col_PowFact.Width = 70
        '
        'AE_Col_LoadType
        '
        Me.AE_Col_LoadType.FillWeight = 70.0!
        Me.AE_Col_LoadType.HeaderText = "Load Type"
        Me.AE_Col_LoadType.Name = "AE_Col_LoadType"
        Me.AE_Col_LoadType.ReadOnly = True
        Me.AE_Col_LoadType.Width = 70
        '
        'AE_Col_BattV
        '
        Me.AE_Col_BattV.FillWeight = 70.0!
        Me.AE_Col_BattV.HeaderText = "Battery Volt."
        Me.AE_Col_BattV.Name = "AE_Col_BattV"
        Me.AE_Col_BattV.ReadOnly = True
        Me.AE_Col_BattV.Width = 70
        '
        'AE_Col_OilPress
        '
        Me.AE_Col_OilPress.FillWeight = 70.0!
        Me.AE_Col_OilPress.HeaderText = "Oil Press."
        Me.AE_Col_OilPress.Name = "AE_Col_OilPress"
        Me.AE_Col_OilPress.ReadOnly = True
        Me.AE_Col_OilPress.Width = 70
        '
        'AE_Col_CoolTemp
        '
        Me.AE_Col_CoolTemp.FillWeight = 70.0!
        Me.AE_Col_CoolTemp.HeaderText = "Cool. Temp."
        Me.AE_Col_CoolTemp.Name = "AE_Col_CoolTemp"
        Me.AE_Col_CoolTemp.ReadOnly = True
        Me.AE_Col_CoolTemp.Width = 70
        '
        'AE_Col_FuelLev
        '
        Me.AE_Col_FuelLev.FillWeight = 70.0!
        Me.AE_Col_FuelLev.HeaderText = "Fuel Level"
        Me.AE_Col_FuelLev.Name = "AE_Col_FuelLev"
        Me.AE_Col_FuelLev.ReadOnly = True
        Me.AE_Col_FuelLev.Width = 70
        '
        'AE_Col_EngSpeed
        '
        Me.AE_Col_EngSpeed.FillWeight = 70.0!
        Me.AE_Col_EngSpeed.HeaderText = "Eng. Speed"
        Me.AE_Col_EngSpeed.Name = "AE_Col_EngSpeed"
        Me.AE_Col_EngSpeed.ReadOnly = True
        Me.AE_Col_EngSpeed.Width = 70
        '
        'AE_Col_G_Aux_A
        '
        Me.AE_Col_G_Aux_A.FillWeight = 70.0!
        Me.AE_Col_G_Aux_A.HeaderText = "Gen. Aux A"
        Me.AE_Col_G_Aux_A.Name = "AE_Col_G_Aux_A"
        Me.AE_Col_G_Aux_A.ReadOnly = True
        Me.AE_Col_G_Aux_A.Width = 70
        '
        'AE_Col_G_ActPowBB
        '
        Me.AE_Col_G_ActPowBB.FillWeight = 70.0!
        Me.AE_Col_G_ActPowBB.HeaderText = "Gen.BusBars kW"
        Me.AE_Col_G_ActPowBB.Name = "AE_Col_G_ActPowBB"
        Me.AE_Col_G_ActPowBB.ReadOnly = True
        Me.AE_Col_G_ActPowBB.Width = 70
        '
        'AE_Col_G_ReaPowBB
        '
        Me.AE_Col_G_ReaPowBB.FillWeight = 70.0!
        Me.AE_Col_G_ReaPowBB.HeaderText = "Gen.BusBars kvar"
        Me.AE_Col_G_ReaPowBB.Name = "AE_Col_G_ReaPowBB"
        Me.AE_Col_G_ReaPowBB.ReadOnly = True
        Me.AE_Col_G_ReaPowBB.Width = 70
        '
        'TimerSerialPort
        '
        Me.TimerSerialPort.Interval = 50
        '
        'TimerBoardInterrogation
        '
        Me.TimerBoardInterrogation.Interval = 200
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem1, Me.CommunicationToolStripMenuItem, Me.BoardMemoryToolStripMenuItem, Me.ArchivesToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(784, 24)
        Me.MenuStrip1.TabIndex = 118
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem1
        '
        Me.FileToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetupToolStripMenuItem, Me.ToolStripSeparator2, Me.CheckWebUpdatesToolStripMenuItem, Me.AutomaticUpdatesToolStripMenuItem, Me.ToolStripSeparator4, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
        Me.FileToolStripMenuItem1.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem1.Text = "&File"
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.SetupToolStripMenuItem.Text = "&Setup"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(174, 6)
        '
        'CheckWebUpdatesToolStripMenuItem
        '
        Me.CheckWebUpdatesToolStripMenuItem.Name = "CheckWebUpdatesToolStripMenuItem"
        Me.CheckWebUpdatesToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.CheckWebUpdatesToolStripMenuItem.Text = "&Check web updates"
        '
        'AutomaticUpdatesToolStripMenuItem
        '
        Me.AutomaticUpdatesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox_AutomaticUpdatesEnable})
        Me.AutomaticUpdatesToolStripMenuItem.Name = "AutomaticUpdatesToolStripMenuItem"
        Me.AutomaticUpdatesToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.AutomaticUpdatesToolStripMenuItem.Text = "&Automatic Updates"
        '
        'ToolStripComboBox_AutomaticUpdatesEnable
        '
        Me.ToolStripComboBox_AutomaticUpdatesEnable.Items.AddRange(New Object() {"Enabled", "Disabled"})
        Me.ToolStripComboBox_AutomaticUpdatesEnable.Name = "ToolStripComboBox_AutomaticUpdatesEnable"
        Me.ToolStripComboBox_AutomaticUpdatesEnable.Size = New System.Drawing.Size(121, 23)
        Me.ToolStripComboBox_AutomaticUpdatesEnable.Text = "Enabled"
        Me.ToolStripComboBox_AutomaticUpdatesEnable.ToolTipText = "Enable/Disable automatic updates at startup."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(174, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'CommunicationToolStripMenuItem
        '
        Me.CommunicationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnettiToolStripMenuItem, Me.DisconnectToolStripMenuItem, Me.ToolStripSeparator3, Me.DownloadDataToolStripMenuItem1})
        Me.CommunicationToolStripMenuItem.Name = "CommunicationToolStripMenuItem"
        Me.CommunicationToolStripMenuItem.Size = New System.Drawing.Size(106, 20)
        Me.CommunicationToolStripMenuItem.Text = "&Communication"
        '
        'ConnettiToolStripMenuItem
        '
        Me.ConnettiToolStripMenuItem.Name = "ConnettiToolStripMenuItem"
        Me.ConnettiToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ConnettiToolStripMenuItem.Text = "Co&nnect"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Enabled = False
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.DisconnectToolStripMenuItem.Text = "Di&sconnect"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(177, 6)
        '
        'DownloadDataToolStripMenuItem1
        '
        Me.DownloadDataToolStripMenuItem1.Enabled = False
        Me.DownloadDataToolStripMenuItem1.Name = "DownloadDataToolStripMenuItem1"
        Me.DownloadDataToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.DownloadDataToolStripMenuItem1.Text = "&Download Data"
        '
        'BoardMemoryToolStripMenuItem
        '
        Me.BoardMemoryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowEventsToolStripMenuItem, Me.ShowFastAnalogToolStripMenuItem, Me.ShowSlowAnalogToolStripMenuItem, Me.ShowAnalofOnEventToolStripMenuItem})
        Me.BoardMemoryToolStripMenuItem.Enabled = False
        Me.BoardMemoryToolStripMenuItem.Name = "BoardMemoryToolStripMenuItem"
        Me.BoardMemoryToolStripMenuItem.Size = New System.Drawing.Size(98, 20)
        Me.BoardMemoryToolStripMenuItem.Text = "&Board Memory"
        '
        'ShowEventsToolStripMenuItem
        '
        Me.ShowEventsToolStripMenuItem.Name = "ShowEventsToolStripMenuItem"
        Me.ShowEventsToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShowEventsToolStripMenuItem.Text = "Show &Events"
        '
        'ShowFastAnalogToolStripMenuItem
        '
        Me.ShowFastAnalogToolStripMenuItem.Name = "ShowFastAnalogToolStripMenuItem"
        Me.ShowFastAnalogToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShowFastAnalogToolStripMenuItem.Text = "Show &Fast Analog"
        '
        'ShowSlowAnalogToolStripMenuItem
        '
        Me.ShowSlowAnalogToolStripMenuItem.Name = "ShowSlowAnalogToolStripMenuItem"
        Me.ShowSlowAnalogToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShowSlowAnalogToolStripMenuItem.Text = "Show &Slow Analog"
        '
        'ShowAnalofOnEventToolStripMenuItem
        '
        Me.ShowAnalofOnEventToolStripMenuItem.Name = "ShowAnalofOnEventToolStripMenuItem"
        Me.ShowAnalofOnEventToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShowAnalofOnEventToolStripMenuItem.Text = "Show &Analog On Event"
        '
        'ArchivesToolStripMenuItem
        '
        Me.ArchivesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenArchivesToolStripMenuItem})
        Me.ArchivesToolStripMenuItem.Name = "ArchivesToolStripMenuItem"
        Me.ArchivesToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.ArchivesToolStripMenuItem.Text = "&Archives"
        '
        'OpenArchivesToolStripMenuItem
        '
        Me.OpenArchivesToolStripMenuItem.Name = "OpenArchivesToolStripMenuItem"
        Me.OpenArchivesToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.OpenArchivesToolStripMenuItem.Text = "&Open Archives"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LicenseToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'LicenseToolStripMenuItem
        '
        Me.LicenseToolStripMenuItem.Name = "LicenseToolStripMenuItem"
        Me.LicenseToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.LicenseToolStripMenuItem.Text = "License"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.TC1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "frmMain"
        Me.Text = "HisView"
        Me.Tab_Analog_Slow.ResumeLayout(False)
        CType(Me.DataGrid_Analog_Slow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TC1.ResumeLayout(False)
        Me.TabConnect.ResumeLayout(False)
        Me.TabConnect.PerformLayout()
        Me.Panel_Download.ResumeLayout(False)
        CType(Me.Pic_Download_Board, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Download_Arrow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Download_PC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_RB_Dn.ResumeLayout(False)
        Me.GroupBox_NRecord.ResumeLayout(False)
        Me.GroupBox_NRecord.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.Pic_Connection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Interface.ResumeLayout(False)
        Me.TabControlInterface.ResumeLayout(False)
        Me.TP_SerialPort.ResumeLayout(False)
        Me.TP_SerialPort.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Ethernet.ResumeLayout(False)
        Me.TP_Ethernet.PerformLayout()
        CType(Me.PicEthernet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Events.ResumeLayout(False)
        Me.Tab_Events.PerformLayout()
        CType(Me.DataGrid_Events, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Analog_Fast.ResumeLayout(False)
        CType(Me.DataGrid_Analog_Fast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Analog_OnEvent.ResumeLayout(False)
        CType(Me.DataGrid_Analog_OnEvent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
