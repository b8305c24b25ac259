' Prepares the main window for a board history download and then runs it, choosing the steps from
' the connected board's history type and name in IdentiBoard. Board types with no download path
' only get a message. Otherwise the method waits for blnWaitingResponse to clear and then rebuilds
' the tab control TC1 and the four history grids. Boards listed in
' HistoryLogConfigurable.boardConfigured hand the download to historyLogConfigurableObj. Every
' other board gets its own column layout, with headers from MsgRetrieve, before
' Modbus_Download_Board_History reads the data. The connection picture, the blnDownloading flag
' and the menu items show the state before, during and after the run.
Imports System.IO
Imports System.Xml
Imports LibErrorLoggerNet2.LibErrorLogToDiskNet2
Imports LibTcpNet
Imports clsCheckForUpdates
Imports clsXmlSettings
Imports clsLanguages
Partial Public Class frmMain
    Inherits Form

#Region "History download"
    ''' <summary>
    ''' Runs on the UI thread from start to end. Pic_Connection is grey while it works and red when
    ''' it ends normally. blnDownloading is True from the start of the wait until the end, on every
    ''' path that gets past the type check. The result reaches the user only through MsgBox dialogs
    ''' and the enabled state of three menu items. Nothing is returned. Any exception is caught and
    ''' logged, so callers never see one.
    ''' </summary>
    Sub Board_Download()
        Try
            Dim img As Image
            ' Counts 50 ms passes of the wait loop. It starts at zero on each call, so every
            ' download gets its own full wait no matter how the last one ended.
            Dim i32WaitTicks As Integer = 0

            Dim MessageToDisplay As String
            ' Gate for the whole download path. It is cleared only for the four history types that
            ' have no download here. Each of those types falls through to the message branch near
            ' the end.
            Dim blnCont As Boolean = True

            ' The Bitmap(Type, String) constructor loads an embedded resource from the assembly of
            ' the given type, using that type's namespace. The grey picture marks the download as
            ' busy. The same pattern loads the red picture at the end.
            img = New Bitmap(Me.GetType(), "Connect_50_grey.gif")
            Pic_Connection.Image = img
            ' Refresh forces an immediate repaint. The rest of the method keeps the UI thread
            ' busy, so without this call the grey picture might not be painted until the work had
            ' finished.
            Pic_Connection.Refresh()

            ' The plain Or operator evaluates all four comparisons, which does no harm because
            ' each is a simple field read. For example, HT_MP250 matches none of them and goes on
            ' to download, while HT_DST4600A sets blnCont to False and ends with the "not
            ' implemented" message.
            If (IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES) Or
               (IdentiBoard.iHistory_Type = EnumHistoryType.HT_NONE) Or
               (IdentiBoard.iHistory_Type = EnumHistoryType.HT_UNDEFINED) Or
               (IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4600A) Then

                blnCont = False
            End If

            If blnCont = True Then

                ' The flag is set before the wait begins, so any handler that DoEvents runs during
                ' the wait already sees a download in progress.
                blnDownloading = True
                ' Spins until another part of the program clears blnWaitingResponse. If that
                ' clearing happens on the UI thread, it can only take place inside the DoEvents
                ' call, because this loop holds the thread the rest of the time.
                While blnWaitingResponse = True
                    ' Sleep blocks the UI thread for each tick. DoEvents then pumps the queued
                    ' window messages, so the form keeps repainting and its handlers keep running
                    ' while the method waits.
                    System.Threading.Thread.Sleep(50)
                    Application.DoEvents()
                    i32WaitTicks += 1
                    ' The counter counts 50 ms ticks. With a limit of 100 the wait lasts at least
                    ' 5 seconds, longer if the handlers run by DoEvents take time. The loop leaves
                    ' once the counter passes the limit, so a timeout ends with the counter at
                    ' limit plus one.
                    If i32WaitTicks > 100 Then
                        Exit While
                    End If
                End While

                ' Decides timeout or go-ahead from the counter alone. A loop that times out leaves
                ' with the counter at 101 and takes this branch. A flag that clears after, say, 12
                ' ticks leaves with 12 and goes on to rebuild the tabs. No tab or grid changes on
                ' the timeout path.
                If i32WaitTicks >= 100 Then
                    ' MsgRetrieve is given a lookup key and English text, and its result is what
                    ' MsgBox shows. MsgBox is modal, so the method stops here until the user
                    ' closes the dialog. The red picture appears only after that.
                    MessageToDisplay = MsgRetrieve("frmMain.ImpossibleToContinue", "Impossible to continue, communication in wait state")
                    MsgBox(MessageToDisplay)
                    blnDownloading = False
                Else
                    blnDownloading = True

                    ' The connect tab is added first, so it stays the first tab. The other tabs
                    ' follow in the order they are added below. The focus (the clicked button on
                    ' TabConnect) goes to the tab control itself first: on Mono, removing the tab
                    ' that holds the focus moves it into the emptied tab control, which throws.
                    TC1.Select()
                    ' ControlCollection.Clear removes the tab pages without disposing them. That
                    ' lets the same TabConnect, Tab_Events and other page objects be added again
                    ' below, both in this run and in later downloads.
                    TC1.Controls.Clear()
                    ' Holds back layout while pages are added one by one. The matching
                    ' ResumeLayout(False) comes at the end of each of the two branches below, and
                    ' it does not force an immediate layout pass.
                    TC1.SuspendLayout()
                    TC1.Controls.Add(TabConnect)

                    ' Clearing all four grids first frees every shared column object. A
                    ' DataGridViewColumn can belong to only one DataGridView at a time, and adding
                    ' a column that is already in a grid throws. The MP250 path below moves the
                    ' on-event column objects into the events grid, and a repeated download
                    ' re-adds the same columns, so both need this step.
                    DataGrid_Analog_OnEvent.Columns.Clear()
                    DataGrid_Analog_Fast.Columns.Clear()
                    DataGrid_Events.Columns.Clear()
                    DataGrid_Analog_Slow.Columns.Clear()

                    Dim blnSuccess As Boolean
                    ' Boards whose names are in the shared HistoryLogConfigurable.boardConfigured
                    ' collection take the configurable path. That path adds only two tabs and adds
                    ' no columns here. Every other board runs the per-type column setup below and
                    ' then the Modbus download.
                    If HistoryLogConfigurable.boardConfigured.Contains(IdentiBoard.strBoardName) Then

                        ' Hides the slow-analog record fields in the record-count group, because
                        ' the configurable path never adds a slow-analog tab.
                        txt_N_SlowAnalog.Visible = False
                        txt_N_SlowAnalog.Visible = False
                        lblRecord_SlowAnalog.Visible = False
                        txt_N_SlowAnalog_New.Visible = False
                        txt_N_SlowAnalog_DL.Visible = False

                        ' Hides the on-event record fields for the same reason: the configurable
                        ' path adds no on-event tab. The menu items for slow analog and on-event
                        ' are later disabled for these boards to match.
                        lblRecord_AnalogOnEvent.Visible = False
                        txt_N_AnalogOnEvent.Visible = False
                        txt_N_AnalogOnEvent_New.Visible = False
                        txt_N_AnalogOnEvent_DL.Visible = False
                        GroupBox_NRecord.Visible = True
                        ' The events tab comes first after the connect tab, then the fast-analog
                        ' tab. Tab titles are set again on every download from MsgRetrieve, so a
                        ' language change made since the last download shows up in the titles.
                        TC1.Controls.Add(Tab_Events)
                        MessageToDisplay = MsgRetrieve("frmMain.TC1.Tab_Events", "Events")
                        Tab_Events.Text = MessageToDisplay
                        TC1.Controls.Add(Tab_Analog_Fast)
                        MessageToDisplay = MsgRetrieve("frmMain.TC1.Tab_Analog_Fast", "Analog Fast")
                        Tab_Analog_Fast.Text = MessageToDisplay

                        ' Layout resumes here because this branch ends early. The grids were
                        ' cleared above and get no columns in this branch. The next call's result
                        ' becomes blnSuccess and drives the success or error message.
                        TC1.ResumeLayout(False)

                        ' created for allow possibility to create config from Xml file(ex. HIS_MC400 after Alpha)
                        blnSuccess = historyLogConfigurableObj.Board_History_Configurable(IdentiBoard.strBoardName)
                    Else
                        ' Boards outside the configurable list hide the pretrigger record fields.
                        ' Only the configurable path leaves them untouched.
                        lblRecord_Pretrigger.Visible = False
                        txt_N_Pretrigger.Visible = False
                        txt_N_Pretrigger_New.Visible = False
                        txt_N_Pretrigger_DL.Visible = False

                        ' For these boards the tab order is events, fast analog and slow analog.
                        ' On-event is added last, and only for history types other than HT_MP250.
                        TC1.Controls.Add(Tab_Events)
                        MessageToDisplay = MsgRetrieve("frmMain.TC1.Tab_Events", "Events")
                        Tab_Events.Text = MessageToDisplay
                        TC1.Controls.Add(Tab_Analog_Fast)
                        MessageToDisplay = MsgRetrieve("frmMain.TC1.Tab_Analog_Fast", "Analog Fast")
                        Tab_Analog_Fast.Text = MessageToDisplay
                        TC1.Controls.Add(Tab_Analog_Slow)
                        MessageToDisplay = MsgRetrieve("frmMain.TC1.Tab_Analog_Slow", "Analog Slow")
                        Tab_Analog_Slow.Text = MessageToDisplay

                        ' HT_MP250 boards get no on-event tab, and their on-event record fields
                        ' are hidden. The AE_GM column objects are used for the MP250 events grid
                        ' further down instead.
                        If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then
                            lblRecord_AnalogOnEvent.Visible = False
                            txt_N_AnalogOnEvent.Visible = False
                            txt_N_AnalogOnEvent_New.Visible = False
                            txt_N_AnalogOnEvent_DL.Visible = False
                        Else
                            ' These fields are set back to visible on purpose. An earlier MP250
                            ' download in the same session may have hidden them, and the form
                            ' keeps its control state between downloads.
                            lblRecord_AnalogOnEvent.Visible = True
                            txt_N_AnalogOnEvent.Visible = True
                            txt_N_AnalogOnEvent_New.Visible = True
                            txt_N_AnalogOnEvent_DL.Visible = True
                            ' Tab_Analog_OnEvent is added last, so it sits after the slow-analog
                            ' tab. Its title is set the same way as the other tabs.
                            TC1.Controls.Add(Tab_Analog_OnEvent)
                            MessageToDisplay = MsgRetrieve("frmMain.TC1.Tab_Analog_OnEvent", "Analog On Event")
                            Tab_Analog_OnEvent.Text = MessageToDisplay
                        End If
                        ' The record-count group is shown on both paths, whether or not some of
                        ' its fields were hidden above.
                        GroupBox_NRecord.Visible = True

                        ' HT_MC100 and HT_MC400 set no header text in their branches. Their
                        ' columns keep whatever HeaderText the column objects already carry,
                        ' either from the designer or from an earlier download that relabelled
                        ' them. Every later branch sets headers through MsgRetrieve.
                        If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC100 Then

                            ' Each MC100 analog grid gets the same 23 columns in the same order,
                            ' with its own prefix (AE_, AF_, AS_). This layout has mains frequency
                            ' before the mains voltages, plus auxiliary current and the two BB
                            ' power columns. It has no load type, oil pressure, fuel level or
                            ' engine speed column.
                            DataGrid_Analog_OnEvent.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AE_Col_N,
                                AE_Col_TimeStamp, AE_Col_DateTime, AE_Col_MainsFreq, AE_Col_M_L1L2_V,
                                AE_Col_M_L2L3_V, AE_Col_M_L3L1_V, AE_Col_G_Hz, AE_Col_G_L1L2_V, AE_Col_G_L2L3_V, AE_Col_G_L3L1_V,
                                AE_Col_G_L1_A, AE_Col_G_L2_A, AE_Col_G_L3_A, AE_Col_G_Aux_A, AE_Col_ActPow,
                                AE_Col_ReaPow, AE_Col_AppPow, AE_Col_PowFact, AE_Col_BattV, AE_Col_G_ActPowBB, AE_Col_G_ReaPowBB, AE_Col_CoolTemp})
                            DataGrid_Analog_Fast.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AF_Col_N,
                                AF_Col_TimeStamp, AF_Col_DateTime, AF_Col_MainsFreq, AF_Col_M_L1L2_V,
                                AF_Col_M_L2L3_V, AF_Col_M_L3L1_V, AF_Col_G_Hz, AF_Col_G_L1L2_V, AF_Col_G_L2L3_V, AF_Col_G_L3L1_V,
                                AF_Col_G_L1_A, AF_Col_G_L2_A, AF_Col_G_L3_A, AF_Col_G_Aux_A, AF_Col_ActPow,
                                AF_Col_ReaPow, AF_Col_AppPow, AF_Col_PowFact, AF_Col_BattV, AF_Col_G_ActPowBB, AF_Col_G_ReaPowBB, AF_Col_CoolTemp})

                            ' MC100 events grid with 21 columns. It holds the mode, engine,
                            ' generator and mains states, the KG and KM command and status pairs,
                            ' one inputs column, and the anomaly count with four anomaly
                            ' descriptions.
                            DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_N,
                                Col_TimeStamp, Col_DateTime, Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2, Col_Mode, Col_Engine, Col_Gen, Col_Mains, Col_KG_cmd,
                                Col_KG_st, Col_KM_cmd, Col_KM_st, Col_Inputs, Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})
                            DataGrid_Analog_Slow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AS_Col_N,
                                AS_Col_TimeStamp, AS_Col_DateTime, AS_Col_MainsFreq, AS_Col_M_L1L2_V,
                                AS_Col_M_L2L3_V, AS_Col_M_L3L1_V, AS_Col_G_Hz, AS_Col_G_L1L2_V, AS_Col_G_L2L3_V, AS_Col_G_L3L1_V,
                                AS_Col_G_L1_A, AS_Col_G_L2_A, AS_Col_G_L3_A, AS_Col_G_Aux_A, AS_Col_ActPow,
                                AS_Col_ReaPow, AS_Col_AppPow, AS_Col_PowFact, AS_Col_BattV, AS_Col_G_ActPowBB, AS_Col_G_ReaPowBB, AS_Col_CoolTemp})
                        ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC400 Then

                            ' MC400 analog grids with 24 columns each. The mains voltages come
                            ' before mains frequency, and each generator block ends with its
                            ' frequency. The list adds load type, oil pressure, fuel level and
                            ' engine speed, but drops auxiliary current and the BB power columns.
                            DataGrid_Analog_OnEvent.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AE_Col_N,
                                AE_Col_TimeStamp, AE_Col_DateTime, AE_Col_M_L1L2_V, AE_Col_M_L2L3_V, AE_Col_M_L3L1_V, AE_Col_MainsFreq,
                                AE_Col_G_L1L2_V, AE_Col_G_L2L3_V, AE_Col_G_L3L1_V, AE_Col_G_Hz, AE_Col_G_L1_A, AE_Col_G_L2_A, AE_Col_G_L3_A,
                                AE_Col_ActPow, AE_Col_ReaPow, AE_Col_AppPow, AE_Col_PowFact, AE_Col_LoadType,
                                AE_Col_BattV, AE_Col_OilPress, AE_Col_CoolTemp, AE_Col_FuelLev, AE_Col_EngSpeed})
                            DataGrid_Analog_Fast.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AF_Col_N,
                                AF_Col_TimeStamp, AF_Col_DateTime, AF_Col_M_L1L2_V, AF_Col_M_L2L3_V, AF_Col_M_L3L1_V, AF_Col_MainsFreq,
                                AF_Col_G_L1L2_V, AF_Col_G_L2L3_V, AF_Col_G_L3L1_V, AF_Col_G_Hz, AF_Col_G_L1_A, AF_Col_G_L2_A, AF_Col_G_L3_A,
                                AF_Col_ActPow, AF_Col_ReaPow, AF_Col_AppPow, AF_Col_PowFact, AF_Col_LoadType,
                                AF_Col_BattV, AF_Col_OilPress, AF_Col_CoolTemp, AF_Col_FuelLev, AF_Col_EngSpeed})

                            ' The events columns are added in three AddRange calls. Each call
                            ' appends in order, so the final order is the ten base columns, the
                            ' four MGCB and MCB breaker columns, then inputs and anomalies: 20
                            ' columns. There is no Col_Engine and no KG or KM columns here.
                            DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_N, Col_TimeStamp, Col_DateTime,
                                Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2, Col_Mode, Col_Gen, Col_Mains})
                            DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_MGCB_cmd, Col_MGCB_st, Col_MCB_cmd,
                                Col_MCB_st})
                            DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_Inputs, Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})

                            DataGrid_Analog_Slow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AS_Col_N,
                                AS_Col_TimeStamp, AS_Col_DateTime, AS_Col_M_L1L2_V, AS_Col_M_L2L3_V, AS_Col_M_L3L1_V, AS_Col_MainsFreq,
                                AS_Col_G_L1L2_V, AS_Col_G_L2L3_V, AS_Col_G_L3L1_V, AS_Col_G_Hz, AS_Col_G_L1_A, AS_Col_G_L2_A, AS_Col_G_L3_A,
                                AS_Col_ActPow, AS_Col_ReaPow, AS_Col_AppPow, AS_Col_PowFact, AS_Col_LoadType,
                                AS_Col_BattV, AS_Col_OilPress, AS_Col_CoolTemp, AS_Col_FuelLev, AS_Col_EngSpeed})

                        ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_HS315 Then

                            ' creo le colonne dinamicamente per poter cambiare la descrizione in funzione del linguaggio

                            '-------------- Fast -------------------------------------
                            AF_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            ' The three leading columns (row number, timestamp and date time) use
                            ' the same lookup keys in every grid and on every board type, so one
                            ' translation serves all of them.
                            AF_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AF_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")

                            ' The 25 generic GM columns per grid are shared column objects that
                            ' each board type relabels. Here they get HS315 meanings for battery,
                            ' engine, generator, plant battery, loads and auxiliary source values.
                            AF_GM_Col_01.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.01", "Batt.Volt.")
                            AF_GM_Col_02.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.02", "Oil Press.")
                            AF_GM_Col_03.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.03", "Cool.Temp.")
                            AF_GM_Col_04.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.04", "Fuel Lev.")
                            AF_GM_Col_05.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.05", "Eng.Speed")
                            AF_GM_Col_06.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.06", "Gen. DC Volt.")
                            AF_GM_Col_07.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.07", "Gen. DC Curr.")
                            AF_GM_Col_08.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.08", "Gen. Power")
                            AF_GM_Col_09.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.09", "Plant Batt. DC Volt.")
                            AF_GM_Col_10.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.10", "Plant Batt. DC Curr.")
                            AF_GM_Col_11.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.11", "Plant Batt. Power")
                            AF_GM_Col_12.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.12", "Plant Batt. Charge Lev.")
                            AF_GM_Col_13.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.13", "Plant Batt. Temp.")
                            AF_GM_Col_14.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.14", "Loads DC Volt.")
                            AF_GM_Col_15.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.15", "Loads DC Curr.")
                            AF_GM_Col_16.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.16", "Loads Power")
                            AF_GM_Col_17.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.17", "Aux Source DC Volt.")
                            AF_GM_Col_18.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.18", "Aux Source DC Curr.")
                            AF_GM_Col_19.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.19", "Aux Source Power")
                            ' Columns 20 to 25 get a "-" header from MsgRetrieve but are not added
                            ' to the grid below. Their headers only matter if another branch later
                            ' adds them.
                            AF_GM_Col_20.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.20", "-")
                            AF_GM_Col_21.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.21", "-")
                            AF_GM_Col_22.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.22", "-")
                            AF_GM_Col_23.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.23", "-")
                            AF_GM_Col_24.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.24", "-")
                            AF_GM_Col_25.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.25", "-")

                            ' The HS315 fast grid has 22 columns: the three leading columns plus
                            ' GM columns 01 to 19, in numeric order.
                            DataGrid_Analog_Fast.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AF_Col_N,
                                 AF_Col_TimeStamp, AF_Col_DateTime, AF_GM_Col_01, AF_GM_Col_02, AF_GM_Col_03, AF_GM_Col_04, AF_GM_Col_05,
                                 AF_GM_Col_06, AF_GM_Col_07, AF_GM_Col_08, AF_GM_Col_09, AF_GM_Col_10, AF_GM_Col_11, AF_GM_Col_12, AF_GM_Col_13,
                                 AF_GM_Col_14, AF_GM_Col_15, AF_GM_Col_16, AF_GM_Col_17, AF_GM_Col_18, AF_GM_Col_19})

                            ' ----------------- Slow -----------------------
                            AS_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            AS_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AS_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            ' The slow grid uses the same Fields.HS315.FastAnalog keys as the fast
                            ' grid. One set of translations labels both grids, so a wording change
                            ' applies to all three analog grids.
                            AS_GM_Col_01.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.01", "Batt.Volt.")
                            AS_GM_Col_02.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.02", "Oil Press.")
                            AS_GM_Col_03.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.03", "Cool.Temp.")
                            AS_GM_Col_04.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.04", "Fuel Lev.")
                            AS_GM_Col_05.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.05", "Eng.Speed")
                            AS_GM_Col_06.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.06", "Gen. DC Volt.")
                            AS_GM_Col_07.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.07", "Gen. DC Curr.")
                            AS_GM_Col_08.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.08", "Gen. Power")
                            AS_GM_Col_09.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.09", "Plant Batt. DC Volt.")
                            AS_GM_Col_10.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.10", "Plant Batt. DC Curr.")
                            AS_GM_Col_11.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.11", "Plant Batt. Power")
                            AS_GM_Col_12.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.12", "Plant Batt. Charge Lev.")
                            AS_GM_Col_13.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.13", "Plant Batt. Temp.")
                            AS_GM_Col_14.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.14", "Loads DC Volt.")
                            AS_GM_Col_15.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.15", "Loads DC Curr.")
                            AS_GM_Col_16.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.16", "Loads Power")
                            AS_GM_Col_17.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.17", "Aux Source DC Volt.")
                            AS_GM_Col_18.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.18", "Aux Source DC Curr.")
                            AS_GM_Col_19.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.19", "Aux Source Power")
                            AS_GM_Col_20.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.20", "-")
                            AS_GM_Col_21.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.21", "-")
                            AS_GM_Col_22.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.22", "-")
                            AS_GM_Col_23.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.23", "-")
                            AS_GM_Col_24.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.24", "-")
                            AS_GM_Col_25.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.25", "-")

                            ' Same 22-column layout as the fast grid, built from the AS_ column
                            ' objects so the two grids own separate columns.
                            DataGrid_Analog_Slow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AS_Col_N,
                                 AS_Col_TimeStamp, AS_Col_DateTime, AS_GM_Col_01, AS_GM_Col_02, AS_GM_Col_03, AS_GM_Col_04, AS_GM_Col_05,
                                 AS_GM_Col_06, AS_GM_Col_07, AS_GM_Col_08, AS_GM_Col_09, AS_GM_Col_10, AS_GM_Col_11, AS_GM_Col_12, AS_GM_Col_13,
                                 AS_GM_Col_14, AS_GM_Col_15, AS_GM_Col_16, AS_GM_Col_17, AS_GM_Col_18, AS_GM_Col_19})

                            '--------------- OnEvent -------------------
                            AE_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            ' The on-event grid repeats the fast and slow pattern with the AE_
                            ' objects, again using the FastAnalog keys for GM columns 01 to 19.
                            AE_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AE_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")

                            AE_GM_Col_01.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.01", "Batt.Volt.")
                            AE_GM_Col_02.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.02", "Oil Press.")
                            AE_GM_Col_03.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.03", "Cool.Temp.")
                            AE_GM_Col_04.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.04", "Fuel Lev.")
                            AE_GM_Col_05.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.05", "Eng.Speed")
                            AE_GM_Col_06.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.06", "Gen. DC Volt.")
                            AE_GM_Col_07.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.07", "Gen. DC Curr.")
                            AE_GM_Col_08.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.08", "Gen. Power")
                            AE_GM_Col_09.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.09", "Plant Batt. DC Volt.")
                            AE_GM_Col_10.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.10", "Plant Batt. DC Curr.")
                            AE_GM_Col_11.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.11", "Plant Batt. Power")
                            AE_GM_Col_12.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.12", "Plant Batt. Charge Lev.")
                            AE_GM_Col_13.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.13", "Plant Batt. Temp.")
                            AE_GM_Col_14.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.14", "Loads DC Volt.")
                            AE_GM_Col_15.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.15", "Loads DC Curr.")
                            AE_GM_Col_16.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.16", "Loads Power")
                            AE_GM_Col_17.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.17", "Aux Source DC Volt.")
                            AE_GM_Col_18.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.18", "Aux Source DC Curr.")
                            AE_GM_Col_19.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.19", "Aux Source Power")
                            AE_GM_Col_20.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.20", "-")
                            AE_GM_Col_21.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.21", "-")
                            AE_GM_Col_22.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.22", "-")
                            AE_GM_Col_23.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.23", "-")
                            AE_GM_Col_24.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.24", "-")
                            AE_GM_Col_25.HeaderText = MsgRetrieve("Fields.HS315.FastAnalog.25", "-")

                            DataGrid_Analog_OnEvent.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AE_Col_N,
                                 AE_Col_TimeStamp, AE_Col_DateTime, AE_GM_Col_01, AE_GM_Col_02, AE_GM_Col_03, AE_GM_Col_04, AE_GM_Col_05,
                                 AE_GM_Col_06, AE_GM_Col_07, AE_GM_Col_08, AE_GM_Col_09, AE_GM_Col_10, AE_GM_Col_11, AE_GM_Col_12, AE_GM_Col_13,
                                 AE_GM_Col_14, AE_GM_Col_15, AE_GM_Col_16, AE_GM_Col_17, AE_GM_Col_18, AE_GM_Col_19})

                            ' -------------- Events  ---------------
                            Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            ' HS315 events use the Col_Ev_ breaker, input and measure columns in
                            ' place of the KG and KM pairs and the single inputs column that other
                            ' board types use.
                            Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            Col_EID.HeaderText = MsgRetrieve("Fields.Col_EID", "Event ID")
                            Col_AlarmCode.HeaderText = MsgRetrieve("Fields.Col_AlarmCode", "Alarm Code")
                            Col_EventDes.HeaderText = MsgRetrieve("Fields.Col_EventDes", "Event description")
                            Col_EventDes2.HeaderText = MsgRetrieve("Fields.Col_EventDes2", "Description from board")
                            Col_Mode.HeaderText = MsgRetrieve("Fields.Col_Mode", "Mode")
                            Col_Engine.HeaderText = MsgRetrieve("Fields.Col_Engine", "Engine")
                            Col_Gen.HeaderText = MsgRetrieve("Fields.Col_Gen", "Generator")
                            ' Gen. status variables
                            Col_Ev_Brk_01_cmd.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_01_cmd", "GCB Command")
                            ' Four breaker command and status pairs, keyed Brk_01 to Brk_04,
                            ' labelled GCB, BCB, LCB and ACB in the English text.
                            Col_Ev_Brk_01_st.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_01_st", "GCB Status")
                            Col_Ev_Brk_02_cmd.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_02_cmd", "BCB Command")
                            Col_Ev_Brk_02_st.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_02_st", "BCB Status")
                            Col_Ev_Brk_03_cmd.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_03_cmd", "LCB Command")
                            Col_Ev_Brk_03_st.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_03_st", "LCB Status")
                            Col_Ev_Brk_04_cmd.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_04_cmd", "ACB Command")
                            Col_Ev_Brk_04_st.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_04_st", "ACB Status")

                            ' Gen. inputs 
                            Col_Ev_Input_01.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_01", "Digital Inputs (board)")
                            ' Four digital-input columns, one per input source named in the
                            ' English text: board, virtual and two more.
                            Col_Ev_Input_02.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_02", "Digital Inputs (virtual)")
                            Col_Ev_Input_03.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_03", "Digital Inputs (DITEL 1)")
                            Col_Ev_Input_04.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_04", "Digital Inputs (DITEL 2)")
                            ' Gen. Anomalies
                            Col_Anom.HeaderText = MsgRetrieve("Fields.Col_Anom", "Active anomalies")
                            Col_Des_Anom_1.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_1", "Anomaly 1")
                            Col_Des_Anom_2.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_2", "Anomaly 2")
                            Col_Des_Anom_3.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_3", "Anomaly 3")
                            Col_Des_Anom_4.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_4", "Anomaly 4")
                            ' Gen. Analog inputs
                            Col_Ev_Meas_01.HeaderText = MsgRetrieve("Fields.Col_Ev_Meas_01", "Plant Batt. Volt.")
                            ' Three measurement columns that exist only in the HS315 events
                            ' layout.
                            Col_Ev_Meas_02.HeaderText = MsgRetrieve("Fields.Col_Ev_Meas_02", "Plant Batt. Curr.")
                            Col_Ev_Meas_03.HeaderText = MsgRetrieve("Fields.Col_Ev_Meas_03", "Plant Batt. Charge Lev.")

                            ' HS315 events grid with 30 columns: seven base columns, mode, engine,
                            ' generator, eight breaker columns, four inputs, the anomaly count
                            ' with four descriptions, and three measures. There is no mains
                            ' column.
                            DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_N, Col_TimeStamp, Col_DateTime,
                                  Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2, Col_Mode, Col_Engine, Col_Gen,
                                  Col_Ev_Brk_01_cmd, Col_Ev_Brk_01_st, Col_Ev_Brk_02_cmd, Col_Ev_Brk_02_st, Col_Ev_Brk_03_cmd, Col_Ev_Brk_03_st, Col_Ev_Brk_04_cmd, Col_Ev_Brk_04_st,
                                  Col_Ev_Input_01, Col_Ev_Input_02, Col_Ev_Input_03, Col_Ev_Input_04, Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4,
                                  Col_Ev_Meas_01, Col_Ev_Meas_02, Col_Ev_Meas_03})

                        ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then

                            ' creo le colonne dinamicamente per eliminare la colonna relativa alla misura Capp 
                            ' in quanto non implementata su MP250 

                            '-------------- Fast -------------------------------------
                            AF_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            ' MP250 uses the same shared GM column objects as HS315, but with
                            ' MP250 keys. A later download of a different type relabels them
                            ' again.
                            AF_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AF_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            ' GM columns 01 to 21 get MP250 meanings: breaker states, digital I/O,
                            ' four alarm codes, then frequency and voltage values. Columns 22 to
                            ' 25 get "-" and are not added.
                            AF_GM_Col_01.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.01", "GCB Status")
                            AF_GM_Col_02.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.02", "MCB Status")
                            AF_GM_Col_03.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.03", "Digital Inputs")
                            AF_GM_Col_04.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.04", "Digital Outputs")
                            AF_GM_Col_05.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.05", "Alarm code #1")
                            AF_GM_Col_06.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.06", "Alarm code #2")
                            AF_GM_Col_07.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.07", "Alarm code #3")
                            AF_GM_Col_08.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.08", "Alarm code #4")
                            AF_GM_Col_09.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.09", "Frequency")
                            AF_GM_Col_10.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.10", "Voltage L1-N")
                            AF_GM_Col_11.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.11", "Voltage L2-N")
                            AF_GM_Col_12.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.12", "Voltage L3-N")
                            AF_GM_Col_13.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.13", "Voltage N-B")
                            AF_GM_Col_14.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.14", "Voltage L1-L2")
                            AF_GM_Col_15.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.15", "Voltage L2-L3")
                            AF_GM_Col_16.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.16", "Voltage L3-L1")
                            AF_GM_Col_17.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.17", "zero seq. volt.")
                            AF_GM_Col_18.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.18", "positive seq. volt.")
                            AF_GM_Col_19.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.19", "negative seq. volt.")
                            AF_GM_Col_20.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.20", "Delta f/ t")
                            AF_GM_Col_21.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.21", "Vector Jump")
                            AF_GM_Col_22.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.22", "-")
                            AF_GM_Col_23.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.23", "-")
                            AF_GM_Col_24.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.24", "-")
                            AF_GM_Col_25.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.25", "-")
                            ' MP250 fast grid with 24 columns: the three leading columns plus GM
                            ' 01 to 21.
                            DataGrid_Analog_Fast.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {
                                AF_Col_N, AF_Col_TimeStamp, AF_Col_DateTime,
                                AF_GM_Col_01, AF_GM_Col_02, AF_GM_Col_03, AF_GM_Col_04, AF_GM_Col_05, AF_GM_Col_06, AF_GM_Col_07, AF_GM_Col_08,
                                AF_GM_Col_09, AF_GM_Col_10, AF_GM_Col_11, AF_GM_Col_12, AF_GM_Col_13, AF_GM_Col_14, AF_GM_Col_15, AF_GM_Col_16,
                                AF_GM_Col_17, AF_GM_Col_18, AF_GM_Col_19, AF_GM_Col_20, AF_GM_Col_21})


                            ' ----------------- Slow -----------------------
                            AS_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            AS_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AS_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            ' The slow grid repeats the MP250 FastAnalog keys, so it matches the
                            ' fast grid column for column.
                            AS_GM_Col_01.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.01", "GCB Status")
                            AS_GM_Col_02.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.02", "MCB Status")
                            AS_GM_Col_03.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.03", "Digital Inputs")
                            AS_GM_Col_04.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.04", "Digital Outputs")
                            AS_GM_Col_05.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.05", "Alarm code #1")
                            AS_GM_Col_06.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.06", "Alarm code #2")
                            AS_GM_Col_07.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.07", "Alarm code #3")
                            AS_GM_Col_08.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.08", "Alarm code #4")
                            AS_GM_Col_09.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.09", "Frequency")
                            AS_GM_Col_10.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.10", "Voltage L1-N")
                            AS_GM_Col_11.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.11", "Voltage L2-N")
                            AS_GM_Col_12.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.12", "Voltage L3-N")
                            AS_GM_Col_13.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.13", "Voltage N-B")
                            AS_GM_Col_14.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.14", "Voltage L1-L2")
                            AS_GM_Col_15.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.15", "Voltage L2-L3")
                            AS_GM_Col_16.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.16", "Voltage L3-L1")
                            AS_GM_Col_17.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.17", "zero seq. volt.")
                            AS_GM_Col_18.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.18", "positive seq. volt.")
                            AS_GM_Col_19.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.19", "negative seq. volt.")
                            AS_GM_Col_20.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.20", "Delta f/ t")
                            AS_GM_Col_21.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.21", "Vector Jump")
                            AS_GM_Col_22.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.22", "-")
                            AS_GM_Col_23.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.23", "-")
                            AS_GM_Col_24.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.24", "-")
                            AS_GM_Col_25.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.25", "-")
                            ' Same 24-column layout, built from the AS_ column objects.
                            DataGrid_Analog_Slow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {
                                AS_Col_N, AS_Col_TimeStamp, AS_Col_DateTime,
                                AS_GM_Col_01, AS_GM_Col_02, AS_GM_Col_03, AS_GM_Col_04, AS_GM_Col_05, AS_GM_Col_06, AS_GM_Col_07, AS_GM_Col_08,
                                AS_GM_Col_09, AS_GM_Col_10, AS_GM_Col_11, AS_GM_Col_12, AS_GM_Col_13, AS_GM_Col_14, AS_GM_Col_15, AS_GM_Col_16,
                                AS_GM_Col_17, AS_GM_Col_18, AS_GM_Col_19, AS_GM_Col_20, AS_GM_Col_21})

                            ' creo le colonne dinamicamente per eliminare la colonna relativa alla misura Capp 
                            ' in quanto non implementata su MP250 

                            ' -------------- Events  ---------------
                            Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            ' Only the seven base event headers are set for MP250. Mode, engine
                            ' and the other fixed event columns are not used in this layout.
                            Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            Col_EID.HeaderText = MsgRetrieve("Fields.Col_EID", "Event ID")
                            Col_AlarmCode.HeaderText = MsgRetrieve("Fields.Col_AlarmCode", "Alarm Code")
                            Col_EventDes.HeaderText = MsgRetrieve("Fields.Col_EventDes", "Event description")
                            Col_EventDes2.HeaderText = MsgRetrieve("Fields.Col_EventDes2", "Description from board")

                            '--------------- OnEvent -------------------
                            AE_GM_Col_01.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.01", "GCB Status")
                            AE_GM_Col_02.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.02", "MCB Status")
                            AE_GM_Col_03.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.03", "Digital Inputs")
                            AE_GM_Col_04.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.04", "Digital Outputs")
                            AE_GM_Col_05.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.05", "Alarm code #1")
                            AE_GM_Col_06.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.06", "Alarm code #2")
                            AE_GM_Col_07.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.07", "Alarm code #3")
                            AE_GM_Col_08.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.08", "Alarm code #4")
                            AE_GM_Col_09.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.09", "Frequency")
                            AE_GM_Col_10.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.10", "Voltage L1-N")
                            AE_GM_Col_11.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.11", "Voltage L2-N")
                            AE_GM_Col_12.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.12", "Voltage L3-N")
                            AE_GM_Col_13.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.13", "Voltage N-B")
                            AE_GM_Col_14.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.14", "Voltage L1-L2")
                            AE_GM_Col_15.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.15", "Voltage L2-L3")
                            AE_GM_Col_16.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.16", "Voltage L3-L1")
                            AE_GM_Col_17.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.17", "zero seq. volt.")
                            AE_GM_Col_18.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.18", "positive seq. volt.")
                            AE_GM_Col_19.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.19", "negative seq. volt.")
                            AE_GM_Col_20.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.20", "Delta f/ t")
                            AE_GM_Col_21.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.21", "Vector Jump")
                            AE_GM_Col_22.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.22", "-")
                            AE_GM_Col_23.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.23", "-")
                            AE_GM_Col_24.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.24", "-")
                            AE_GM_Col_25.HeaderText = MsgRetrieve("Fields.MP250.FastAnalog.25", "-")
                            ' MP250 events grid with 28 columns: the seven base columns followed
                            ' by AE_GM columns 01 to 21.
                            DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {
                                Col_N, Col_TimeStamp, Col_DateTime,
                                Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2,
                                AE_GM_Col_01, AE_GM_Col_02, AE_GM_Col_03, AE_GM_Col_04, AE_GM_Col_05, AE_GM_Col_06, AE_GM_Col_07, AE_GM_Col_08,
                                AE_GM_Col_09, AE_GM_Col_10, AE_GM_Col_11, AE_GM_Col_12, AE_GM_Col_13, AE_GM_Col_14, AE_GM_Col_15, AE_GM_Col_16,
                                AE_GM_Col_17, AE_GM_Col_18, AE_GM_Col_19, AE_GM_Col_20, AE_GM_Col_21})

                        ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_DC250 Then

                            ' creo le colonne dinamicamente per eliminare la colonna relativa alle misure non gestite

                            '-------------- Fast -------------------------------------
                            AF_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            ' DC250 keeps just eight measured values per analog grid, taken from
                            ' the generic keys and not from board-specific ones.
                            AF_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AF_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            ' Some keys, such as Fields.Col_BattV and Fields.Col_CoolTemp, are
                            ' also used by the general branch below with different English text
                            ' ("Battery Voltage" here, "Battery Volt." there). What appears
                            ' depends on what MsgRetrieve returns for the key.
                            AF_GM_Col_01.HeaderText = MsgRetrieve("Fields.Col_GenVolt", "Gen. Voltage")
                            AF_GM_Col_02.HeaderText = MsgRetrieve("Fields.Col_GenCurr", "Gen. Current")
                            AF_GM_Col_03.HeaderText = MsgRetrieve("Fields.Col_GenkW", "Gen. Active Power")
                            AF_GM_Col_04.HeaderText = MsgRetrieve("Fields.Col_BattV", "Battery Voltage")
                            AF_GM_Col_05.HeaderText = MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                            AF_GM_Col_06.HeaderText = MsgRetrieve("Fields.Col_CoolTemp", "Coolant Temp.")
                            AF_GM_Col_07.HeaderText = MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                            AF_GM_Col_08.HeaderText = MsgRetrieve("Fields.Col_EngSpeed", "Engine Speed")
                            ' These headers are plain "-" literals and are not looked up. Columns
                            ' 09 to 25 are not added to the DC250 grids, but they keep this text
                            ' until another branch relabels them.
                            AF_GM_Col_09.HeaderText = "-"
                            AF_GM_Col_10.HeaderText = "-"
                            AF_GM_Col_11.HeaderText = "-"
                            AF_GM_Col_12.HeaderText = "-"
                            AF_GM_Col_13.HeaderText = "-"
                            AF_GM_Col_14.HeaderText = "-"
                            AF_GM_Col_15.HeaderText = "-"
                            AF_GM_Col_16.HeaderText = "-"
                            AF_GM_Col_17.HeaderText = "-"
                            AF_GM_Col_18.HeaderText = "-"
                            AF_GM_Col_19.HeaderText = "-"
                            AF_GM_Col_20.HeaderText = "-"
                            AF_GM_Col_21.HeaderText = "-"
                            AF_GM_Col_22.HeaderText = "-"
                            AF_GM_Col_23.HeaderText = "-"
                            AF_GM_Col_24.HeaderText = "-"
                            AF_GM_Col_25.HeaderText = "-"

                            ' DC250 fast grid with 11 columns: the three leading columns plus GM
                            ' 01 to 08.
                            DataGrid_Analog_Fast.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {
                                AF_Col_N,
                                AF_Col_TimeStamp, AF_Col_DateTime,
                                AF_GM_Col_01, AF_GM_Col_02, AF_GM_Col_03, AF_GM_Col_04, AF_GM_Col_05, AF_GM_Col_06, AF_GM_Col_07, AF_GM_Col_08
                            })


                            ' ----------------- Slow -----------------------
                            AS_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            AS_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AS_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")

                            ' The slow grid uses the same keys and order as the fast grid, so the
                            ' eight DC250 values line up across both tabs.
                            AS_GM_Col_01.HeaderText = MsgRetrieve("Fields.Col_GenVolt", "Gen. Voltage")
                            AS_GM_Col_02.HeaderText = MsgRetrieve("Fields.Col_GenCurr", "Gen. Current")
                            AS_GM_Col_03.HeaderText = MsgRetrieve("Fields.Col_GenkW", "Gen. Active Power")
                            AS_GM_Col_04.HeaderText = MsgRetrieve("Fields.Col_BattV", "Battery Voltage")
                            AS_GM_Col_05.HeaderText = MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                            AS_GM_Col_06.HeaderText = MsgRetrieve("Fields.Col_CoolTemp", "Coolant Temp.")
                            AS_GM_Col_07.HeaderText = MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                            AS_GM_Col_08.HeaderText = MsgRetrieve("Fields.Col_EngSpeed", "Engine Speed")
                            AS_GM_Col_09.HeaderText = "-"
                            AS_GM_Col_10.HeaderText = "-"
                            AS_GM_Col_11.HeaderText = "-"
                            AS_GM_Col_12.HeaderText = "-"
                            AS_GM_Col_13.HeaderText = "-"
                            AS_GM_Col_14.HeaderText = "-"
                            AS_GM_Col_15.HeaderText = "-"
                            AS_GM_Col_16.HeaderText = "-"
                            AS_GM_Col_17.HeaderText = "-"
                            AS_GM_Col_18.HeaderText = "-"
                            AS_GM_Col_19.HeaderText = "-"
                            AS_GM_Col_20.HeaderText = "-"
                            AS_GM_Col_21.HeaderText = "-"
                            AS_GM_Col_22.HeaderText = "-"
                            AS_GM_Col_23.HeaderText = "-"
                            AS_GM_Col_24.HeaderText = "-"
                            AS_GM_Col_25.HeaderText = "-"
                            ' Same 11-column layout, built from the AS_ objects.
                            DataGrid_Analog_Slow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {
                                AS_Col_N,
                                 AS_Col_TimeStamp, AS_Col_DateTime,
                                AS_GM_Col_01, AS_GM_Col_02, AS_GM_Col_03, AS_GM_Col_04, AS_GM_Col_05, AS_GM_Col_06, AS_GM_Col_07, AS_GM_Col_08
                            })

                            '--------------- OnEvent -------------------
                            AE_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            AE_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AE_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            ' The DC250 on-event grid gets the same eight values. Unlike MP250,
                            ' DC250 keeps its on-event tab and record fields.
                            AE_GM_Col_01.HeaderText = MsgRetrieve("Fields.Col_GenVolt", "Gen. Voltage")
                            AE_GM_Col_02.HeaderText = MsgRetrieve("Fields.Col_GenCurr", "Gen. Current")
                            AE_GM_Col_03.HeaderText = MsgRetrieve("Fields.Col_GenkW", "Gen. Active Power")
                            AE_GM_Col_04.HeaderText = MsgRetrieve("Fields.Col_BattV", "Battery Voltage")
                            AE_GM_Col_05.HeaderText = MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                            AE_GM_Col_06.HeaderText = MsgRetrieve("Fields.Col_CoolTemp", "Coolant Temp.")
                            AE_GM_Col_07.HeaderText = MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                            AE_GM_Col_08.HeaderText = MsgRetrieve("Fields.Col_EngSpeed", "Engine Speed")
                            AE_GM_Col_09.HeaderText = "-"
                            AE_GM_Col_10.HeaderText = "-"
                            AE_GM_Col_11.HeaderText = "-"
                            AE_GM_Col_12.HeaderText = "-"
                            AE_GM_Col_13.HeaderText = "-"
                            AE_GM_Col_14.HeaderText = "-"
                            AE_GM_Col_15.HeaderText = "-"
                            AE_GM_Col_16.HeaderText = "-"
                            AE_GM_Col_17.HeaderText = "-"
                            AE_GM_Col_18.HeaderText = "-"
                            AE_GM_Col_19.HeaderText = "-"
                            AE_GM_Col_20.HeaderText = "-"
                            AE_GM_Col_21.HeaderText = "-"
                            AE_GM_Col_22.HeaderText = "-"
                            AE_GM_Col_23.HeaderText = "-"
                            AE_GM_Col_24.HeaderText = "-"
                            AE_GM_Col_25.HeaderText = "-"
                            ' Same 11-column layout, built from the AE_ objects.
                            DataGrid_Analog_OnEvent.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {
                                 AE_Col_N,
                                 AE_Col_TimeStamp, AE_Col_DateTime,
                                AE_GM_Col_01, AE_GM_Col_02, AE_GM_Col_03, AE_GM_Col_04, AE_GM_Col_05, AE_GM_Col_06, AE_GM_Col_07, AE_GM_Col_08
                            })

                            ' -------------- Events  ---------------
                            Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            Col_EID.HeaderText = MsgRetrieve("Fields.Col_EID", "Event ID")
                            Col_AlarmCode.HeaderText = MsgRetrieve("Fields.Col_AlarmCode", "Alarm Code")
                            Col_EventDes.HeaderText = MsgRetrieve("Fields.Col_EventDes", "Event description")
                            Col_EventDes2.HeaderText = MsgRetrieve("Fields.Col_EventDes2", "Description from board")
                            ' The EV_GM objects are generic event columns. For DC250 they borrow
                            ' the keys of the fixed event columns (mode, engine, generator, GCB
                            ' pair, two input columns, anomalies), so translations match those of
                            ' other boards.
                            EV_GM_Col_01.HeaderText = MsgRetrieve("Fields.Col_Mode", "Mode")
                            EV_GM_Col_02.HeaderText = MsgRetrieve("Fields.Col_Engine", "Engine")
                            EV_GM_Col_03.HeaderText = MsgRetrieve("Fields.Col_Gen", "Generator")
                            EV_GM_Col_04.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_01_cmd", "GCB Command")
                            EV_GM_Col_05.HeaderText = MsgRetrieve("Fields.Col_Ev_Brk_01_st", "GCB Status")
                            EV_GM_Col_06.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_01", "Digital Inputs (board)")
                            EV_GM_Col_07.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_02", "Digital Inputs (virtual)")
                            EV_GM_Col_08.HeaderText = MsgRetrieve("Fields.Col_Anom", "Active anomalies")
                            EV_GM_Col_09.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_1", "Anomaly 1")
                            EV_GM_Col_10.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_2", "Anomaly 2")
                            EV_GM_Col_11.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_3", "Anomaly 3")
                            EV_GM_Col_12.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_4", "Anomaly 4")
                            ' EV_GM columns 13 to 25 get a literal "-" and are not added below.
                            EV_GM_Col_13.HeaderText = "-"
                            EV_GM_Col_14.HeaderText = "-"
                            EV_GM_Col_15.HeaderText = "-"
                            EV_GM_Col_16.HeaderText = "-"
                            EV_GM_Col_17.HeaderText = "-"
                            EV_GM_Col_18.HeaderText = "-"
                            EV_GM_Col_19.HeaderText = "-"
                            EV_GM_Col_20.HeaderText = "-"
                            EV_GM_Col_21.HeaderText = "-"
                            EV_GM_Col_22.HeaderText = "-"
                            EV_GM_Col_23.HeaderText = "-"
                            EV_GM_Col_24.HeaderText = "-"
                            EV_GM_Col_25.HeaderText = "-"
                            ' DC250 events grid with 19 columns: the seven base columns plus EV_GM
                            ' 01 to 12.
                            DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {
                                Col_N, Col_TimeStamp, Col_DateTime,
                                Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2,
                                EV_GM_Col_01, EV_GM_Col_02, EV_GM_Col_03, EV_GM_Col_04, EV_GM_Col_05, EV_GM_Col_06, EV_GM_Col_07, EV_GM_Col_08,
                                EV_GM_Col_09, EV_GM_Col_10, EV_GM_Col_11, EV_GM_Col_12
                            })
                        Else

                            ' creo le colonne dinamicamente per poter cambiare la descrizione in funzione del linguaggio

                            '-------------- Fast -------------------------------------
                            AF_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            ' Every history type not matched above lands here, including
                            ' HT_DST4400, HT_DST4601, HT_DST4601PX, HT_GC3xx and HT_GC250. The
                            ' analog grids share one fixed layout, and the events layout is chosen
                            ' by the nested test below.
                            AF_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AF_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            ' Same 24-column order as the MC400 grids, but with headers looked up
                            ' by key.
                            AF_Col_M_L1L2_V.HeaderText = MsgRetrieve("Fields.Col_M_L1L2_V", "Mains L1-L2 V")
                            AF_Col_M_L2L3_V.HeaderText = MsgRetrieve("Fields.Col_M_L2L3_V", "Mains L2-L3 V")
                            AF_Col_M_L3L1_V.HeaderText = MsgRetrieve("Fields.Col_M_L3L1_V", "Mains L3-L1 V")
                            AF_Col_MainsFreq.HeaderText = MsgRetrieve("Fields.Col_MainsFreq", "Mains Freq.")
                            AF_Col_G_L1L2_V.HeaderText = MsgRetrieve("Fields.Col_G_L1L2_V", "Gen. L1-L2 V")
                            AF_Col_G_L2L3_V.HeaderText = MsgRetrieve("Fields.Col_G_L2L3_V", "Gen. L2-L3 V")
                            AF_Col_G_L3L1_V.HeaderText = MsgRetrieve("Fields.Col_G_L3L1_V", "Gen. L3-L1 V")
                            AF_Col_G_Hz.HeaderText = MsgRetrieve("Fields.Col_G_Hz", "Gen. Freq.")
                            AF_Col_G_L1_A.HeaderText = MsgRetrieve("Fields.Col_G_L1_A", "Gen. L1 A")
                            AF_Col_G_L2_A.HeaderText = MsgRetrieve("Fields.Col_G_L2_A", "Gen. L2 A")
                            AF_Col_G_L3_A.HeaderText = MsgRetrieve("Fields.Col_G_L3_A", "Gen. L3 A")
                            AF_Col_ActPow.HeaderText = MsgRetrieve("Fields.Col_ActPow", "Active Pw.")
                            AF_Col_ReaPow.HeaderText = MsgRetrieve("Fields.Col_ReaPow", "React. Pw.")
                            AF_Col_AppPow.HeaderText = MsgRetrieve("Fields.Col_AppPow", "App. Pw")
                            AF_Col_PowFact.HeaderText = MsgRetrieve("Fields.Col_PowFact", "Power Fact.")
                            AF_Col_LoadType.HeaderText = MsgRetrieve("Fields.Col_LoadType", "Load Type")
                            AF_Col_BattV.HeaderText = MsgRetrieve("Fields.Col_BattV", "Battery Volt.")
                            AF_Col_OilPress.HeaderText = MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                            AF_Col_CoolTemp.HeaderText = MsgRetrieve("Fields.Col_CoolTemp", "Cool. Temp.")
                            AF_Col_FuelLev.HeaderText = MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                            AF_Col_EngSpeed.HeaderText = MsgRetrieve("Fields.Col_EngSpeed", "Eng. Speed")
                            ' The general fast grid has 24 columns: the three leading columns,
                            ' three mains voltages, mains frequency, generator voltages, frequency
                            ' and currents, power values, load type, then battery and engine
                            ' values.
                            DataGrid_Analog_Fast.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AF_Col_N,
                              AF_Col_TimeStamp, AF_Col_DateTime, AF_Col_M_L1L2_V, AF_Col_M_L2L3_V, AF_Col_M_L3L1_V, AF_Col_MainsFreq,
                              AF_Col_G_L1L2_V, AF_Col_G_L2L3_V, AF_Col_G_L3L1_V, AF_Col_G_Hz, AF_Col_G_L1_A, AF_Col_G_L2_A, AF_Col_G_L3_A,
                              AF_Col_ActPow, AF_Col_ReaPow, AF_Col_AppPow, AF_Col_PowFact, AF_Col_LoadType,
                              AF_Col_BattV, AF_Col_OilPress, AF_Col_CoolTemp, AF_Col_FuelLev, AF_Col_EngSpeed})

                            ' ----------------- Slow -----------------------
                            AS_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            AS_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AS_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            AS_Col_M_L1L2_V.HeaderText = MsgRetrieve("Fields.Col_M_L1L2_V", "Mains L1-L2 V")
                            AS_Col_M_L2L3_V.HeaderText = MsgRetrieve("Fields.Col_M_L2L3_V", "Mains L2-L3 V")
                            AS_Col_M_L3L1_V.HeaderText = MsgRetrieve("Fields.Col_M_L3L1_V", "Mains L3-L1 V")
                            AS_Col_MainsFreq.HeaderText = MsgRetrieve("Fields.Col_MainsFreq", "Mains Freq.")
                            AS_Col_G_L1L2_V.HeaderText = MsgRetrieve("Fields.Col_G_L1L2_V", "Gen. L1-L2 V")
                            AS_Col_G_L2L3_V.HeaderText = MsgRetrieve("Fields.Col_G_L2L3_V", "Gen. L2-L3 V")
                            AS_Col_G_L3L1_V.HeaderText = MsgRetrieve("Fields.Col_G_L3L1_V", "Gen. L3-L1 V")
                            AS_Col_G_Hz.HeaderText = MsgRetrieve("Fields.Col_G_Hz", "Gen. Freq.")
                            AS_Col_G_L1_A.HeaderText = MsgRetrieve("Fields.Col_G_L1_A", "Gen. L1 A")
                            AS_Col_G_L2_A.HeaderText = MsgRetrieve("Fields.Col_G_L2_A", "Gen. L2 A")
                            AS_Col_G_L3_A.HeaderText = MsgRetrieve("Fields.Col_G_L3_A", "Gen. L3 A")
                            AS_Col_ActPow.HeaderText = MsgRetrieve("Fields.Col_ActPow", "Active Pw.")
                            AS_Col_ReaPow.HeaderText = MsgRetrieve("Fields.Col_ReaPow", "React. Pw.")
                            AS_Col_AppPow.HeaderText = MsgRetrieve("Fields.Col_AppPow", "App. Pw")
                            AS_Col_PowFact.HeaderText = MsgRetrieve("Fields.Col_PowFact", "Power Fact.")
                            AS_Col_LoadType.HeaderText = MsgRetrieve("Fields.Col_LoadType", "Load Type")
                            AS_Col_BattV.HeaderText = MsgRetrieve("Fields.Col_BattV", "Battery Volt.")
                            AS_Col_OilPress.HeaderText = MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                            AS_Col_CoolTemp.HeaderText = MsgRetrieve("Fields.Col_CoolTemp", "Cool. Temp.")
                            AS_Col_FuelLev.HeaderText = MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                            AS_Col_EngSpeed.HeaderText = MsgRetrieve("Fields.Col_EngSpeed", "Eng. Speed")
                            ' The slow grid matches the fast grid column for column, built from
                            ' the AS_ objects.
                            DataGrid_Analog_Slow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AS_Col_N,
                              AS_Col_TimeStamp, AS_Col_DateTime, AS_Col_M_L1L2_V, AS_Col_M_L2L3_V, AS_Col_M_L3L1_V, AS_Col_MainsFreq,
                              AS_Col_G_L1L2_V, AS_Col_G_L2L3_V, AS_Col_G_L3L1_V, AS_Col_G_Hz, AS_Col_G_L1_A, AS_Col_G_L2_A, AS_Col_G_L3_A,
                              AS_Col_ActPow, AS_Col_ReaPow, AS_Col_AppPow, AS_Col_PowFact, AS_Col_LoadType,
                              AS_Col_BattV, AS_Col_OilPress, AS_Col_CoolTemp, AS_Col_FuelLev, AS_Col_EngSpeed})

                            '--------------- OnEvent -------------------
                            AE_Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            AE_Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            AE_Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            AE_Col_M_L1L2_V.HeaderText = MsgRetrieve("Fields.Col_M_L1L2_V", "Mains L1-L2 V")
                            AE_Col_M_L2L3_V.HeaderText = MsgRetrieve("Fields.Col_M_L2L3_V", "Mains L2-L3 V")
                            AE_Col_M_L3L1_V.HeaderText = MsgRetrieve("Fields.Col_M_L3L1_V", "Mains L3-L1 V")
                            AE_Col_MainsFreq.HeaderText = MsgRetrieve("Fields.Col_MainsFreq", "Mains Freq.")
                            AE_Col_G_L1L2_V.HeaderText = MsgRetrieve("Fields.Col_G_L1L2_V", "Gen. L1-L2 V")
                            AE_Col_G_L2L3_V.HeaderText = MsgRetrieve("Fields.Col_G_L2L3_V", "Gen. L2-L3 V")
                            AE_Col_G_L3L1_V.HeaderText = MsgRetrieve("Fields.Col_G_L3L1_V", "Gen. L3-L1 V")
                            AE_Col_G_Hz.HeaderText = MsgRetrieve("Fields.Col_G_Hz", "Gen. Freq.")
                            AE_Col_G_L1_A.HeaderText = MsgRetrieve("Fields.Col_G_L1_A", "Gen. L1 A")
                            AE_Col_G_L2_A.HeaderText = MsgRetrieve("Fields.Col_G_L2_A", "Gen. L2 A")
                            AE_Col_G_L3_A.HeaderText = MsgRetrieve("Fields.Col_G_L3_A", "Gen. L3 A")
                            AE_Col_ActPow.HeaderText = MsgRetrieve("Fields.Col_ActPow", "Active Pw.")
                            AE_Col_ReaPow.HeaderText = MsgRetrieve("Fields.Col_ReaPow", "React. Pw.")
                            AE_Col_AppPow.HeaderText = MsgRetrieve("Fields.Col_AppPow", "App. Pw")
                            AE_Col_PowFact.HeaderText = MsgRetrieve("Fields.Col_PowFact", "Power Fact.")
                            AE_Col_LoadType.HeaderText = MsgRetrieve("Fields.Col_LoadType", "Load Type")
                            AE_Col_BattV.HeaderText = MsgRetrieve("Fields.Col_BattV", "Battery Volt.")
                            AE_Col_OilPress.HeaderText = MsgRetrieve("Fields.Col_OilPress", "Oil Press.")
                            AE_Col_CoolTemp.HeaderText = MsgRetrieve("Fields.Col_CoolTemp", "Cool. Temp.")
                            AE_Col_FuelLev.HeaderText = MsgRetrieve("Fields.Col_FuelLev", "Fuel Level")
                            AE_Col_EngSpeed.HeaderText = MsgRetrieve("Fields.Col_EngSpeed", "Eng. Speed")
                            ' The on-event grid has the same 24 columns, built from the AE_
                            ' objects.
                            DataGrid_Analog_OnEvent.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {AE_Col_N,
                              AE_Col_TimeStamp, AE_Col_DateTime, AE_Col_M_L1L2_V, AE_Col_M_L2L3_V, AE_Col_M_L3L1_V, AE_Col_MainsFreq,
                              AE_Col_G_L1L2_V, AE_Col_G_L2L3_V, AE_Col_G_L3L1_V, AE_Col_G_Hz, AE_Col_G_L1_A, AE_Col_G_L2_A, AE_Col_G_L3_A,
                              AE_Col_ActPow, AE_Col_ReaPow, AE_Col_AppPow, AE_Col_PowFact, AE_Col_LoadType,
                              AE_Col_BattV, AE_Col_OilPress, AE_Col_CoolTemp, AE_Col_FuelLev, AE_Col_EngSpeed})


                            ' -------------- Events  ---------------
                            Col_N.HeaderText = MsgRetrieve("Fields.Col_N", "N.")
                            Col_TimeStamp.HeaderText = MsgRetrieve("Fields.Col_TimeStamp", "TimeStamp")
                            Col_DateTime.HeaderText = MsgRetrieve("Fields.Col_DateTime", "Date time")
                            Col_EID.HeaderText = MsgRetrieve("Fields.Col_EID", "Event ID")
                            Col_AlarmCode.HeaderText = MsgRetrieve("Fields.Col_AlarmCode", "Alarm Code")
                            Col_EventDes.HeaderText = MsgRetrieve("Fields.Col_EventDes", "Event description")
                            Col_EventDes2.HeaderText = MsgRetrieve("Fields.Col_EventDes2", "Description from board")
                            Col_Mode.HeaderText = MsgRetrieve("Fields.Col_Mode", "Mode")
                            Col_Engine.HeaderText = MsgRetrieve("Fields.Col_Engine", "Engine")
                            Col_Gen.HeaderText = MsgRetrieve("Fields.Col_Gen", "Generator")
                            ' The mains column is part of every general events layout, unlike the
                            ' HS315 layout.
                            Col_Mains.HeaderText = MsgRetrieve("Fields.Col_Mains", "Mains")
                            ' Gen. status variables
                            Col_KG_cmd.HeaderText = MsgRetrieve("Fields.Col_KG_cmd", "GCB Command")
                            ' The KG and KM command and status pairs come right after the mains
                            ' column in all general layouts.
                            Col_KG_st.HeaderText = MsgRetrieve("Fields.Col_KG_st", "GCB Status")
                            Col_KM_cmd.HeaderText = MsgRetrieve("Fields.Col_KM_cmd", "MCB Command")
                            Col_KM_st.HeaderText = MsgRetrieve("Fields.Col_KM_st", "MCB Status")

                            ' Picks the input columns for the events grid by type. The four types
                            ' listed here use one combined inputs column. HT_GC250 uses two input
                            ' columns, and every remaining type uses four.
                            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400 _
                                 Or IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601 _
                                 Or IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601PX _
                                 Or IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC3xx Then


                                ' Gen. inputs 
                                Col_Inputs.HeaderText = MsgRetrieve("Fields.Col_Inputs", "Active Digital Inputs")
                                ' Gen. Anomalies
                                Col_Anom.HeaderText = MsgRetrieve("Fields.Col_Anom", "Active anomalies")
                                ' The anomaly headers are set in each sub-branch, because only the
                                ' input columns differ between the layouts.
                                Col_Des_Anom_1.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_1", "Anomaly 1")
                                Col_Des_Anom_2.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_2", "Anomaly 2")
                                Col_Des_Anom_3.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_3", "Anomaly 3")
                                Col_Des_Anom_4.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_4", "Anomaly 4")
                                ' Events grid with 21 columns: the 15 base, state and breaker
                                ' columns, one inputs column, and five anomaly columns.
                                DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_N, Col_TimeStamp, Col_DateTime,
                                       Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2, Col_Mode, Col_Engine, Col_Gen, Col_Mains, Col_KG_cmd,
                                       Col_KG_st, Col_KM_cmd, Col_KM_st, Col_Inputs, Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})

                            ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC100 Then

                                ' Gen. inputs 
                                Col_Ev_Input_01.HeaderText = MsgRetrieve("Fields.Col_Ev_DigInputs", "Digital Inputs")
                                Col_Ev_Input_02.HeaderText = MsgRetrieve("Fields.Col_Ev_DigInputs", "Digital Inputs")
                                Col_Ev_Input_03.HeaderText = MsgRetrieve("Fields.Col_Ev_DigInputs", "Digital Inputs")
                                ' Gen. Anomalies
                                Col_Anom.HeaderText = MsgRetrieve("Fields.Col_Anom", "Active anomalies")
                                Col_Des_Anom_1.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_1", "Anomaly 1")
                                Col_Des_Anom_2.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_2", "Anomaly 2")
                                Col_Des_Anom_3.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_3", "Anomaly 3")
                                Col_Des_Anom_4.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_4", "Anomaly 4")

                                DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_N, Col_TimeStamp, Col_DateTime,
                               Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2, Col_Mode, Col_Engine, Col_Gen, Col_Mains, Col_KG_cmd,
                               Col_KG_st, Col_KM_cmd, Col_KM_st, Col_Ev_Input_01, Col_Ev_Input_02, Col_Ev_Input_03, Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})


                            ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC250 Then

                                ' Gen. inputs 
                                Col_Ev_Input_01.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_01", "Digital Inputs (board)")
                                ' HT_GC250 uses only the board and virtual input columns, giving
                                ' 22 events columns.
                                Col_Ev_Input_02.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_02", "Digital Inputs (virtual)")
                                ' Gen. Anomalies
                                Col_Anom.HeaderText = MsgRetrieve("Fields.Col_Anom", "Active anomalies")
                                Col_Des_Anom_1.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_1", "Anomaly 1")
                                Col_Des_Anom_2.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_2", "Anomaly 2")
                                Col_Des_Anom_3.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_3", "Anomaly 3")
                                Col_Des_Anom_4.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_4", "Anomaly 4")
                                DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_N, Col_TimeStamp, Col_DateTime,
                               Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2, Col_Mode, Col_Engine, Col_Gen, Col_Mains, Col_KG_cmd,
                               Col_KG_st, Col_KM_cmd, Col_KM_st, Col_Ev_Input_01, Col_Ev_Input_02, Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})

                            Else

                                ' Gen. inputs 
                                Col_Ev_Input_01.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_01", "Digital Inputs (board)")
                                ' The remaining types get all four input columns, giving 24 events
                                ' columns.
                                Col_Ev_Input_02.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_02", "Digital Inputs (virtual)")
                                Col_Ev_Input_03.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_03", "Digital Inputs (DITEL 1)")
                                Col_Ev_Input_04.HeaderText = MsgRetrieve("Fields.Col_Ev_Input_04", "Digital Inputs (DITEL 2)")
                                ' Gen. Anomalies
                                Col_Anom.HeaderText = MsgRetrieve("Fields.Col_Anom", "Active anomalies")
                                Col_Des_Anom_1.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_1", "Anomaly 1")
                                Col_Des_Anom_2.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_2", "Anomaly 2")
                                Col_Des_Anom_3.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_3", "Anomaly 3")
                                Col_Des_Anom_4.HeaderText = MsgRetrieve("Fields.Col_Des_Anom_4", "Anomaly 4")
                                DataGrid_Events.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Col_N, Col_TimeStamp, Col_DateTime,
                               Col_EID, Col_AlarmCode, Col_EventDes, Col_EventDes2, Col_Mode, Col_Engine, Col_Gen, Col_Mains, Col_KG_cmd,
                               Col_KG_st, Col_KM_cmd, Col_KM_st, Col_Ev_Input_01, Col_Ev_Input_02, Col_Ev_Input_03, Col_Ev_Input_04, Col_Anom, Col_Des_Anom_1, Col_Des_Anom_2, Col_Des_Anom_3, Col_Des_Anom_4})
                            End If

                        End If
                        ' Ends the layout suspension for the non-configurable path, after all tabs
                        ' and columns are in place. The Modbus download that follows reads the
                        ' board history into these grids and the log files.
                        TC1.ResumeLayout(False)

                        ' MODBUS FUNCTION
                        ' Here only reading and saving in log files are implemented.
                        blnSuccess = Modbus_Download_Board_History()
                    End If

                    ' blnSuccess comes from whichever download path ran. The menu items change
                    ' only on success, so a failed download leaves them as they were.
                    If blnSuccess = True Then
                        MessageToDisplay = MsgRetrieve("frmMain.ExecutedOk", "Executed successfully")
                        MsgBox(MessageToDisplay)
                        ' For configured boards, the slow-analog and on-event menu items are
                        ' disabled to match the tabs that were not added; other boards have them.
                        ShowSlowAnalogToolStripMenuItem.Enabled = Not HistoryLogConfigurable.boardConfigured.Contains(IdentiBoard.strBoardName)
                        ShowAnalofOnEventToolStripMenuItem.Enabled = ShowSlowAnalogToolStripMenuItem.Enabled
                        ' BoardMemoryToolStripMenuItem is enabled only here. Nothing in this
                        ' method disables it again, so it stays enabled after any later failed
                        ' download.
                        BoardMemoryToolStripMenuItem.Enabled = True
                    Else
                        ' The failure message is all the user sees. Details of the failure are not
                        ' reported here.
                        MessageToDisplay = MsgRetrieve("frmMain.DownloadError", "Download Error")
                        MsgBox(MessageToDisplay)
                    End If
                End If

            Else
                ' Picks the reason for skipping the download. For example, HT_NO_ACHIEVES shows
                ' "Data not present into this board type." and HT_NONE shows "Board not
                ' recognized.".
                If (IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES) Then
                    MessageToDisplay = MsgRetrieve("frmMain.NotDownloadable", "Data not present into this board type.")
                Else
                    If (IdentiBoard.iHistory_Type = EnumHistoryType.HT_NONE) Then
                        MessageToDisplay = MsgRetrieve("frmMain.BoardNotRecognized", "Board not recognized.")
                    Else
                        ' Reached by HT_UNDEFINED and HT_DST4600A, the two remaining blocked
                        ' types.
                        MessageToDisplay = MsgRetrieve("frmMain.NotImplemented", "Download not implemented for this board type.")
                    End If
                End If

                ' The dialog is modal, so the picture turns red only after the user closes it.
                MsgBox(MessageToDisplay)
            End If


            ' Reached after every non-exception path: success, failure, timeout and unsupported
            ' type.
            blnDownloading = False
            ' The red picture marks the end of a download attempt. It is set only on the normal
            ' path. An exception jumps to the Catch and leaves whatever picture was shown last.
            img = New Bitmap(Me.GetType(), "Connect_50_red.gif")
            Pic_Connection.Image = img
            Pic_Connection.Refresh()
        Catch ex As Exception
            ' Only the exception message and the method name are logged. The user gets no dialog
            ' for an exception, and any tabs and columns already changed stay as they were.
            Log(ex.Message & "- Board_Download - ", True, "")
        End Try
        ' This line runs after both the Try and the Catch, so the download flag is cleared even
        ' when an exception skipped the reset inside the Try.
        blnDownloading = False

    End Sub
#End Region

End Class
