' Rebuilds the saved-data viewer's tab pages and grid columns each time a different board is
' picked in ListBox_Boards, and then hands the selection to Load_Board. The text before the first
' underscore of the selected entry picks one of two paths. Boards listed in
' HistoryLogConfigurable.boardConfigured get columns built from archive configuration files plus
' one shared description dictionary. All other boards get fixed column sets chosen by model name.
' Every path first empties the tab control and all four grids, because the same tab pages and
' column objects are added back on each selection, and each grid's setup has its own Try so one
' failure is logged without stopping the rest.
Imports System.IO
Imports System.Reflection
Imports LibErrorLoggerNet2

Partial Public Class frmSavedData
    Inherits Form

    ''' <summary>
    ''' The order of work matters here: tabs and columns are torn down, rebuilt for the chosen
    ''' board, and only then is Load_Board called with the same index. Both branches assign the
    ''' form-level flags bln_Configurable and bln_PreTrigger, so a value left over from the
    ''' previously selected board never survives a new selection.
    ''' </summary>
    Private Sub ListBox_Boards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox_Boards.SelectedIndexChanged
        ' This outer Try catches whatever the per-grid Try blocks do not, such as a failing list
        ' lookup or a failing description load. When it fires, the error is logged and Load_Board
        ' is not reached for this selection.
        Try

            ' The index is kept in a form-level field and passed to Load_Board at the end. When
            ' the list has no selection, SelectedIndex is -1, so the Items lookup below throws
            ' into the outer Catch.
            iSelectedBoard = ListBox_Boards.SelectedIndex

            ' Removing every tab page lets the code below add back only the pages this board uses,
            ' in a fixed order: Events, Fast analog, then the Slow or Pretrigger page and, for
            ' some boards, the On-Event page. The page objects are kept and reused on every
            ' selection.
            TCS.Controls.Clear()

            ' The column objects are form fields shared by all selections, and WinForms will not
            ' add a column that still belongs to a grid, so each grid must be emptied before
            ' AddRange can run again. Clearing all four grids up front also means that a grid left
            ' without columns for this board shows nothing, rather than the previous board's
            ' layout.
            DataGrid_Events.Columns.Clear()
            DataGrid_Analog_Fast.Columns.Clear()
            DataGrid_Analog_OnEvent.Columns.Clear()
            DataGrid_Analog_Slow.Columns.Clear()

            ' This is the full list entry text. The configurable path uses it unchanged as the
            ' subfolder name under strDataFolder.
            Dim str_Board As String = ListBox_Boards.Items(iSelectedBoard).ToString
            ' The Events and Fast analog pages appear for every board, always as the first two
            ' tabs; the other two pages depend on the path taken below.
            TCS.Controls.Add(Tab_Events)
            TCS.Controls.Add(Tab_Analog_Fast)

            ' Only x(0), the part before the first underscore, is used. For an entry "XY12_0007"
            ' it is "XY12". For an entry with no underscore, x(0) holds the whole string, so
            ' matching then depends on the complete entry text.
            Dim x() As String = str_Board.Split("_"c)

            'board configurabile
            If HistoryLogConfigurable.boardConfigured.Contains(x(0)) Then
                'board configurabile
                bln_Configurable = True

                'log su scheda
                bln_PreTrigger = False

                'CARICA DESCRIZIONE COLONNE
                Dim dict_descr = New Dictionary(Of Integer, String)
                ' Fills dict_descr from a file named after the model prefix, for example
                ' "XY12_Column.txt" for the entry above. The same dictionary goes to all three
                ' LoadConfigurableGrid calls, so the Events, Fast and Pretrigger grids share one
                ' set of column descriptions. A failure here is not inside an inner Try, so it
                ' ends the whole handler.
                HistoryLogConfigurable.Load_LogDescription(x(0) & "_Column.txt", dict_descr)

                ' All three files use the same folder: strDataFolder, then the full entry text,
                ' then a file name taken from MyAppSettings.Glob.
                Dim myFile As String
                ' Holds the status of the most recent read only. Each read overwrites it, so each
                ' check below tests the read that was just made.
                Dim err As EnumMessageErrors
                ' Holds the column list read from one archive configuration file at a time. The
                ' checks after each read take its length.
                Dim arr_Columns_log() As Short

                'Load Grid events
                myFile = Path.Combine(strDataFolder, ListBox_Boards.Items(iSelectedBoard).ToString)
                myFile = Path.Combine(myFile, MyAppSettings.Glob.KeyFileEvents)
                ' Reset before each read so that the check below never sees a list left over from
                ' an earlier file.
                arr_Columns_log = Nothing
                ' The read reports its outcome as an EnumMessageErrors value. Only R_ERROR_NONE
                ' lets the grid be built.
                err = ReadArchiveConfFromFile(myFile, arr_Columns_log)
                ' AndAlso means the length is taken only after a successful read. A failed read,
                ' or a file that lists zero columns, leaves the Events grid with no columns,
                ' because it was cleared above.
                If err = EnumMessageErrors.R_ERROR_NONE AndAlso arr_Columns_log.Length() > 0 Then
                    ' Builds the Events grid from the column list and the shared descriptions.
                    LoadConfigurableGrid(arr_Columns_log, dict_descr, DataGrid_Events)
                End If

                'Load Grid Analog_Fast
                myFile = Path.Combine(strDataFolder, ListBox_Boards.Items(iSelectedBoard).ToString)
                ' The same steps as for the events file, this time for the fast analog
                ' configuration file in the same folder.
                myFile = Path.Combine(myFile, MyAppSettings.Glob.KeyFileAnalogFast)
                arr_Columns_log = Nothing
                err = ReadArchiveConfFromFile(myFile, arr_Columns_log)
                ' The same success and non-empty check; on failure the Fast grid stays empty but
                ' its tab is still shown.
                If err = EnumMessageErrors.R_ERROR_NONE AndAlso arr_Columns_log.Length() > 0 Then
                    LoadConfigurableGrid(arr_Columns_log, dict_descr, DataGrid_Analog_Fast)
                End If

                ' The pretrigger step has its own Try, so a failure here is logged with the model
                ' name, while the Events and Fast grids already built are kept and Load_Board
                ' still runs.
                Try
                    'Load Pretrigger data
                    myFile = Path.Combine(strDataFolder, ListBox_Boards.Items(iSelectedBoard).ToString)
                    ' The third file is only read on the configurable path, and only if it exists.
                    myFile = Path.Combine(myFile, MyAppSettings.Glob.KeyFilePretrigger)
                    ' The page appears only when the pretrigger file exists. Without that file a
                    ' configurable board shows just two tabs, because the On-Event page is never
                    ' added on this path.
                    If File.Exists(myFile) Then
                        ' This is the same page object that shows slow analog data on the other
                        ' path, so its caption is set here every time rather than relying on what
                        ' it showed before.
                        TCS.Controls.Add(Tab_Analog_Slow)
                        Tab_Analog_Slow.Text = "Pretrigger"

                        ' From this point the tab stays visible even if the read fails or lists no
                        ' columns; the grid under it is then empty.
                        arr_Columns_log = Nothing
                        ' DataGrid_Analog_Slow is the grid used for pretrigger columns on this
                        ' path, since the page hosting it is the one just renamed.
                        err = ReadArchiveConfFromFile(myFile, arr_Columns_log)
                        If err = EnumMessageErrors.R_ERROR_NONE AndAlso arr_Columns_log.Length() > 0 Then
                            LoadConfigurableGrid(arr_Columns_log, dict_descr, DataGrid_Analog_Slow)
                            ' This is the only place that sets bln_PreTrigger to True, after the
                            ' pretrigger grid received its columns. Every other outcome keeps the
                            ' False set earlier in this branch.
                            bln_PreTrigger = True
                        End If
                    End If
                Catch ex As Exception
                    ' The log text joins the message, the method name and the model prefix, for
                    ' example "<message> - ListBox_Boards_SelectedIndexChanged - XY12 Pretrigger.
                    ' ".
                    LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " Pretrigger. ", True, "")
                End Try
            Else
                'board NON configurabile
                bln_Configurable = False

                ' Boards with a fixed layout never show pretrigger data, so this is set to False
                ' unconditionally.
                bln_PreTrigger = False
                ' Fixed-layout boards always get the slow analog page as the third tab. Its
                ' caption is reset to "Slow Analog" because a configurable board selected earlier
                ' may have renamed the same page "Pretrigger".
                TCS.Controls.Add(Tab_Analog_Slow)
                Tab_Analog_Slow.Text = "Slow Analog"
                ' VB applies the = comparison before Not, so this reads as "not equal to MP250".
                ' Every fixed-layout board except MP250 gets the On-Event page as the fourth tab.
                ' The MP250 branch below puts no columns into DataGrid_Analog_OnEvent.
                If Not x(0) = "MP250" Then
                    TCS.Controls.Add(Tab_Analog_OnEvent)
                End If

                ' Model names are compared with VB's = string operator, so matching follows the
                ' project's Option Compare setting. A prefix that matches none of the names below
                ' falls through to the last Else, which builds a default layout.
                If x(0) = "MC100" Then
                    Try
                        ' AddRange appends columns in array order, so this array order is the
                        ' on-screen column order: 21 columns here. The same set and order reappear
                        ' in the final Else branch.
                        DataGrid_Events.Columns.AddRange(
                                                     {Col_Link, Col_TimeStamp, Col_DateTime, Col_EID, Col_AlarmCode,
                                                      Col_EventDes, Col_EventDes2, Col_Mode, Col_Engine, Col_Gen, Col_Mains,
                                                     Col_KG_cmd, Col_KG_st, Col_KM_cmd, Col_KM_st, Col_Inputs, Col_Anom,
                                                     Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})
                        ' Setting Frozen on a column also freezes every column to its left, so
                        ' Col_Link, Col_TimeStamp and Col_DateTime stay in view while scrolling
                        ' sideways. The lookup is by column Name. If no column matches, Item
                        ' returns Nothing and this line throws into the Catch below, after the
                        ' columns have already been added.
                        DataGrid_Events.Columns.Item("Col_DateTime").Frozen = True
                    Catch ex As Exception
                        ' Because each grid has its own Try, a failure here is logged with the
                        ' grid name and the remaining three grids are still set up.
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - MC100 DataGrid_Events Add Range. ", True, "")
                    End Try

                    Try
                        ' 22 columns. For MC100, mains frequency comes right after the date and
                        ' before the mains voltages, unlike the MC400 and default layouts. This
                        ' layout also carries an auxiliary current column and two BB power
                        ' columns, but no load type, oil, fuel or speed columns.
                        DataGrid_Analog_Fast.Columns.AddRange(
                                                     {AF_Col_TimeStamp, AF_Col_DateTime, AF_Col_MainsFreq,
                                                      AF_Col_M_L1L2_V, AF_Col_M_L2L3_V,
                                                      AF_Col_M_L3L1_V, AF_Col_G_Hz, AF_Col_G_L1L2_V,
                                                      AF_Col_G_L2L3_V, AF_Col_G_L3L1_V, AF_Col_G_L1_A,
                                                      AF_Col_G_L2_A, AF_Col_G_L3_A, AF_Col_G_Aux_A,
                                                      AF_Col_ActPow, AF_Col_ReaPow, AF_Col_AppPow,
                                                      AF_Col_PowFact, AF_Col_BattV, AF_Col_G_ActPowBB,
                                                      AF_Col_G_ReaPowBB, AF_Col_CoolTemp})
                        ' Only the time stamp and date/time columns lie at or left of this column,
                        ' so two columns stay fixed.
                        DataGrid_Analog_Fast.Columns.Item("AF_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - MC100 DataGrid_Analog_Fast Add Range. ", True, "")
                    End Try

                    Try
                        ' Mirrors the fast layout column for column (22 columns) but uses the AS_
                        ' set, because a column object can belong to only one grid at a time.
                        DataGrid_Analog_Slow.Columns.AddRange(
                                                     {AS_Col_TimeStamp, AS_Col_DateTime, AS_Col_MainsFreq,
                                                      AS_Col_M_L1L2_V, AS_Col_M_L2L3_V,
                                                      AS_Col_M_L3L1_V, AS_Col_G_Hz, AS_Col_G_L1L2_V, AS_Col_G_L2L3_V,
                                                      AS_Col_G_L3L1_V, AS_Col_G_L1_A, AS_Col_G_L2_A, AS_Col_G_L3_A,
                                                      AS_Col_G_Aux_A, AS_Col_ActPow, AS_Col_ReaPow,
                                                      AS_Col_AppPow, AS_Col_PowFact, AS_Col_BattV,
                                                      AS_Col_G_ActPowBB, AS_Col_G_ReaPowBB, AS_Col_CoolTemp})
                        DataGrid_Analog_Slow.Columns.Item("AS_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - MC100 DataGrid_Analog_Slow Add Range. ", True, "")
                    End Try

                    Try
                        ' Col_Flag_Event is put first, making 23 columns. The Frozen step below
                        ' therefore keeps three columns fixed, not two.
                        DataGrid_Analog_OnEvent.Columns.AddRange(
                                                     {Col_Flag_Event,
                                                         AE_Col_TimeStamp, AE_Col_DateTime, AE_Col_MainsFreq, AE_Col_M_L1L2_V, AE_Col_M_L2L3_V, AE_Col_M_L3L1_V,
                                                         AE_Col_G_Hz, AE_Col_G_L1L2_V, AE_Col_G_L2L3_V, AE_Col_G_L3L1_V,
                                                         AE_Col_G_L1_A, AE_Col_G_L2_A, AE_Col_G_L3_A, AE_Col_G_Aux_A,
                                                         AE_Col_ActPow, AE_Col_ReaPow, AE_Col_AppPow, AE_Col_PowFact, AE_Col_BattV,
                                                         AE_Col_G_ActPowBB, AE_Col_G_ReaPowBB, AE_Col_CoolTemp})
                        ' As in the other grids, this lookup depends on the column's Name matching
                        ' this text.
                        DataGrid_Analog_OnEvent.Columns.Item("AE_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - MC100 DataGrid_Analog_OnEvent Add Range. ", True, "")
                    End Try
                ElseIf x(0) = "MC400" Then
                    Try
                        ' The MC400 events layout is appended in three AddRange calls within one
                        ' Try. Ten base columns come first, then the four Col_MGCB/Col_MCB
                        ' columns, then the input, anomaly count and four anomaly description
                        ' columns: 20 in total. If a later call throws, the columns already
                        ' appended stay in the grid, and the Frozen step is skipped.
                        DataGrid_Events.Columns.AddRange(
                                        {Col_Link, Col_TimeStamp, Col_DateTime, Col_EID, Col_AlarmCode,
                                        Col_EventDes, Col_EventDes2, Col_Mode, Col_Gen, Col_Mains})

                        ' Appended after Col_Mains and before Col_Inputs. Moving this call changes
                        ' the visible column order.
                        DataGrid_Events.Columns.AddRange(
                                                         {Col_MGCB_cmd, Col_MGCB_st, Col_MCB_cmd, Col_MCB_st})

                        DataGrid_Events.Columns.AddRange(
                                                         {Col_Inputs,
                                                         Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})
                        ' Col_DateTime is the third column, so Link, TimeStamp and DateTime are
                        ' frozen.
                        DataGrid_Events.Columns.Item("Col_DateTime").Frozen = True
                    Catch ex As Exception
                        ' From here on, the log text includes x(0), so each entry names both the
                        ' model and the grid.
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Events Add Range. ", True, "")
                    End Try

                    Try
                        ' 23 columns. The three mains voltages come before mains frequency, the
                        ' generator voltages before generator frequency, and the list ends with
                        ' load type, battery, oil, coolant, fuel and speed columns. This is the
                        ' same list as the default fast layout further down.
                        DataGrid_Analog_Fast.Columns.AddRange(
                                        {AF_Col_TimeStamp, AF_Col_DateTime,
                                        AF_Col_M_L1L2_V, AF_Col_M_L2L3_V, AF_Col_M_L3L1_V, AF_Col_MainsFreq,
                                        AF_Col_G_L1L2_V, AF_Col_G_L2L3_V, AF_Col_G_L3L1_V, AF_Col_G_Hz,
                                        AF_Col_G_L1_A, AF_Col_G_L2_A, AF_Col_G_L3_A,
                                        AF_Col_ActPow, AF_Col_ReaPow, AF_Col_AppPow, AF_Col_PowFact,
                                        AF_Col_LoadType, AF_Col_BattV, AF_Col_OilPress,
                                        AF_Col_CoolTemp, AF_Col_FuelLev, AF_Col_EngSpeed})
                        DataGrid_Analog_Fast.Columns.Item("AF_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_Fast Add Range. ", True, "")
                    End Try

                    Try
                        ' Column for column the same 23-entry layout as the fast grid, using the
                        ' AS_ objects.
                        DataGrid_Analog_Slow.Columns.AddRange(
                                        {AS_Col_TimeStamp, AS_Col_DateTime,
                                        AS_Col_M_L1L2_V, AS_Col_M_L2L3_V, AS_Col_M_L3L1_V, AS_Col_MainsFreq,
                                        AS_Col_G_L1L2_V, AS_Col_G_L2L3_V, AS_Col_G_L3L1_V, AS_Col_G_Hz,
                                        AS_Col_G_L1_A, AS_Col_G_L2_A, AS_Col_G_L3_A,
                                        AS_Col_ActPow, AS_Col_ReaPow, AS_Col_AppPow, AS_Col_PowFact,
                                        AS_Col_LoadType, AS_Col_BattV, AS_Col_OilPress,
                                        AS_Col_CoolTemp, AS_Col_FuelLev, AS_Col_EngSpeed})
                        DataGrid_Analog_Slow.Columns.Item("AS_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_Slow Add Range. ", True, "")
                    End Try

                    Try
                        ' Col_Flag_Event first, then the same 23 fields: 24 columns, with three
                        ' frozen.
                        DataGrid_Analog_OnEvent.Columns.AddRange(
                                        {Col_Flag_Event, AE_Col_TimeStamp, AE_Col_DateTime,
                                        AE_Col_M_L1L2_V, AE_Col_M_L2L3_V, AE_Col_M_L3L1_V, AE_Col_MainsFreq,
                                        AE_Col_G_L1L2_V, AE_Col_G_L2L3_V, AE_Col_G_L3L1_V, AE_Col_G_Hz,
                                        AE_Col_G_L1_A, AE_Col_G_L2_A, AE_Col_G_L3_A,
                                        AE_Col_ActPow, AE_Col_ReaPow, AE_Col_AppPow, AE_Col_PowFact,
                                        AE_Col_LoadType, AE_Col_BattV, AE_Col_OilPress,
                                        AE_Col_CoolTemp, AE_Col_FuelLev, AE_Col_EngSpeed})
                        DataGrid_Analog_OnEvent.Columns.Item("AE_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_OnEvent Add Range. ", True, "")
                    End Try
                ElseIf x(0) = "HS315" Then
                    Try
                        ' HS315 uses generic AF_GM columns whose captions come from
                        ' frmMain.MsgRetrieve, looked up by key, with the English text written
                        ' alongside each key. HS315, MP250 and DC250 all reuse these GM column
                        ' objects, so their headers must be reassigned on every selection;
                        ' otherwise captions from the previously viewed model would remain.
                        AF_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.01", "Batt.Volt.")
                        AF_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.02", "Oil Press.")
                        AF_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.03", "Cool.Temp.")
                        AF_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.04", "Fuel Lev.")
                        AF_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.05", "Eng.Speed")
                        AF_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.06", "Gen. DC Volt.")
                        AF_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.07", "Gen. DC Curr.")
                        AF_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.08", "Gen. Power")
                        AF_GM_Col_09.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.09", "Plant Batt. DC Volt.")
                        AF_GM_Col_10.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.10", "Plant Batt. DC Curr.")
                        AF_GM_Col_11.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.11", "Plant Batt. Power")
                        AF_GM_Col_12.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.12", "Plant Batt. Charge Lev.")
                        AF_GM_Col_13.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.13", "Plant Batt. Temp.")
                        AF_GM_Col_14.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.14", "Loads DC Volt.")
                        AF_GM_Col_15.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.15", "Loads DC Curr.")
                        AF_GM_Col_16.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.16", "Loads Power")
                        AF_GM_Col_17.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.17", "Aux Source DC Volt.")
                        AF_GM_Col_18.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.18", "Aux Source DC Curr.")
                        AF_GM_Col_19.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.19", "Aux Source Power")
                        ' The same key pattern continues up to 25, with "-" as the written text
                        ' for the higher slots.
                        AF_GM_Col_20.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.20", "-")
                        AF_GM_Col_21.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.21", "-")
                        AF_GM_Col_22.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.22", "-")
                        AF_GM_Col_23.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.23", "-")
                        AF_GM_Col_24.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.24", "-")
                        AF_GM_Col_25.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.25", "-")

                        ' Time stamp and date/time, then GM columns 01 to 19: 21 columns in this
                        ' grid.
                        DataGrid_Analog_Fast.Columns.AddRange(
                        {AF_Col_TimeStamp, AF_Col_DateTime,
                         AF_GM_Col_01, AF_GM_Col_02, AF_GM_Col_03, AF_GM_Col_04, AF_GM_Col_05, AF_GM_Col_06, AF_GM_Col_07, AF_GM_Col_08,
                         AF_GM_Col_09, AF_GM_Col_10, AF_GM_Col_11, AF_GM_Col_12, AF_GM_Col_13, AF_GM_Col_14, AF_GM_Col_15, AF_GM_Col_16,
                         AF_GM_Col_17, AF_GM_Col_18, AF_GM_Col_19})
                        ' AF_Col_DateTime is the second column here, so two columns are frozen.
                        DataGrid_Analog_Fast.Columns.Item("AF_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_Fast Add Range. ", True, "")
                    End Try

                    Try
                        ' The slow grid uses the same FastAnalog keys as the fast grid, so both
                        ' grids show identical captions for matching positions.
                        AS_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.01", "Batt.Volt.")
                        AS_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.02", "Oil Press.")
                        AS_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.03", "Cool.Temp.")
                        AS_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.04", "Fuel Lev.")
                        AS_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.05", "Eng.Speed")
                        AS_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.06", "Gen. DC Volt.")
                        AS_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.07", "Gen. DC Curr.")
                        AS_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.08", "Gen. Power")
                        AS_GM_Col_09.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.09", "Plant Batt. DC Volt.")
                        AS_GM_Col_10.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.10", "Plant Batt. DC Curr.")
                        AS_GM_Col_11.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.11", "Plant Batt. Power")
                        AS_GM_Col_12.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.12", "Plant Batt. Charge Lev.")
                        AS_GM_Col_13.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.13", "Plant Batt. Temp.")
                        AS_GM_Col_14.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.14", "Loads DC Volt.")
                        AS_GM_Col_15.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.15", "Loads DC Curr.")
                        AS_GM_Col_16.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.16", "Loads Power")
                        AS_GM_Col_17.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.17", "Aux Source DC Volt.")
                        AS_GM_Col_18.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.18", "Aux Source DC Curr.")
                        AS_GM_Col_19.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.19", "Aux Source Power")
                        AS_GM_Col_20.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.20", "-")
                        AS_GM_Col_21.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.21", "-")
                        AS_GM_Col_22.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.22", "-")
                        AS_GM_Col_23.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.23", "-")
                        AS_GM_Col_24.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.24", "-")
                        AS_GM_Col_25.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.25", "-")

                        ' The same 21-column shape as the fast grid, built from the AS_ column
                        ' objects.
                        DataGrid_Analog_Slow.Columns.AddRange(
                        {AS_Col_TimeStamp, AS_Col_DateTime,
                         AS_GM_Col_01, AS_GM_Col_02, AS_GM_Col_03, AS_GM_Col_04, AS_GM_Col_05, AS_GM_Col_06, AS_GM_Col_07, AS_GM_Col_08,
                         AS_GM_Col_09, AS_GM_Col_10, AS_GM_Col_11, AS_GM_Col_12, AS_GM_Col_13, AS_GM_Col_14, AS_GM_Col_15, AS_GM_Col_16,
                         AS_GM_Col_17, AS_GM_Col_18, AS_GM_Col_19})
                        DataGrid_Analog_Slow.Columns.Item("AS_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_Slow Add Range. ", True, "")
                    End Try

                    Try
                        ' The On-Event grid again uses the FastAnalog keys, giving it the same
                        ' captions as the two analog grids.
                        AE_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.01", "Batt.Volt.")
                        AE_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.02", "Oil Press.")
                        AE_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.03", "Cool.Temp.")
                        AE_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.04", "Fuel Lev.")
                        AE_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.05", "Eng.Speed")
                        AE_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.06", "Gen. DC Volt.")
                        AE_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.07", "Gen. DC Curr.")
                        AE_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.08", "Gen. Power")
                        AE_GM_Col_09.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.09", "Plant Batt. DC Volt.")
                        AE_GM_Col_10.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.10", "Plant Batt. DC Curr.")
                        AE_GM_Col_11.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.11", "Plant Batt. Power")
                        AE_GM_Col_12.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.12", "Plant Batt. Charge Lev.")
                        AE_GM_Col_13.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.13", "Plant Batt. Temp.")
                        AE_GM_Col_14.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.14", "Loads DC Volt.")
                        AE_GM_Col_15.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.15", "Loads DC Curr.")
                        AE_GM_Col_16.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.16", "Loads Power")
                        AE_GM_Col_17.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.17", "Aux Source DC Volt.")
                        AE_GM_Col_18.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.18", "Aux Source DC Curr.")
                        AE_GM_Col_19.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.19", "Aux Source Power")
                        AE_GM_Col_20.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.20", "-")
                        AE_GM_Col_21.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.21", "-")
                        AE_GM_Col_22.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.22", "-")
                        AE_GM_Col_23.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.23", "-")
                        AE_GM_Col_24.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.24", "-")
                        AE_GM_Col_25.HeaderText = frmMain.MsgRetrieve("Fields.HS315.FastAnalog.25", "-")

                        ' Unlike the MC100 and MC400 layouts, the HS315 On-Event grid has no
                        ' Col_Flag_Event column, so only the time stamp and date/time columns are
                        ' frozen.
                        DataGrid_Analog_OnEvent.Columns.AddRange(
                        {AE_Col_TimeStamp, AE_Col_DateTime,
                         AE_GM_Col_01, AE_GM_Col_02, AE_GM_Col_03, AE_GM_Col_04, AE_GM_Col_05, AE_GM_Col_06, AE_GM_Col_07, AE_GM_Col_08,
                         AE_GM_Col_09, AE_GM_Col_10, AE_GM_Col_11, AE_GM_Col_12, AE_GM_Col_13, AE_GM_Col_14, AE_GM_Col_15, AE_GM_Col_16,
                         AE_GM_Col_17, AE_GM_Col_18, AE_GM_Col_19})
                        DataGrid_Analog_OnEvent.Columns.Item("AE_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_OnEvent Add Range. ", True, "")
                    End Try

                    Try
                        ' For HS315 the Events grid is built after the three analog grids. It has
                        ' 30 columns: seven base event columns; Mode, Engine and Gen; four
                        ' command/status pairs Col_Ev_Brk_01 to 04; four Col_Ev_Input columns; the
                        ' anomaly count and four descriptions; and three Col_Ev_Meas columns.
                        ' There is no Col_Mains column.
                        DataGrid_Events.Columns.AddRange(
                                            {Col_Link, Col_TimeStamp, Col_DateTime,
                                            Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2,
                                            Col_Mode, Col_Engine, Col_Gen,
                                            Col_Ev_Brk_01_cmd, Col_Ev_Brk_01_st,
                                            Col_Ev_Brk_02_cmd, Col_Ev_Brk_02_st,
                                            Col_Ev_Brk_03_cmd, Col_Ev_Brk_03_st,
                                            Col_Ev_Brk_04_cmd, Col_Ev_Brk_04_st,
                                            Col_Ev_Input_01,
                                            Col_Ev_Input_02,
                                            Col_Ev_Input_03,
                                            Col_Ev_Input_04,
                                            Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4,
                                            Col_Ev_Meas_01, Col_Ev_Meas_02, Col_Ev_Meas_03})
                        ' Col_DateTime is the third column, so three columns stay fixed.
                        DataGrid_Events.Columns.Item("Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Events Add Range. ", True, "")
                    End Try
                ElseIf x(0) = "MP250" Then
                    Try
                        ' MP250 captions use "Fields.MP250.FastAnalog.NN" keys. They are
                        ' reassigned here because HS315 and DC250 write to the same column
                        ' objects.
                        AF_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.01", "GCB Status")
                        AF_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.02", "MCB Status")
                        AF_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.03", "Digital Inputs")
                        AF_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.04", "Digital Outputs")
                        AF_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.05", "Alarm code #1")
                        AF_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.06", "Alarm code #2")
                        AF_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.07", "Alarm code #3")
                        AF_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.08", "Alarm code #4")
                        AF_GM_Col_09.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.09", "Frequency")
                        AF_GM_Col_10.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.10", "Voltage L1-N")
                        AF_GM_Col_11.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.11", "Voltage L2-N")
                        AF_GM_Col_12.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.12", "Voltage L3-N")
                        AF_GM_Col_13.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.13", "Voltage N-B")
                        AF_GM_Col_14.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.14", "Voltage L1-L2")
                        AF_GM_Col_15.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.15", "Voltage L2-L3")
                        AF_GM_Col_16.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.16", "Voltage L3-L1")
                        AF_GM_Col_17.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.17", "zero seq. volt.")
                        AF_GM_Col_18.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.18", "positive seq. volt.")
                        AF_GM_Col_19.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.19", "negative seq. volt.")

                        ' Unlike HS315, slots 20 and 21 are part of the MP250 layout, so 21 GM
                        ' columns are added below instead of 19.
                        AF_GM_Col_20.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.20", "Delta f/ t")
                        AF_GM_Col_21.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.21", "Vector Jump")
                        AF_GM_Col_22.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.22", "-")
                        AF_GM_Col_23.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.23", "-")
                        AF_GM_Col_24.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.24", "-")
                        AF_GM_Col_25.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.25", "-")

                        ' Time stamp, date/time and GM columns 01 to 21: 23 columns.
                        DataGrid_Analog_Fast.Columns.AddRange(
                        {AF_Col_TimeStamp, AF_Col_DateTime,
                         AF_GM_Col_01, AF_GM_Col_02, AF_GM_Col_03, AF_GM_Col_04, AF_GM_Col_05, AF_GM_Col_06, AF_GM_Col_07, AF_GM_Col_08,
                         AF_GM_Col_09, AF_GM_Col_10, AF_GM_Col_11, AF_GM_Col_12, AF_GM_Col_13, AF_GM_Col_14, AF_GM_Col_15, AF_GM_Col_16,
                         AF_GM_Col_17, AF_GM_Col_18, AF_GM_Col_19, AF_GM_Col_20, AF_GM_Col_21})
                        DataGrid_Analog_Fast.Columns.Item("AF_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_Fast Add Range. ", True, "")
                    End Try

                    Try
                        ' The same keys and texts as the fast grid, assigned to the slow grid's
                        ' own AS_GM objects.
                        AS_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.01", "GCB Status")
                        AS_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.02", "MCB Status")
                        AS_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.03", "Digital Inputs")
                        AS_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.04", "Digital Outputs")
                        AS_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.05", "Alarm code #1")
                        AS_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.06", "Alarm code #2")
                        AS_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.07", "Alarm code #3")
                        AS_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.08", "Alarm code #4")
                        AS_GM_Col_09.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.09", "Frequency")
                        AS_GM_Col_10.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.10", "Voltage L1-N")
                        AS_GM_Col_11.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.11", "Voltage L2-N")
                        AS_GM_Col_12.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.12", "Voltage L3-N")
                        AS_GM_Col_13.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.13", "Voltage N-B")
                        AS_GM_Col_14.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.14", "Voltage L1-L2")
                        AS_GM_Col_15.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.15", "Voltage L2-L3")
                        AS_GM_Col_16.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.16", "Voltage L3-L1")
                        AS_GM_Col_17.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.17", "zero seq. volt.")
                        AS_GM_Col_18.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.18", "positive seq. volt.")
                        AS_GM_Col_19.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.19", "negative seq. volt.")

                        AS_GM_Col_20.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.20", "Delta f/ t")
                        AS_GM_Col_21.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.21", "Vector Jump")
                        AS_GM_Col_22.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.22", "-")
                        AS_GM_Col_23.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.23", "-")
                        AS_GM_Col_24.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.24", "-")
                        AS_GM_Col_25.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.25", "-")

                        ' 23 columns, matching the fast grid position for position.
                        DataGrid_Analog_Slow.Columns.AddRange(
                        {AS_Col_TimeStamp, AS_Col_DateTime,
                         AS_GM_Col_01, AS_GM_Col_02, AS_GM_Col_03, AS_GM_Col_04, AS_GM_Col_05, AS_GM_Col_06, AS_GM_Col_07, AS_GM_Col_08,
                         AS_GM_Col_09, AS_GM_Col_10, AS_GM_Col_11, AS_GM_Col_12, AS_GM_Col_13, AS_GM_Col_14, AS_GM_Col_15, AS_GM_Col_16,
                         AS_GM_Col_17, AS_GM_Col_18, AS_GM_Col_19, AS_GM_Col_20, AS_GM_Col_21})
                        DataGrid_Analog_Slow.Columns.Item("AS_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_Slow Add Range. ", True, "")
                    End Try

                    Try
                        ' For MP250 the AE_GM columns receive captions but go into the Events
                        ' grid, not the On-Event grid. This works because DataGrid_Analog_OnEvent
                        ' was cleared above and gets no columns on this path, and its tab is not
                        ' added for MP250, so these column objects are free to join another grid.
                        AE_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.01", "GCB Status")
                        AE_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.02", "MCB Status")
                        AE_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.03", "Digital Inputs")
                        AE_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.04", "Digital Outputs")
                        AE_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.05", "Alarm code #1")
                        AE_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.06", "Alarm code #2")
                        AE_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.07", "Alarm code #3")
                        AE_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.08", "Alarm code #4")
                        AE_GM_Col_09.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.09", "Frequency")
                        AE_GM_Col_10.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.10", "Voltage L1-N")
                        AE_GM_Col_11.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.11", "Voltage L2-N")
                        AE_GM_Col_12.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.12", "Voltage L3-N")
                        AE_GM_Col_13.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.13", "Voltage N-B")
                        AE_GM_Col_14.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.14", "Voltage L1-L2")
                        AE_GM_Col_15.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.15", "Voltage L2-L3")
                        AE_GM_Col_16.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.16", "Voltage L3-L1")
                        AE_GM_Col_17.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.17", "zero seq. volt.")
                        AE_GM_Col_18.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.18", "positive seq. volt.")
                        AE_GM_Col_19.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.19", "negative seq. volt.")

                        AE_GM_Col_20.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.20", "Delta f/ t")
                        AE_GM_Col_21.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.21", "Vector Jump")
                        AE_GM_Col_22.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.22", "-")
                        AE_GM_Col_23.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.23", "-")
                        AE_GM_Col_24.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.24", "-")
                        AE_GM_Col_25.HeaderText = frmMain.MsgRetrieve("Fields.MP250.FastAnalog.25", "-")

                        ' Seven base event columns followed by AE_GM 01 to 21: 28 columns. The
                        ' AE_GM_Col_* objects are used here inside the Events grid.
                        DataGrid_Events.Columns.AddRange(
                            {Col_Link, Col_TimeStamp, Col_DateTime, Col_EID,
                             Col_AlarmCode, Col_EventDes, Col_EventDes2,
                             AE_GM_Col_01, AE_GM_Col_02, AE_GM_Col_03, AE_GM_Col_04, AE_GM_Col_05, AE_GM_Col_06, AE_GM_Col_07, AE_GM_Col_08,
                             AE_GM_Col_09, AE_GM_Col_10, AE_GM_Col_11, AE_GM_Col_12, AE_GM_Col_13, AE_GM_Col_14, AE_GM_Col_15, AE_GM_Col_16,
                             AE_GM_Col_17, AE_GM_Col_18, AE_GM_Col_19, AE_GM_Col_20, AE_GM_Col_21})
                        ' Col_DateTime is third, so Link, TimeStamp and DateTime stay fixed.
                        DataGrid_Events.Columns.Item("Col_DateTime").Frozen = True
                    Catch ex As Exception
                        ' The log says DataGrid_Events even though the captions assigned above
                        ' belong to AE_ columns, since both happen in this one Try.
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Events Add Range. ", True, "")
                    End Try
                ElseIf x(0) = "DC250" Then
                    Try
                        ' DC250 uses generic Fields.Col_* keys instead of model-specific ones, and
                        ' only GM slots 01 to 08.
                        AF_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenVolt", "Gen. Voltage")
                        AF_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenCurr", "Gen. Current")
                        AF_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenkW", "Gen. Active Power")
                        AF_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.Col_BattV", "Battery Voltage")
                        AF_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                        AF_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.Col_CoolTemp", "Coolant Temp.")
                        AF_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                        AF_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.Col_EngSpeed", "Engine Speed")

                        ' Ten columns: time stamp, date/time and eight measurements.
                        DataGrid_Analog_Fast.Columns.AddRange(
                        {AF_Col_TimeStamp, AF_Col_DateTime, AF_GM_Col_01, AF_GM_Col_02, AF_GM_Col_03, AF_GM_Col_04, AF_GM_Col_05, AF_GM_Col_06, AF_GM_Col_07, AF_GM_Col_08})
                        DataGrid_Analog_Fast.Columns.Item("AF_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_Fast Add Range. ", True, "")
                    End Try

                    Try
                        ' The same eight keys as the fast grid, assigned to the slow grid's
                        ' objects.
                        AS_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenVolt", "Gen. Voltage")
                        AS_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenCurr", "Gen. Current")
                        AS_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenkW", "Gen. Active Power")
                        AS_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.Col_BattV", "Battery Voltage")
                        AS_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                        AS_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.Col_CoolTemp", "Coolant Temp.")
                        AS_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                        AS_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.Col_EngSpeed", "Engine Speed")

                        ' Same ten-column shape as the fast grid.
                        DataGrid_Analog_Slow.Columns.AddRange(
                        {AS_Col_TimeStamp, AS_Col_DateTime, AS_GM_Col_01, AS_GM_Col_02, AS_GM_Col_03, AS_GM_Col_04, AS_GM_Col_05, AS_GM_Col_06, AS_GM_Col_07, AS_GM_Col_08})
                        DataGrid_Analog_Slow.Columns.Item("AS_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_Slow Add Range. ", True, "")
                    End Try

                    Try
                        ' The same eight captions again, this time for the On-Event grid's AE_GM
                        ' objects.
                        AE_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenVolt", "Gen. Voltage")
                        AE_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenCurr", "Gen. Current")
                        AE_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.Col_GenkW", "Gen. Active Power")
                        AE_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.Col_BattV", "Battery Voltage")
                        AE_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                        AE_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.Col_CoolTemp", "Coolant Temp.")
                        AE_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                        AE_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.Col_EngSpeed", "Engine Speed")

                        ' No Col_Flag_Event for DC250 either, so ten columns with two frozen.
                        DataGrid_Analog_OnEvent.Columns.AddRange(
                        {AE_Col_TimeStamp, AE_Col_DateTime, AE_GM_Col_01, AE_GM_Col_02, AE_GM_Col_03, AE_GM_Col_04, AE_GM_Col_05, AE_GM_Col_06, AE_GM_Col_07, AE_GM_Col_08})
                        DataGrid_Analog_OnEvent.Columns.Item("AE_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Analog_OnEvent Add Range. ", True, "")
                    End Try

                    Try
                        ' The Events grid for DC250 uses EV_GM columns with Fields.Col_* keys,
                        ' which match the names of the fixed columns other models use. This layout
                        ' has one breaker command/status pair and two input columns.
                        EV_GM_Col_01.HeaderText = frmMain.MsgRetrieve("Fields.Col_Mode", "Mode")
                        EV_GM_Col_02.HeaderText = frmMain.MsgRetrieve("Fields.Col_Engine", "Engine")
                        EV_GM_Col_03.HeaderText = frmMain.MsgRetrieve("Fields.Col_Gen", "Generator")

                        EV_GM_Col_04.HeaderText = frmMain.MsgRetrieve("Fields.Col_Ev_Brk_01_cmd", "GCB Command")
                        EV_GM_Col_05.HeaderText = frmMain.MsgRetrieve("Fields.Col_Ev_Brk_01_st", "GCB Status")

                        EV_GM_Col_06.HeaderText = frmMain.MsgRetrieve("Fields.Col_Ev_Input_01", "Digital Inputs (board)")
                        EV_GM_Col_07.HeaderText = frmMain.MsgRetrieve("Fields.Col_Ev_Input_02", "Digital Inputs (virtual)")

                        EV_GM_Col_08.HeaderText = frmMain.MsgRetrieve("Fields.Col_Anom", "Active anomalies")
                        EV_GM_Col_09.HeaderText = frmMain.MsgRetrieve("Fields.Col_Des_Anom_1", "Anomaly 1")
                        EV_GM_Col_10.HeaderText = frmMain.MsgRetrieve("Fields.Col_Des_Anom_2", "Anomaly 2")
                        EV_GM_Col_11.HeaderText = frmMain.MsgRetrieve("Fields.Col_Des_Anom_3", "Anomaly 3")
                        EV_GM_Col_12.HeaderText = frmMain.MsgRetrieve("Fields.Col_Des_Anom_4", "Anomaly 4")

                        ' Seven base event columns plus EV_GM 01 to 12: 19 columns.
                        DataGrid_Events.Columns.AddRange(
                        {Col_Link, Col_TimeStamp, Col_DateTime,
                         Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2,
                         EV_GM_Col_01, EV_GM_Col_02, EV_GM_Col_03,
                         EV_GM_Col_04, EV_GM_Col_05,
                         EV_GM_Col_06, EV_GM_Col_07,
                         EV_GM_Col_08, EV_GM_Col_09, EV_GM_Col_10, EV_GM_Col_11, EV_GM_Col_12})
                        DataGrid_Events.Columns.Item("Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - " & x(0) & " DataGrid_Events Add Range. ", True, "")
                    End Try
                Else
                    Try
                        ' This is the default layout for any fixed-layout prefix not named above.
                        ' Its 21 columns, in this order, are the same as the MC100 events grid.
                        DataGrid_Events.Columns.AddRange(
                                {Col_Link, Col_TimeStamp, Col_DateTime, Col_EID, Col_AlarmCode,
                                Col_EventDes, Col_EventDes2, Col_Mode, Col_Engine, Col_Gen, Col_Mains,
                               Col_KG_cmd, Col_KG_st, Col_KM_cmd, Col_KM_st, Col_Inputs, Col_Anom,
                               Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})
                        ' Three columns are frozen, as in the other event layouts.
                        DataGrid_Events.Columns.Item("Col_DateTime").Frozen = True
                    Catch ex As Exception
                        ' The log lines in this branch carry no model prefix, unlike those in the
                        ' named branches.
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - DataGrid_Events Add Range. ", True, "")
                    End Try

                    Try
                        ' The same 23 columns in the same order as the MC400 fast grid.
                        DataGrid_Analog_Fast.Columns.AddRange(
                                {AF_Col_TimeStamp, AF_Col_DateTime,
                                AF_Col_M_L1L2_V, AF_Col_M_L2L3_V, AF_Col_M_L3L1_V, AF_Col_MainsFreq,
                                AF_Col_G_L1L2_V, AF_Col_G_L2L3_V, AF_Col_G_L3L1_V, AF_Col_G_Hz,
                                AF_Col_G_L1_A, AF_Col_G_L2_A, AF_Col_G_L3_A,
                                AF_Col_ActPow, AF_Col_ReaPow, AF_Col_AppPow, AF_Col_PowFact,
                           AF_Col_LoadType, AF_Col_BattV, AF_Col_OilPress,
                           AF_Col_CoolTemp, AF_Col_FuelLev, AF_Col_EngSpeed})
                        DataGrid_Analog_Fast.Columns.Item("AF_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - DataGrid_Analog_Fast Add Range. ", True, "")
                    End Try

                    Try
                        ' The same 23-column layout, with the slow grid's AS_ objects.
                        DataGrid_Analog_Slow.Columns.AddRange(
                            {AS_Col_TimeStamp, AS_Col_DateTime,
                             AS_Col_M_L1L2_V, AS_Col_M_L2L3_V, AS_Col_M_L3L1_V, AS_Col_MainsFreq,
                             AS_Col_G_L1L2_V, AS_Col_G_L2L3_V, AS_Col_G_L3L1_V, AS_Col_G_Hz,
                             AS_Col_G_L1_A, AS_Col_G_L2_A, AS_Col_G_L3_A,
                             AS_Col_ActPow, AS_Col_ReaPow, AS_Col_AppPow, AS_Col_PowFact,
                           AS_Col_LoadType, AS_Col_BattV, AS_Col_OilPress,
                           AS_Col_CoolTemp, AS_Col_FuelLev, AS_Col_EngSpeed})
                        DataGrid_Analog_Slow.Columns.Item("AS_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - DataGrid_Analog_Slow Add Range. ", True, "")
                    End Try

                    Try
                        ' Col_Flag_Event first, then the 23 fields: 24 columns, the same as the
                        ' MC400 On-Event grid.
                        DataGrid_Analog_OnEvent.Columns.AddRange(
                            {Col_Flag_Event, AE_Col_TimeStamp, AE_Col_DateTime,
                                AE_Col_M_L1L2_V, AE_Col_M_L2L3_V, AE_Col_M_L3L1_V, AE_Col_MainsFreq,
                                AE_Col_G_L1L2_V, AE_Col_G_L2L3_V, AE_Col_G_L3L1_V, AE_Col_G_Hz,
                                AE_Col_G_L1_A, AE_Col_G_L2_A, AE_Col_G_L3_A,
                                AE_Col_ActPow, AE_Col_ReaPow, AE_Col_AppPow, AE_Col_PowFact,
                                AE_Col_LoadType, AE_Col_BattV, AE_Col_OilPress,
                                AE_Col_CoolTemp, AE_Col_FuelLev, AE_Col_EngSpeed})
                        DataGrid_Analog_OnEvent.Columns.Item("AE_Col_DateTime").Frozen = True
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod().Name & " - DataGrid_Analog_OnEvent Add Range. ", True, "")
                    End Try
                End If
            End If

            ' This is reached on every path unless the outer Try caught an exception. The inner
            ' Catch blocks absorb grid errors, so Load_Board can run while a grid has only some of
            ' its columns or none at all. It receives the same index stored in iSelectedBoard.
            Call Load_Board(iSelectedBoard)

        Catch ex As Exception
            ' This outer log names the method with fixed text and, unlike the inner logs, includes
            ' neither the model nor the grid.
            LibErrorLogToDiskNet2.Log(ex.Message & "- ListBox_Boards_SelectedIndexChanged - ", True, "")
        End Try
    End Sub


End Class
