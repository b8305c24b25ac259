' Reads a board's plant name over Modbus and shows it in txtBoardPlantName. The starting register
' depends on IdentiBoard.iHistory_Type. Twelve holding registers are read over RTU or TCP,
' depending on blnModbusRTU. Each register holds two characters, low byte first, and decoding
' stops at the first zero register. The function returns True only when the read succeeds and the
' text box has been updated.
#Region "Imports"

Imports System.Math
Imports System.Drawing.Printing
Imports LibErrorLoggerNet2
Imports clsLanguages
Imports clsCheckForUpdates
Imports clsXmlSettings
Imports System.Security.AccessControl

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Members"

    ' Diagnostics

#End Region

#Region "Constants"

#End Region

#Region "Specific TAB: Information"

    Public Function Modbus_Request_Plant_Name() As Boolean

        Dim iRsp(300) As Integer
        Dim intModbusBaseAddress As Short

        ' False remains the result for a Modbus error and for any exception, including a
        ' non-numeric slave address.
        Modbus_Request_Plant_Name = False

        Try

            ' Several history types share a base address, and any type not listed falls through to
            ' Case Else.
            Select Case IdentiBoard.iHistory_Type

                Case EnumHistoryType.HT_MC100
                    intModbusBaseAddress = &H33D

                Case EnumHistoryType.HT_DST4602
                    intModbusBaseAddress = &H3FB8

                Case EnumHistoryType.HT_GC315
                    intModbusBaseAddress = &H337D

                Case EnumHistoryType.HT_GC250
                    intModbusBaseAddress = &H337D

                Case EnumHistoryType.HT_GC600
                    intModbusBaseAddress = &H3744

                Case EnumHistoryType.HT_GC400
                    intModbusBaseAddress = &H337D

                Case EnumHistoryType.HT_MC200
                    intModbusBaseAddress = &H3540

                Case EnumHistoryType.HT_HS315
                    intModbusBaseAddress = &H337D

                Case EnumHistoryType.HT_MC400
                    intModbusBaseAddress = &H337D

                Case EnumHistoryType.HT_DPRO
                    intModbusBaseAddress = &H3744

                Case EnumHistoryType.HT_ATS115
                    intModbusBaseAddress = &H3326

                Case EnumHistoryType.HT_MP250
                    intModbusBaseAddress = &H337D

                Case EnumHistoryType.HT_DC250
                    intModbusBaseAddress = &H337D

                Case Else
                    intModbusBaseAddress = &H295

            End Select

            ' CShort throws if txtMBAddr is empty or not a number, and the Catch below then logs
            ' the error.
            Dim bytModbusAdd As Short = CShort(txtMBAddr.Text)

            Dim MBErr As EnumMessageErrors

            If blnModbusRTU Then
                MBErr = MB_RTU_ReadHoldingRegisters(bytModbusAdd, intModbusBaseAddress, 12, iRsp)
            Else
                MBErr = PublicModbusTcpSock.ReadHoldingRegisters(bytModbusAdd, intModbusBaseAddress, 12, iRsp)
            End If
            If MBErr = EnumMessageErrors.R_ERROR_NONE Then

                ' Now convert and display data in screen.
                Dim chars As String
                Dim highchar As String
                Dim lowchar As String

                chars = String.Empty
                Dim k As Integer = 0
                ' The name ends at the first register equal to zero, or after 12 registers (k from
                ' 0 to 11). A nonzero register with one zero byte still appends Chr(0).
                Do While iRsp(k) <> 0 _
                    AndAlso k <= 11

                    ' Example: register value &H4241 gives high &H42 "B" and low &H41 "A", which
                    ' appends "AB".
                    highchar = Chr(iRsp(k) \ 256)
                    lowchar = Chr(iRsp(k) Mod 256)

                    chars = chars & lowchar & highchar

                    k = k + 1
                Loop

                txtBoardPlantName.Text = chars

                Modbus_Request_Plant_Name = True

            Else
                ' A failed register read is logged only when the diagnostic level is above zero,
                ' but exceptions are always logged.
                If byFlagDiagLev > 0 Then
                    LibErrorLogToDiskNet2.Log("Modbus_Request_Plant_Name - Error reading modbus registers. EnMsgErr=<" _
                                          & MBErr.ToString & ">.", False)
                End If
            End If

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Modbus_Request_Plant_Name - ", True)
        End Try

    End Function

#End Region


End Class
