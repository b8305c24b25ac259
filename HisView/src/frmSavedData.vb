' Declares the controls and working state of the saved-data form as fields of a partial class, so
' every other part of frmSavedData shares them as one type. The control fields are WithEvents
' references that hold Nothing until some code assigns an instance. Once assigned, any Handles
' clause naming the field is wired to that instance, and reassigning the field moves those
' handlers to the new control. Alongside the controls sit private integers that start at 0 and
' strings that start as Nothing. The class also holds three public constant file names that code
' outside the class can use by name.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSavedData
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These four text columns share the prefix and numbering of the run that follows. A column
    ''' shows in a grid only once it is added to that grid's Columns collection, so declaring it
    ''' here does not display it.
    ''' </summary>
    Friend WithEvents AE_GM_Col_22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_GM_Col_23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_GM_Col_24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_GM_Col_25 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The twenty-five numbered columns are separate fields, not an array. Code that walks them by
    ''' number must name each one or reach them through a grid's Columns collection.
    ''' </summary>
    Friend WithEvents EV_GM_Col_01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_04 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_05 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_06 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_07 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_08 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_09 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EV_GM_Col_25 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach these controls directly, not only the
    ''' form itself.
    ''' </summary>
    Friend WithEvents GBoxBoardInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btSaveNotes As System.Windows.Forms.Button
    Friend WithEvents txtBoardNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblFirmware As System.Windows.Forms.Label
    Friend WithEvents txtFirmware As System.Windows.Forms.TextBox
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents lblPlantName As System.Windows.Forms.Label
    Friend WithEvents txtPlantName As System.Windows.Forms.TextBox
    Friend WithEvents GBox_Search_Filter As System.Windows.Forms.GroupBox
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    ''' <summary>
    ''' A DateTimePicker's Value is always a valid DateTime, so a date range read from DtPick_From
    ''' and DtPick_To needs no parsing. The two pickers are independent controls, though, so whether
    ''' From comes before To depends on the code that reads them.
    ''' </summary>
    Friend WithEvents DtPick_To As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents DtPick_From As System.Windows.Forms.DateTimePicker
    Friend WithEvents btFilterExecute As System.Windows.Forms.Button
    ''' <summary>
    ''' A link column renders its cells as hyperlinks, but clicks arrive through the grid's
    ''' CellContentClick event, not an event on the column. Code reacting to this column must check
    ''' the clicked cell's column index.
    ''' </summary>
    Friend WithEvents Col_Flag_Event As System.Windows.Forms.DataGridViewLinkColumn
    ''' <summary>
    ''' Each text column defines only a header, a width and a cell template, while row values come
    ''' from whatever code fills the grid. Reordering these declarations does not change on-screen
    ''' order, which follows DisplayIndex or the order the columns are added.
    ''' </summary>
    Friend WithEvents AE_Col_TimeStamp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_DateTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_M_L1L2_V As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_M_L2L3_V As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_M_L3L1_V As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_MainsFreq As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L1L2_V As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L2L3_V As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L3L1_V As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_Hz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L1_A As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L2_A As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L3_A As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_Aux_A As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_ActPow As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_ReaPow As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_AppPow As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_PowFact As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_LoadType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_BattV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_OilPress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_CoolTemp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_FuelLev As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_EngSpeed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_ActPowBB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_ReaPowBB As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This second link column follows the same click rule as Col_Flag_Event: its clicks surface on
    ''' the owning grid's CellContentClick, identified by column index.
    ''' </summary>
    Friend WithEvents Col_Link As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents Col_TimeStamp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_DateTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_EID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_AlarmCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_EventDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_EventDes2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Mode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Engine As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Gen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Mains As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_KG_cmd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_KG_st As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_KM_cmd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_KM_st As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_MGCB_cmd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_MGCB_st As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_MCB_cmd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_MCB_st As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Inputs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Anom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Des_Anom_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Des_Anom_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Des_Anom_3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Des_Anom_4 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The _cmd and _st columns come in pairs numbered 01 to 04, followed by four input columns and
    ''' five measurement columns. Code that fills these by position has to keep the same order the
    ''' columns end up in within the grid.
    ''' </summary>
    Friend WithEvents Col_Ev_Brk_01_cmd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Brk_01_st As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Brk_02_cmd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Brk_02_st As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Brk_03_cmd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Brk_03_st As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Brk_04_cmd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Brk_04_st As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Input_01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Input_02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Input_03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Input_04 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Meas_01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Meas_02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Meas_03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Meas_04 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Ev_Meas_05 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Button and TableLayoutPanel here are the same System.Windows.Forms types as the fully
    ''' qualified declarations above, written in short form. They resolve only because that
    ''' namespace is imported for this file or project.
    ''' </summary>
    Friend WithEvents btFilterExclude As Button
    ''' <summary>
    ''' A TableLayoutPanel places its child controls by row and column cell rather than by their
    ''' Location. Moving a button between cells changes layout without touching its position values.
    ''' </summary>
    Friend WithEvents TLP_Filter As TableLayoutPanel
    ''' <summary>
    ''' The save, export, zip and folder buttons are WithEvents fields like the rest, so their Click
    ''' handlers attach through Handles clauses once each field holds a control.
    ''' </summary>
    Friend WithEvents ButtonSave As Button
    Friend WithEvents bt_Export As Button
    Friend WithEvents bt_Export_Zip As Button
    Friend WithEvents bt_Import_Zip As Button
    Friend WithEvents TLP_ImportExport As TableLayoutPanel
    Friend WithEvents bt_DeleteFolder As Button

    ''' <summary>
    ''' iSelectedBoard and i32IndexNowBoard are Integers that start at 0, which is also a valid
    ''' first index. A value of 0 alone cannot show that no board has been chosen yet.
    ''' </summary>
    Private iSelectedBoard As Integer
    ''' <summary>
    ''' Until assigned, this count is 0, so any loop bounded by it runs no iterations.
    ''' </summary>
    Private iNumSavedBoards As Integer
    ''' <summary>
    ''' The folder strings start as Nothing, not as empty strings. Passing them to Path.Combine
    ''' before they are set raises ArgumentNullException.
    ''' </summary>
    Private strDataFolder As String
    Private strBoardFolder As String
    Private i32IndexNowBoard As Integer
    ''' <summary>
    ''' These file names carry no directory, so they must be joined with a folder path before any
    ''' file operation. Being Public Const, they give other classes one shared spelling of each
    ''' name.
    ''' </summary>
    Public Const strFile_NOTES As String = "Notes.txt"
    Public Const strFile_FIRMWARE As String = "Firmware.txt"
    ''' <summary>
    ''' Because these are constants, changing one of them affects every caller that reads or writes
    ''' a file by that name. Files already stored under the old name stop matching.
    ''' </summary>
    Public Const strFile_PLANTNAME As String = "PlantName.txt"

End Class
