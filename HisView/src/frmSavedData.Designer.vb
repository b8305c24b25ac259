Partial Class frmSavedData
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSavedData))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Split2 = New System.Windows.Forms.SplitContainer()
        Me.ListBox_Boards = New System.Windows.Forms.ListBox()
        Me.lblSavedBoards = New System.Windows.Forms.Label()
        Me.TLP_ImportExport = New System.Windows.Forms.TableLayoutPanel()
        Me.bt_DeleteFolder = New System.Windows.Forms.Button()
        Me.bt_Export_Zip = New System.Windows.Forms.Button()
        Me.bt_Import_Zip = New System.Windows.Forms.Button()
        Me.bt_Export = New System.Windows.Forms.Button()
        Me.GBox_Search_Filter = New System.Windows.Forms.GroupBox()
        Me.TLP_Filter = New System.Windows.Forms.TableLayoutPanel()
        Me.btFilterExclude = New System.Windows.Forms.Button()
        Me.btFilterExecute = New System.Windows.Forms.Button()
        Me.lblToDate = New System.Windows.Forms.Label()
        Me.DtPick_To = New System.Windows.Forms.DateTimePicker()
        Me.lblFromDate = New System.Windows.Forms.Label()
        Me.DtPick_From = New System.Windows.Forms.DateTimePicker()
        Me.GBoxBoardInfo = New System.Windows.Forms.GroupBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.lblPlantName = New System.Windows.Forms.Label()
        Me.txtPlantName = New System.Windows.Forms.TextBox()
        Me.lblFirmware = New System.Windows.Forms.Label()
        Me.txtFirmware = New System.Windows.Forms.TextBox()
        Me.btSaveNotes = New System.Windows.Forms.Button()
        Me.txtBoardNotes = New System.Windows.Forms.TextBox()
        Me.btExit = New System.Windows.Forms.Button()
        Me.TCS = New System.Windows.Forms.TabControl()
        Me.Tab_Events = New System.Windows.Forms.TabPage()
        Me.DataGrid_Events = New System.Windows.Forms.DataGridView()
        Me.Tab_Analog_Fast = New System.Windows.Forms.TabPage()
        Me.DataGrid_Analog_Fast = New System.Windows.Forms.DataGridView()
        Me.Tab_Analog_Slow = New System.Windows.Forms.TabPage()
        Me.DataGrid_Analog_Slow = New System.Windows.Forms.DataGridView()
        Me.Tab_Analog_OnEvent = New System.Windows.Forms.TabPage()
        Me.DataGrid_Analog_OnEvent = New System.Windows.Forms.DataGridView()
        Me.Col_Link = New System.Windows.Forms.DataGridViewLinkColumn()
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
        Me.Col_Flag_Event = New System.Windows.Forms.DataGridViewLinkColumn()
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
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Split2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split2.Panel1.SuspendLayout()
        Me.Split2.Panel2.SuspendLayout()
        Me.Split2.SuspendLayout()
        Me.TLP_ImportExport.SuspendLayout()
        Me.GBox_Search_Filter.SuspendLayout()
        Me.TLP_Filter.SuspendLayout()
        Me.GBoxBoardInfo.SuspendLayout()
        Me.Tab_Events.SuspendLayout()
        CType(Me.DataGrid_Events, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Analog_Fast.SuspendLayout()
        CType(Me.DataGrid_Analog_Fast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Analog_Slow.SuspendLayout()
        CType(Me.DataGrid_Analog_Slow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Analog_OnEvent.SuspendLayout()
        CType(Me.DataGrid_Analog_OnEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Split2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TCS)
        Me.SplitContainer1.Size = New System.Drawing.Size(895, 616)
        Me.SplitContainer1.SplitterDistance = 214
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 0
        '
        'Split2
        '
        Me.Split2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split2.Location = New System.Drawing.Point(0, 0)
        Me.Split2.Name = "Split2"
        Me.Split2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split2.Panel1
        '
        Me.Split2.Panel1.Controls.Add(Me.ListBox_Boards)
        Me.Split2.Panel1.Controls.Add(Me.lblSavedBoards)
        '
        'Split2.Panel2
        '
        Me.Split2.Panel2.Controls.Add(Me.TLP_ImportExport)
        Me.Split2.Panel2.Controls.Add(Me.GBox_Search_Filter)
        Me.Split2.Panel2.Controls.Add(Me.GBoxBoardInfo)
        Me.Split2.Panel2.Controls.Add(Me.btExit)
        Me.Split2.Size = New System.Drawing.Size(214, 616)
        Me.Split2.SplitterDistance = 238
        Me.Split2.SplitterWidth = 5
        Me.Split2.TabIndex = 1
        '
        'ListBox_Boards
        '
        Me.ListBox_Boards.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox_Boards.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox_Boards.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ListBox_Boards.FormattingEnabled = True
        Me.ListBox_Boards.HorizontalScrollbar = True
        Me.ListBox_Boards.Location = New System.Drawing.Point(3, 24)
        Me.ListBox_Boards.Name = "ListBox_Boards"
        Me.ListBox_Boards.Size = New System.Drawing.Size(209, 212)
        Me.ListBox_Boards.TabIndex = 1
        '
        'lblSavedBoards
        '
        Me.lblSavedBoards.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSavedBoards.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblSavedBoards.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSavedBoards.ForeColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.lblSavedBoards.Location = New System.Drawing.Point(3, 2)
        Me.lblSavedBoards.Name = "lblSavedBoards"
        Me.lblSavedBoards.Size = New System.Drawing.Size(209, 23)
        Me.lblSavedBoards.TabIndex = 0
        Me.lblSavedBoards.Text = "Saved Boards"
        Me.lblSavedBoards.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TLP_ImportExport
        '
        Me.TLP_ImportExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TLP_ImportExport.ColumnCount = 2
        Me.TLP_ImportExport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP_ImportExport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP_ImportExport.Controls.Add(Me.bt_DeleteFolder, 1, 1)
        Me.TLP_ImportExport.Controls.Add(Me.bt_Export_Zip, 0, 0)
        Me.TLP_ImportExport.Controls.Add(Me.bt_Import_Zip, 0, 1)
        Me.TLP_ImportExport.Controls.Add(Me.bt_Export, 1, 0)
        Me.TLP_ImportExport.Location = New System.Drawing.Point(6, 258)
        Me.TLP_ImportExport.Name = "TLP_ImportExport"
        Me.TLP_ImportExport.RowCount = 2
        Me.TLP_ImportExport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP_ImportExport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP_ImportExport.Size = New System.Drawing.Size(198, 82)
        Me.TLP_ImportExport.TabIndex = 8
        '
        'bt_DeleteFolder
        '
        Me.bt_DeleteFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bt_DeleteFolder.Location = New System.Drawing.Point(102, 44)
        Me.bt_DeleteFolder.Name = "bt_DeleteFolder"
        Me.bt_DeleteFolder.Size = New System.Drawing.Size(93, 35)
        Me.bt_DeleteFolder.TabIndex = 9
        Me.bt_DeleteFolder.Text = "Delete Board"
        Me.bt_DeleteFolder.UseVisualStyleBackColor = True
        '
        'bt_Export_Zip
        '
        Me.bt_Export_Zip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bt_Export_Zip.Location = New System.Drawing.Point(3, 3)
        Me.bt_Export_Zip.Name = "bt_Export_Zip"
        Me.bt_Export_Zip.Size = New System.Drawing.Size(93, 35)
        Me.bt_Export_Zip.TabIndex = 6
        Me.bt_Export_Zip.Text = "Export Folder"
        Me.bt_Export_Zip.UseVisualStyleBackColor = True
        '
        'bt_Import_Zip
        '
        Me.bt_Import_Zip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bt_Import_Zip.Location = New System.Drawing.Point(3, 44)
        Me.bt_Import_Zip.Name = "bt_Import_Zip"
        Me.bt_Import_Zip.Size = New System.Drawing.Size(93, 35)
        Me.bt_Import_Zip.TabIndex = 7
        Me.bt_Import_Zip.Text = "Import Folder"
        Me.bt_Import_Zip.UseVisualStyleBackColor = True
        '
        'bt_Export
        '
        Me.bt_Export.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bt_Export.Location = New System.Drawing.Point(102, 3)
        Me.bt_Export.Name = "bt_Export"
        Me.bt_Export.Size = New System.Drawing.Size(93, 35)
        Me.bt_Export.TabIndex = 5
        Me.bt_Export.Text = "Export csv"
        Me.bt_Export.UseVisualStyleBackColor = True
        '
        'GBox_Search_Filter
        '
        Me.GBox_Search_Filter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBox_Search_Filter.Controls.Add(Me.TLP_Filter)
        Me.GBox_Search_Filter.Controls.Add(Me.lblToDate)
        Me.GBox_Search_Filter.Controls.Add(Me.DtPick_To)
        Me.GBox_Search_Filter.Controls.Add(Me.lblFromDate)
        Me.GBox_Search_Filter.Controls.Add(Me.DtPick_From)
        Me.GBox_Search_Filter.Location = New System.Drawing.Point(3, 154)
        Me.GBox_Search_Filter.Name = "GBox_Search_Filter"
        Me.GBox_Search_Filter.Size = New System.Drawing.Size(205, 103)
        Me.GBox_Search_Filter.TabIndex = 4
        Me.GBox_Search_Filter.TabStop = False
        Me.GBox_Search_Filter.Text = "Search Filter"
        '
        'TLP_Filter
        '
        Me.TLP_Filter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TLP_Filter.ColumnCount = 2
        Me.TLP_Filter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP_Filter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP_Filter.Controls.Add(Me.btFilterExclude, 0, 0)
        Me.TLP_Filter.Controls.Add(Me.btFilterExecute, 1, 0)
        Me.TLP_Filter.Location = New System.Drawing.Point(3, 59)
        Me.TLP_Filter.Name = "TLP_Filter"
        Me.TLP_Filter.RowCount = 1
        Me.TLP_Filter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP_Filter.Size = New System.Drawing.Size(198, 41)
        Me.TLP_Filter.TabIndex = 6
        '
        'btFilterExclude
        '
        Me.btFilterExclude.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btFilterExclude.Enabled = False
        Me.btFilterExclude.Image = My.Resources.Resources.filter_rem_2
        Me.btFilterExclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btFilterExclude.Location = New System.Drawing.Point(3, 3)
        Me.btFilterExclude.Name = "btFilterExclude"
        Me.btFilterExclude.Size = New System.Drawing.Size(93, 35)
        Me.btFilterExclude.TabIndex = 5
        Me.btFilterExclude.Text = "Remove Filter"
        Me.btFilterExclude.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btFilterExclude.UseVisualStyleBackColor = True
        '
        'btFilterExecute
        '
        Me.btFilterExecute.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btFilterExecute.Image = My.Resources.Resources.filter_2
        Me.btFilterExecute.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btFilterExecute.Location = New System.Drawing.Point(102, 3)
        Me.btFilterExecute.Name = "btFilterExecute"
        Me.btFilterExecute.Size = New System.Drawing.Size(93, 35)
        Me.btFilterExecute.TabIndex = 4
        Me.btFilterExecute.Text = "Filter Execute"
        Me.btFilterExecute.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btFilterExecute.UseVisualStyleBackColor = True
        '
        'lblToDate
        '
        Me.lblToDate.AutoSize = True
        Me.lblToDate.Location = New System.Drawing.Point(8, 43)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(20, 13)
        Me.lblToDate.TabIndex = 3
        Me.lblToDate.Text = "To"
        '
        'DtPick_To
        '
        Me.DtPick_To.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtPick_To.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtPick_To.Location = New System.Drawing.Point(96, 39)
        Me.DtPick_To.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DtPick_To.Name = "DtPick_To"
        Me.DtPick_To.Size = New System.Drawing.Size(103, 20)
        Me.DtPick_To.TabIndex = 2
        '
        'lblFromDate
        '
        Me.lblFromDate.AutoSize = True
        Me.lblFromDate.Location = New System.Drawing.Point(6, 19)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(30, 13)
        Me.lblFromDate.TabIndex = 1
        Me.lblFromDate.Text = "From"
        '
        'DtPick_From
        '
        Me.DtPick_From.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtPick_From.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtPick_From.Location = New System.Drawing.Point(96, 15)
        Me.DtPick_From.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DtPick_From.Name = "DtPick_From"
        Me.DtPick_From.Size = New System.Drawing.Size(103, 20)
        Me.DtPick_From.TabIndex = 0
        '
        'GBoxBoardInfo
        '
        Me.GBoxBoardInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBoxBoardInfo.Controls.Add(Me.lblNotes)
        Me.GBoxBoardInfo.Controls.Add(Me.ButtonSave)
        Me.GBoxBoardInfo.Controls.Add(Me.lblPlantName)
        Me.GBoxBoardInfo.Controls.Add(Me.txtPlantName)
        Me.GBoxBoardInfo.Controls.Add(Me.lblFirmware)
        Me.GBoxBoardInfo.Controls.Add(Me.txtFirmware)
        Me.GBoxBoardInfo.Controls.Add(Me.btSaveNotes)
        Me.GBoxBoardInfo.Controls.Add(Me.txtBoardNotes)
        Me.GBoxBoardInfo.Location = New System.Drawing.Point(3, 2)
        Me.GBoxBoardInfo.Name = "GBoxBoardInfo"
        Me.GBoxBoardInfo.Size = New System.Drawing.Size(207, 149)
        Me.GBoxBoardInfo.TabIndex = 3
        Me.GBoxBoardInfo.TabStop = False
        Me.GBoxBoardInfo.Text = "Board Info"
        Me.GBoxBoardInfo.Visible = False
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Location = New System.Drawing.Point(6, 61)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(30, 13)
        Me.lblNotes.TabIndex = 8
        Me.lblNotes.Text = "Note"
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(98, 60)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(73, 18)
        Me.ButtonSave.TabIndex = 4
        Me.ButtonSave.Text = "Save In File"
        Me.ButtonSave.UseVisualStyleBackColor = True
        Me.ButtonSave.Visible = False
        '
        'lblPlantName
        '
        Me.lblPlantName.Location = New System.Drawing.Point(3, 37)
        Me.lblPlantName.Name = "lblPlantName"
        Me.lblPlantName.Size = New System.Drawing.Size(82, 23)
        Me.lblPlantName.TabIndex = 7
        Me.lblPlantName.Text = "Plant Name"
        Me.lblPlantName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPlantName
        '
        Me.txtPlantName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlantName.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.txtPlantName.Location = New System.Drawing.Point(91, 40)
        Me.txtPlantName.Name = "txtPlantName"
        Me.txtPlantName.ReadOnly = True
        Me.txtPlantName.Size = New System.Drawing.Size(110, 20)
        Me.txtPlantName.TabIndex = 6
        '
        'lblFirmware
        '
        Me.lblFirmware.Location = New System.Drawing.Point(3, 13)
        Me.lblFirmware.Name = "lblFirmware"
        Me.lblFirmware.Size = New System.Drawing.Size(82, 24)
        Me.lblFirmware.TabIndex = 5
        Me.lblFirmware.Text = "Firmware"
        Me.lblFirmware.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFirmware
        '
        Me.txtFirmware.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFirmware.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.txtFirmware.Location = New System.Drawing.Point(91, 16)
        Me.txtFirmware.Name = "txtFirmware"
        Me.txtFirmware.ReadOnly = True
        Me.txtFirmware.Size = New System.Drawing.Size(110, 20)
        Me.txtFirmware.TabIndex = 4
        '
        'btSaveNotes
        '
        Me.btSaveNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSaveNotes.Enabled = False
        Me.btSaveNotes.Location = New System.Drawing.Point(25, 126)
        Me.btSaveNotes.Name = "btSaveNotes"
        Me.btSaveNotes.Size = New System.Drawing.Size(155, 21)
        Me.btSaveNotes.TabIndex = 3
        Me.btSaveNotes.Text = "Save Notes"
        Me.btSaveNotes.UseVisualStyleBackColor = True
        '
        'txtBoardNotes
        '
        Me.txtBoardNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBoardNotes.Location = New System.Drawing.Point(5, 75)
        Me.txtBoardNotes.Multiline = True
        Me.txtBoardNotes.Name = "txtBoardNotes"
        Me.txtBoardNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBoardNotes.Size = New System.Drawing.Size(198, 49)
        Me.txtBoardNotes.TabIndex = 2
        '
        'btExit
        '
        Me.btExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btExit.Location = New System.Drawing.Point(9, 342)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(192, 26)
        Me.btExit.TabIndex = 0
        Me.btExit.Text = "Exit"
        Me.btExit.UseVisualStyleBackColor = True
        '
        'TCS
        '
        Me.TCS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TCS.Location = New System.Drawing.Point(0, 0)
        Me.TCS.Name = "TCS"
        Me.TCS.SelectedIndex = 0
        Me.TCS.Size = New System.Drawing.Size(674, 614)
        Me.TCS.TabIndex = 0
        '
        'Tab_Events
        '
        Me.Tab_Events.Controls.Add(Me.DataGrid_Events)
        Me.Tab_Events.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Events.Name = "Tab_Events"
        Me.Tab_Events.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Events.Size = New System.Drawing.Size(669, 590)
        Me.Tab_Events.TabIndex = 2
        Me.Tab_Events.Text = "Events"
        Me.Tab_Events.UseVisualStyleBackColor = True
        '
        'DataGrid_Events
        '
        Me.DataGrid_Events.AllowUserToAddRows = False
        Me.DataGrid_Events.AllowUserToDeleteRows = False
        Me.DataGrid_Events.AllowUserToOrderColumns = True
        Me.DataGrid_Events.AllowUserToResizeRows = False
        Me.DataGrid_Events.BackgroundColor = System.Drawing.Color.DarkSlateGray
        Me.DataGrid_Events.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Events.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Events.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid_Events.Name = "DataGrid_Events"
        Me.DataGrid_Events.ReadOnly = True
        Me.DataGrid_Events.RowHeadersWidth = 25
        Me.DataGrid_Events.Size = New System.Drawing.Size(663, 584)
        Me.DataGrid_Events.TabIndex = 138
        '
        'Tab_Analog_Fast
        '
        Me.Tab_Analog_Fast.Controls.Add(Me.DataGrid_Analog_Fast)
        Me.Tab_Analog_Fast.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Analog_Fast.Name = "Tab_Analog_Fast"
        Me.Tab_Analog_Fast.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Analog_Fast.Size = New System.Drawing.Size(669, 590)
        Me.Tab_Analog_Fast.TabIndex = 0
        Me.Tab_Analog_Fast.Text = "Fast Analog"
        Me.Tab_Analog_Fast.UseVisualStyleBackColor = True
        '
        'DataGrid_Analog_Fast
        '
        Me.DataGrid_Analog_Fast.AllowUserToAddRows = False
        Me.DataGrid_Analog_Fast.AllowUserToDeleteRows = False
        Me.DataGrid_Analog_Fast.AllowUserToOrderColumns = True
        Me.DataGrid_Analog_Fast.AllowUserToResizeRows = False
        Me.DataGrid_Analog_Fast.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(101, Byte), Integer))
        Me.DataGrid_Analog_Fast.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Analog_Fast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Analog_Fast.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid_Analog_Fast.Name = "DataGrid_Analog_Fast"
        Me.DataGrid_Analog_Fast.ReadOnly = True
        Me.DataGrid_Analog_Fast.Size = New System.Drawing.Size(663, 584)
        Me.DataGrid_Analog_Fast.TabIndex = 2
        '
        'Tab_Analog_Slow
        '
        Me.Tab_Analog_Slow.Controls.Add(Me.DataGrid_Analog_Slow)
        Me.Tab_Analog_Slow.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Analog_Slow.Name = "Tab_Analog_Slow"
        Me.Tab_Analog_Slow.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Analog_Slow.Size = New System.Drawing.Size(669, 590)
        Me.Tab_Analog_Slow.TabIndex = 1
        Me.Tab_Analog_Slow.Text = "Slow Analog"
        Me.Tab_Analog_Slow.UseVisualStyleBackColor = True
        '
        'DataGrid_Analog_Slow
        '
        Me.DataGrid_Analog_Slow.AllowUserToAddRows = False
        Me.DataGrid_Analog_Slow.AllowUserToDeleteRows = False
        Me.DataGrid_Analog_Slow.AllowUserToOrderColumns = True
        Me.DataGrid_Analog_Slow.AllowUserToResizeRows = False
        Me.DataGrid_Analog_Slow.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(101, Byte), Integer))
        Me.DataGrid_Analog_Slow.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Analog_Slow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Analog_Slow.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid_Analog_Slow.Name = "DataGrid_Analog_Slow"
        Me.DataGrid_Analog_Slow.ReadOnly = True
        Me.DataGrid_Analog_Slow.Size = New System.Drawing.Size(663, 584)
        Me.DataGrid_Analog_Slow.TabIndex = 2
        '
        'Tab_Analog_OnEvent
        '
        Me.Tab_Analog_OnEvent.Controls.Add(Me.DataGrid_Analog_OnEvent)
        Me.Tab_Analog_OnEvent.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Analog_OnEvent.Name = "Tab_Analog_OnEvent"
        Me.Tab_Analog_OnEvent.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Analog_OnEvent.Size = New System.Drawing.Size(669, 590)
        Me.Tab_Analog_OnEvent.TabIndex = 3
        Me.Tab_Analog_OnEvent.Text = "Analog. On Events"
        Me.Tab_Analog_OnEvent.UseVisualStyleBackColor = True
        '
        'DataGrid_Analog_OnEvent
        '
        Me.DataGrid_Analog_OnEvent.AllowUserToAddRows = False
        Me.DataGrid_Analog_OnEvent.AllowUserToDeleteRows = False
        Me.DataGrid_Analog_OnEvent.AllowUserToOrderColumns = True
        Me.DataGrid_Analog_OnEvent.AllowUserToResizeRows = False
        Me.DataGrid_Analog_OnEvent.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(101, Byte), Integer))
        Me.DataGrid_Analog_OnEvent.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Analog_OnEvent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Analog_OnEvent.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid_Analog_OnEvent.Name = "DataGrid_Analog_OnEvent"
        Me.DataGrid_Analog_OnEvent.ReadOnly = True
        Me.DataGrid_Analog_OnEvent.RowHeadersWidth = 25
        Me.DataGrid_Analog_OnEvent.Size = New System.Drawing.Size(663, 584)
        Me.DataGrid_Analog_OnEvent.TabIndex = 2
        '
        'Col_Link
        '
        Me.Col_Link.Frozen = True
        Me.Col_Link.HeaderText = "Analog Link"
        Me.Col_Link.Name = "Col_Link"
        Me.Col_Link.ReadOnly = True
        Me.Col_Link.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col_Link.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Col_Link.Width = 50
        '
        'Col_TimeStamp
        '
        Me.Col_TimeStamp.HeaderText = "TimeStamp"
        Me.Col_TimeStamp.Name = "Col_TimeStamp"
        Me.Col_TimeStamp.ReadOnly = True
        Me.Col_TimeStamp.Width = 80
        '
        'Col_DateTime
        '
        Me.Col_DateTime.FillWeight = 160.0!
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
        Me.Col_EID.Width = 60
        '
        'Col_AlarmCode
        '
        Me.Col_AlarmCode.HeaderText = "Alarm Code"
        Me.Col_AlarmCode.Name = "Col_AlarmCode"
        Me.Col_AlarmCode.ReadOnly = True
        Me.Col_AlarmCode.Width = 60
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
        Me.Col_EventDes2.HeaderText = "Description from board"
        Me.Col_EventDes2.Name = "Col_EventDes2"
        Me.Col_EventDes2.ReadOnly = True
        Me.Col_EventDes2.Width = 150
        '
        'Col_Mode
        '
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
        Me.Col_KG_cmd.Width = 70
        '
        'Col_KG_st
        '
        Me.Col_KG_st.HeaderText = "KG status"
        Me.Col_KG_st.Name = "Col_KG_st"
        Me.Col_KG_st.ReadOnly = True
        Me.Col_KG_st.Width = 70
        '
        'Col_KM_cmd
        '
        Me.Col_KM_cmd.HeaderText = "KM cmd"
        Me.Col_KM_cmd.Name = "Col_KM_cmd"
        Me.Col_KM_cmd.ReadOnly = True
        Me.Col_KM_cmd.Width = 70
        '
        'Col_KM_st
        '
        Me.Col_KM_st.HeaderText = "KM status"
        Me.Col_KM_st.Name = "Col_KM_st"
        Me.Col_KM_st.ReadOnly = True
        Me.Col_KM_st.Width = 70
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
        'AF_Col_TimeStamp
        '
        Me.AF_Col_TimeStamp.HeaderText = "TimeStamp"
        Me.AF_Col_TimeStamp.Name = "AF_Col_TimeStamp"
        Me.AF_Col_TimeStamp.ReadOnly = True
        Me.AF_Col_TimeStamp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.AF_Col_TimeStamp.Visible = False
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
        Me.AS_Col_G_ActPowBB.HeaderText = "Gen.BusBars kW"
        Me.AS_Col_G_ActPowBB.Name = "AS_Col_G_ActPowBB"
        Me.AS_Col_G_ActPowBB.ReadOnly = True
        Me.AS_Col_G_ActPowBB.Width = 70
        '
        'AS_Col_G_ReaPowBB
        '
        Me.AS_Col_G_ReaPowBB.FillWeight = 70.0!
        Me.AS_Col_G_ReaPowBB.HeaderText = "Gen.BusBars kvar"
        Me.AS_Col_G_ReaPowBB.Name = "AS_Col_G_ReaPowBB"
        Me.AS_Col_G_ReaPowBB.ReadOnly = True
        Me.AS_Col_G_ReaPowBB.Width = 70
        '
        'Col_Flag_Event
        '
        Me.Col_Flag_Event.Frozen = True
        Me.Col_Flag_Event.HeaderText = "Related Event"
        Me.Col_Flag_Event.Name = "Col_Flag_Event"
        Me.Col_Flag_Event.ReadOnly = True
        Me.Col_Flag_Event.Width = 50
        '
        'AE_Col_TimeStamp
        '
        Me.AE_Col_TimeStamp.HeaderText = "TimeStamp"
        Me.AE_Col_TimeStamp.Name = "AE_Col_TimeStamp"
        Me.AE_Col_TimeStamp.ReadOnly = True
        Me.AE_Col_TimeStamp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.AE_Col_TimeStamp.Visible = False
        Me.AE_Col_TimeStamp.Width = 80
        '
        'AE_Col_DateTime
        '
        Me.AE_Col_DateTime.FillWeight = 160.0!
        Me.AE_Col_DateTime.HeaderText = "DateTime"
        Me.AE_Col_DateTime.Name = "AE_Col_DateTime"
        Me.AE_Col_DateTime.ReadOnly = True
        Me.AE_Col_DateTime.Width = 140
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
        Me.AE_Col_MainsFreq.Width = 70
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
        'frmSavedData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(895, 616)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSavedData"
        Me.Text = "Saved Data"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Split2.Panel1.ResumeLayout(False)
        Me.Split2.Panel2.ResumeLayout(False)
        CType(Me.Split2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split2.ResumeLayout(False)
        Me.TLP_ImportExport.ResumeLayout(False)
        Me.GBox_Search_Filter.ResumeLayout(False)
        Me.GBox_Search_Filter.PerformLayout()
        Me.TLP_Filter.ResumeLayout(False)
        Me.GBoxBoardInfo.ResumeLayout(False)
        Me.GBoxBoardInfo.PerformLayout()
        Me.Tab_Events.ResumeLayout(False)
        CType(Me.DataGrid_Events, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Analog_Fast.ResumeLayout(False)
        CType(Me.DataGrid_Analog_Fast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Analog_Slow.ResumeLayout(False)
        CType(Me.DataGrid_Analog_Slow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Analog_OnEvent.ResumeLayout(False)
        CType(Me.DataGrid_Analog_OnEvent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
