' Runs a Windows Forms test panel on top of the M2M_RTU library. One handler lists every station
' and the Modbus devices recorded for it. Other handlers read or write the IO channels of one
' station and one Modbus device, and a few call the library directly. The station count is kept in
' the field stationN, which the start handler fills and only its listing loop reads. Each read and
' write handler first parses the station ID from txtStationID and exits with a message box on bad
' text; the remote ones also parse a byte slave ID and turn txtMbName into default-encoding bytes.
' Where a return code is checked, zero is success and any other value is shown as an error code.
Imports M2M_RTU_NET
Imports System.Text

Partial Public Class Form1
    ''' <summary>
    ''' Holds the station count that GET_Total_Station_NUM writes into it. It keeps its value
    ''' between clicks, so the listing loop uses whatever the field holds after the call, even when
    ''' that call returns an error. With 0 the loop runs no times.
    ''' </summary>
    Dim stationN As Integer = 0

    ''' <summary>
    ''' Cuts the name of Modbus device n out of a flat byte array of fixed 24-byte records, decoding
    ''' with the process's default encoding. The array must hold at least (n + 1) * 24 bytes, or
    ''' GetString throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Function GetModbus_Module_Name(ByVal bSrc() As Byte, ByVal n As Integer) As String
        Dim str As String

        ' Record n starts at byte n * 24: for n = 2 this decodes bytes 48 through 71.
        str = Encoding.Default.GetString(bSrc, n * 24, 24)

        ' Trim(Chr(0)) strips NUL padding only at the ends of the record; a NUL inside the name
        ' stays in the string.
        Return str.Trim(Chr(0))
    End Function

    ''' <summary>
    ''' Display API Version and Date
    ''' </summary>
    Private Function getAPIVersion() As String
        Dim strTmp As String
        Dim iVer As Integer
        Dim iHighVer As Integer
        Dim iLowVer As Integer
        ' dllDate(32) declares 33 bytes, indices 0 to 32, all zero before GetDllDate fills them.
        Dim dllDate(32) As Byte

        ' Only the low 16 bits of the returned version are used: the high byte is the major part
        ' and the low byte the minor part. For example, &H0102 gives 1 and 2.
        iVer = M2M_RTU.GetDllVersion()
        iHighVer = (iVer And &HFF00) >> 8
        iLowVer = iVer And &HFF

        ' Both parts are printed in hexadecimal and the minor part is padded to two digits, so
        ' &H0102 shows as "1.02" and &H010A as "1.0A".
        strTmp = iHighVer.ToString("X") & "." & iLowVer.ToString("X02")

        M2M_RTU.GetDllDate(dllDate)
        ' The unused zero bytes of the date buffer are trimmed, giving a result shaped like "V1.02
        ' " followed by the date text.
        strTmp = "V" & strTmp & " " & Encoding.Default.GetString(dllDate).Trim(Chr(0))

        Return strTmp
    End Function

    ''' <summary>
    ''' Shows the library version and station count, then appends one block per station index 0 to
    ''' stationN - 1 to txtInformation, with a nested block per Modbus device of that station.
    ''' </summary>
    Private Sub btn_start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_start.Click

        Dim return_value As Integer
        Dim TotalInfo As M2M_RTU.OPC_Total_Info
        Dim strName As String
        Dim ModbusName As String

        txtVersion.Text = getAPIVersion()

        ' The status box reports the outcome, but the listing below runs either way, driven by
        ' whatever stationN now holds.
        return_value = M2M_RTU.GET_Total_Station_NUM(stationN)
        If return_value = 0 Then
            txtStationN.Text = stationN.ToString
            txtStatus.Text = "Initial Success"
        Else
            txtStatus.Text = ("Initial Fails, Error: " & return_value.ToString)
        End If

        ' A single TotalInfo variable is reused for every station index the loop passes to
        ' GET_StationID_Total_Info.
        TotalInfo = Nothing
        txtInformation.AppendText("========" & ControlChars.NewLine)
        ' Loop indices are passed to GET_StationID_Total_Info as-is, and the station ID printed
        ' for each block is the uiStationID field the call returns, not the index.
        For id As Integer = 0 To stationN - 1
            return_value = M2M_RTU.GET_StationID_Total_Info(id, TotalInfo) ' get local module information
            If return_value = 0 Then
                txtInformation.AppendText("----" & ControlChars.NewLine)
                txtInformation.AppendText("Station ID = " & TotalInfo.uiStationID.ToString & ControlChars.NewLine)
                txtInformation.AppendText("  device type = " & TotalInfo.uiModule.ToString & ControlChars.NewLine)

                ' The module name is decoded as UTF-16 (Encoding.Unicode), while each Modbus
                ' device name is decoded with the default encoding through GetModbus_Module_Name.
                strName = Encoding.Unicode.GetString(TotalInfo.bModule_Name).Trim(Chr(0))
                txtInformation.AppendText("  Module Name = " & strName & ControlChars.NewLine)
                txtInformation.AppendText("  Modbus Number = " & TotalInfo.uiModbus_Num.ToString & ControlChars.NewLine)

                ' uiModbus_Num sets how many device entries are read. The per-device arrays
                ' (names, slave IDs, DI/DO/AI/AO/counter counts, usEnGPS) are indexed by mb and
                ' must each have at least that many entries.
                For mb As Integer = 0 To TotalInfo.uiModbus_Num - 1   ' display each modbus device behind M2M
                    txtInformation.AppendText("" & vbTab & "-- Modbus(" & mb.ToString & ") --" & ControlChars.NewLine)

                    ' Device mb's name is record mb of the packed 24-byte name array.
                    ModbusName = GetModbus_Module_Name(TotalInfo.bModbus_Module_Name, mb)
                    txtInformation.AppendText("" & vbTab & "Name = " & ModbusName & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "sID = " & TotalInfo.bSlave_ID(mb).ToString & ControlChars.NewLine)

                    txtInformation.AppendText(vbTab & "DI x" & TotalInfo.bDI_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "DO x" & TotalInfo.bDO_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "AI x" & TotalInfo.bAI_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "AO x" & TotalInfo.bAO_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "Count x" & TotalInfo.bCounter_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "enGPS = " & TotalInfo.usEnGPS(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(ControlChars.NewLine)
                Next
            Else
                ' On a nonzero return the block is still printed in full, from whatever TotalInfo
                ' holds after the failed call. That can include values left over from an earlier
                ' station index.
                txtInformation.AppendText("----" & ControlChars.NewLine)
                txtInformation.AppendText("!!!! cannot get Staintion Information !!!!, Error: " & return_value.ToString & ControlChars.NewLine)
                txtInformation.AppendText("Station ID = " & TotalInfo.uiStationID.ToString & ControlChars.NewLine)
                txtInformation.AppendText("  device type = " & TotalInfo.uiModule.ToString & ControlChars.NewLine)

                strName = Encoding.Unicode.GetString(TotalInfo.bModule_Name).Trim(Chr(0))
                txtInformation.AppendText("  Module Name = " & strName & ControlChars.NewLine)
                txtInformation.AppendText("  Modbus Number = " & TotalInfo.uiModbus_Num.ToString & ControlChars.NewLine)

                For mb As Integer = 0 To TotalInfo.uiModbus_Num - 1
                    txtInformation.AppendText("" & vbTab & "-- Modbus(" & mb.ToString & ") --" & ControlChars.NewLine)

                    ModbusName = GetModbus_Module_Name(TotalInfo.bModbus_Module_Name, mb)
                    txtInformation.AppendText("" & vbTab & "Name = " & ModbusName & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "sID = " & TotalInfo.bSlave_ID(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "DI x" & TotalInfo.bDI_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "DO x" & TotalInfo.bDO_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "AI x" & TotalInfo.bAI_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "AO x" & TotalInfo.bAO_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "Count x" & TotalInfo.bCounter_Num(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(vbTab & "enGPS = " & TotalInfo.usEnGPS(mb).ToString & ControlChars.NewLine)
                    txtInformation.AppendText(ControlChars.NewLine)
                Next
            End If

            ' Lets the form repaint and handle pending input between stations, so the text box
            ' fills progressively during a long listing. It also means clicks on other buttons can
            ' be handled before this loop finishes.
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Reads the local IO identity, slave ID &amp;HFF with the bytes of "Local IO", and appends the
    ''' date/time, DI, DO, counter, AI, AO and GPS readings to txtIOData. Each read's return code is
    ''' checked on its own, so one failure does not stop the later reads.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim use_temprature_or_not As Byte
        Dim sGPSData() As Byte
        Dim ui8Data() As Byte
        Dim current_mA As Double
        Dim return_values As Integer
        Dim strOutput As String
        Dim need_sleep As Byte
        Dim TmpMinute, TmpYear, TmpMonth, TmpDate, TmpHourOfDay, TmpSec As Integer
        Dim ui32Output As UInt64
        Dim strOutputBin As String
        Dim stationID As UInt32
        Dim mbSlaveID As Byte
        Dim strModbusName As String

        ' Empty, negative or non-numeric text is refused here and in every handler that reads the box.
        If Not UInt32.TryParse(txtStationID.Text, stationID) Then MsgBox("Station ID must be a whole number of 0 or more") : Exit Sub
        ' Fixed slave ID used together with the "Local IO" name; the remote handlers take both
        ' values from text boxes instead.
        mbSlaveID = &HFF

        ui32Output = 0
        strModbusName = "Local IO"
        ' The name is passed as its default-encoding bytes with no terminator added.
        ui8Data = System.Text.Encoding.Default.GetBytes(strModbusName)


        txtIOData.AppendText("----------" & ControlChars.NewLine)

        ' Read last GPRS Update Time
        M2M_RTU.GET_DateTime(stationID, TmpMinute, TmpMonth, TmpDate, TmpYear, TmpHourOfDay, TmpSec)
        ' Fields are printed in the order the call fills them, minute/month/date year:hour:sec;
        ' the return value of GET_DateTime is not checked.
        txtIOData.AppendText("---" & TmpMinute.ToString & "/" & TmpMonth.ToString & "/" & TmpDate.ToString & " " & TmpYear.ToString & ":" & TmpHourOfDay.ToString & ":" & TmpSec.ToString & ControlChars.NewLine)

        txtIOData.AppendText("Station ID:" & stationID.ToString & ", mbSlave ID:" & mbSlaveID.ToString & ", Modbus Name=" & strModbusName & ControlChars.NewLine)

        ' Read Digital Input ch 0 
        return_values = M2M_RTU.GET_Modbus_DI_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        ' ui32Output is shared by every read in this handler. An error line therefore shows
        ' whatever value the failed call left, which may be the previous read's result.
        If return_values = 0 Then
            txtIOData.AppendText("DI ch0=" & ui32Output.ToString & ControlChars.NewLine)
        Else
            txtIOData.AppendText("DI ch0=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        ' Read Digital Input
        return_values = M2M_RTU.GET_Modbus_DI(stationID, ui8Data, mbSlaveID, ui32Output)
        ' The bitmask is printed in binary, channel 0 as the rightmost digit: 5 prints "101".
        ' Convert.ToInt32 throws OverflowException for values above Int32.MaxValue. Leading zero
        ' channels are not shown.
        strOutputBin = Convert.ToString(Convert.ToInt32(ui32Output), 2)
        If return_values = 0 Then
            txtIOData.AppendText("DIs=" & strOutputBin & ControlChars.NewLine)
        Else
            txtIOData.AppendText("DIs=" & strOutputBin & " ,Error = " & return_values.ToString & ControlChars.NewLine)
        End If


        ' Read Digital Output ch 0
        return_values = M2M_RTU.GET_Modbus_DO_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        If return_values = 0 Then
            txtIOData.AppendText("DO ch0=" & ui32Output.ToString & ControlChars.NewLine)
        Else
            txtIOData.AppendText("DO ch0=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        ' Read Digital Output
        return_values = M2M_RTU.GET_Modbus_DO(stationID, ui8Data, mbSlaveID, ui32Output)
        ' Same binary formatting as the DI mask above.
        strOutputBin = Convert.ToString(Convert.ToInt32(ui32Output), 2)
        If return_values = 0 Then
            txtIOData.AppendText("DOs=" & strOutputBin & ControlChars.NewLine)
        Else
            txtIOData.AppendText("DOs=" & strOutputBin & " ,Error = " & return_values.ToString & ControlChars.NewLine)
        End If

        ' Read Counter ch 0
        return_values = M2M_RTU.GET_Modbus_Counter_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        If return_values = 0 Then
            txtIOData.AppendText("Counter ch0=" & ui32Output.ToString & ControlChars.NewLine)
        Else
            txtIOData.AppendText("Counter ch0=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        use_temprature_or_not = 0 ' if type is ai, it is no use
        ' Both flags are zero for the AI and AO reads below; the AI comment says the temperature
        ' flag has no effect for AI-type modules.
        need_sleep = 0

        ' Read AI ch 0
        return_values = M2M_RTU.GET_Modbus_AI_Channel(stationID, ui8Data, mbSlaveID, 0, use_temprature_or_not, need_sleep, ui32Output)
        If return_values = 0 Then
            txtIOData.AppendText("AI ch0 Hex=" & ui32Output.ToString & ControlChars.NewLine)
            ' The division by the Integer 4095 produces a Double, so the scaling is not truncated.
            ' A raw 2048 gives 2048 / 4095 * 20 ≈ 10.002 mA, and 4095 gives 20.000 mA.
            current_mA = (ui32Output / 4095) * 20 ' 4095 is resolution, 20 is maximum current = 20mA
            txtIOData.AppendText("  Hex --> mA :" & current_mA.ToString("F3") & " mA" & ControlChars.NewLine)
        Else
            txtIOData.AppendText("AI ch0 Hex=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        ' Read AO ch 0
        return_values = M2M_RTU.GET_Modbus_AO_Channel(stationID, ui8Data, mbSlaveID, 0, use_temprature_or_not, need_sleep, ui32Output)
        If return_values = 0 Then
            txtIOData.AppendText("AO ch0=" & ui32Output.ToString & ControlChars.NewLine)
        Else
            txtIOData.AppendText("AO ch0=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        ' ReDim makes a zeroed 65536-byte buffer (indices 0 to 65535), so whatever part of it the
        ' GPS text does not fill stays zero.
        ReDim sGPSData(65535)
        return_values = M2M_RTU.GET_Modbus_GPS(stationID, ui8Data, mbSlaveID, sGPSData)
        If return_values = 0 Then
            ' The trailing zero bytes of the 65536-byte buffer are trimmed away; the GPS text is
            ' decoded with the default encoding.
            strOutput = Encoding.Default.GetString(sGPSData).Trim(Chr(0))
            txtIOData.AppendText("GPS :" & ControlChars.NewLine & strOutput & ControlChars.NewLine)
        Else
            txtIOData.AppendText("GPS :Error = " & return_values.ToString & ControlChars.NewLine)
        End If

        txtIOData.AppendText("----------" & ControlChars.NewLine)
    End Sub

    ''' <summary>
    ''' Toggles local DO channel 0 and writes the new value 1001 times (For 0 To 1000). Only the
    ''' last write's return code is kept in ret_value and checked.
    ''' </summary>
    Private Sub btnWriteDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteDo.Click
        Dim ret_value As Integer
        Dim i As Integer
        Dim ui8Data() As Byte
        Dim mbSlaveID As Byte
        Dim ui32Output As UInt64
        Dim stationID As UInt32

        If Not UInt32.TryParse(txtStationID.Text, stationID) Then MsgBox("Station ID must be a whole number of 0 or more") : Exit Sub
        mbSlaveID = &HFF
        ui32Output = 0
        ui8Data = System.Text.Encoding.Default.GetBytes("Local IO")

        ' The read's return code is ignored. If the call leaves ui32Output at 0, the toggle writes
        ' 1.
        M2M_RTU.GET_Modbus_DO_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        ' Any nonzero reading becomes 0, so a reading of 1 or 5 both write 0.
        If ui32Output = 0 Then ' for example: inverse it 
            ui32Output = 1
        Else
            ui32Output = 0
        End If

        For i = 0 To 1000
            ret_value = M2M_RTU.WRITE_Modbus_DO_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        Next

        ' A failure in any earlier write is overwritten by the next loop pass and never reported.
        If ret_value <> 0 Then
            MsgBox("fails to write DO")
        End If

    End Sub

    ''' <summary>
    ''' Same toggle-and-repeat pattern as the DO handler, applied to local AO channel 0. The new
    ''' value is always 0 or 1, never a scaled analog level.
    ''' </summary>
    Private Sub btnWriteAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteAO.Click
        Dim ret_value As Integer
        Dim i As Integer
        Dim ui8Data() As Byte
        Dim mbSlaveID As Byte
        Dim ui32Output As UInt64
        Dim stationID As UInt32

        If Not UInt32.TryParse(txtStationID.Text, stationID) Then MsgBox("Station ID must be a whole number of 0 or more") : Exit Sub
        mbSlaveID = &HFF
        ui32Output = 0
        ui8Data = System.Text.Encoding.Default.GetBytes("Local IO")

        ' Temperature and sleep flags are passed as literal zeros, as in the read handler.
        M2M_RTU.GET_Modbus_AO_Channel(stationID, ui8Data, mbSlaveID, 0, 0, 0, ui32Output)
        If ui32Output = 0 Then ' for example: inverse it 
            ui32Output = 1
        Else
            ui32Output = 0
        End If

        ' 1001 writes, and ret_value keeps only the last result.
        For i = 0 To 1000
            ret_value = M2M_RTU.WRITE_Modbus_AO_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        Next

        If ret_value <> 0 Then
            MsgBox("fails to write AO_0")
        End If

    End Sub

#Region "Write Modbus Remote IO, you can find the name by (1)/(2)"
    ''' <summary>
    ''' Runs the same sequence as btnRead (without the GPS read) against the station, slave ID and
    ''' device name typed into the form, appending to txtRemoteIOData.
    ''' </summary>
    Private Sub btnReadRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRemote.Click
        Dim use_temprature_or_not As Byte
        Dim ui8Data() As Byte
        Dim current_mA As Double
        Dim return_values As Integer
        Dim need_sleep As Byte

        Dim stationID As UInt32
        Dim mbSlaveID As Byte
        Dim strModbusName As String

        Dim TmpMinute, TmpYear, TmpMonth, TmpDate, TmpHourOfDay, TmpSec As Integer
        Dim ui32Output As UInt64
        Dim strOutputBin As String

        If Not UInt32.TryParse(txtStationID.Text, stationID) Then MsgBox("Station ID must be a whole number of 0 or more") : Exit Sub
        ' Empty, non-numeric or out-of-range (above 255) text is refused here and in every handler.
        If Not Byte.TryParse(txtMbID.Text, mbSlaveID) Then MsgBox("Modbus ID must be a whole number from 0 to 255") : Exit Sub
        strModbusName = txtMbName.Text
        ' The typed name is sent as default-encoding bytes, so it must match the device name as
        ' the library stores it; the names listed by btn_start can be copied here. An empty box
        ' sends an empty array.
        ui8Data = System.Text.Encoding.Default.GetBytes(strModbusName)

        ui32Output = 0
        txtRemoteIOData.AppendText("----------" & ControlChars.NewLine)
        ' Read last GPRS Update Time
        M2M_RTU.GET_DateTime(stationID, TmpMinute, TmpMonth, TmpDate, TmpYear, TmpHourOfDay, TmpSec)
        ' Same minute-first field order as in btnRead; the return code is not checked.
        txtRemoteIOData.AppendText("---" & TmpMinute.ToString & "/" & TmpMonth.ToString & "/" & TmpDate.ToString & " " & TmpYear.ToString & ":" & TmpHourOfDay.ToString & ":" & TmpSec.ToString & ControlChars.NewLine)

        txtRemoteIOData.AppendText("Station ID:" & stationID.ToString & ", mbSlave ID:" & mbSlaveID.ToString & ", Modbus Name=" & strModbusName & ControlChars.NewLine)

        ' Read Digital Input ch 0 
        return_values = M2M_RTU.GET_Modbus_DI_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        If return_values = 0 Then
            txtRemoteIOData.AppendText("DI ch0=" & ui32Output.ToString & ControlChars.NewLine)
        Else
            txtRemoteIOData.AppendText("DI ch0=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        ' Read Digital Input
        return_values = M2M_RTU.GET_Modbus_DI(stationID, ui8Data, mbSlaveID, ui32Output)
        ' Same binary mask formatting and Int32 conversion limit as in btnRead.
        strOutputBin = Convert.ToString(Convert.ToInt32(ui32Output), 2)
        If return_values = 0 Then
            txtRemoteIOData.AppendText("DIs=" & strOutputBin & ControlChars.NewLine)
        Else
            txtRemoteIOData.AppendText("DIs=" & strOutputBin & " ,Error = " & return_values.ToString & ControlChars.NewLine)
        End If


        ' Read Digital Output ch 0
        return_values = M2M_RTU.GET_Modbus_DO_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        If return_values = 0 Then
            txtRemoteIOData.AppendText("DO ch0=" & ui32Output.ToString & ControlChars.NewLine)
        Else
            txtRemoteIOData.AppendText("DO ch0=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        ' Read Digital Output
        return_values = M2M_RTU.GET_Modbus_DO(stationID, ui8Data, mbSlaveID, ui32Output)
        strOutputBin = Convert.ToString(Convert.ToInt32(ui32Output), 2)
        If return_values = 0 Then
            txtRemoteIOData.AppendText("DOs=" & strOutputBin & ControlChars.NewLine)
        Else
            txtRemoteIOData.AppendText("DOs=" & strOutputBin & " ,Error = " & return_values.ToString & ControlChars.NewLine)
        End If

        ' Read Counter ch 0
        return_values = M2M_RTU.GET_Modbus_Counter_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        If return_values = 0 Then
            txtRemoteIOData.AppendText("Counter ch0=" & ui32Output.ToString & ControlChars.NewLine)
        Else
            txtRemoteIOData.AppendText("Counter ch0=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        use_temprature_or_not = 0 ' if type is ai, it is no use
        need_sleep = 0

        ' Read AI ch 0
        return_values = M2M_RTU.GET_Modbus_AI_Channel(stationID, ui8Data, mbSlaveID, 0, use_temprature_or_not, need_sleep, ui32Output)
        If return_values = 0 Then
            txtRemoteIOData.AppendText("AI ch0 Hex=" & ui32Output.ToString & ControlChars.NewLine)
            ' Same 0–4095 to 0–20 mA scaling as the local read: a raw 1024 gives about 5.001 mA.
            current_mA = (ui32Output / 4095) * 20 ' 4095 is resolution, 20 is maximum current = 20mA
            txtRemoteIOData.AppendText("  Hex --> mA :" & current_mA.ToString("F3") & " mA" & ControlChars.NewLine)
        Else
            txtRemoteIOData.AppendText("AI ch0 Hex=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        ' Read AO ch 0
        return_values = M2M_RTU.GET_Modbus_AO_Channel(stationID, ui8Data, mbSlaveID, 0, use_temprature_or_not, need_sleep, ui32Output)
        If return_values = 0 Then
            txtRemoteIOData.AppendText("AO ch0=" & ui32Output.ToString & ControlChars.NewLine)
        Else
            txtRemoteIOData.AppendText("AO ch0=" & ui32Output.ToString & ", Error=" & return_values.ToString & ControlChars.NewLine)
        End If

        txtRemoteIOData.AppendText("----------" & ControlChars.NewLine)

    End Sub

    ''' <summary>
    ''' Reads remote AO channel 0, adds 1 and writes the result back in a single write. A reading of
    ''' 7 is written as 8.
    ''' </summary>
    Private Sub btnWriteAoRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteAoRemote.Click
        Dim ret_value As Integer
        Dim strModbusName As String
        Dim mbSlaveID As Byte
        Dim ui8Data() As Byte
        Dim ui32Output As UInt64
        Dim stationID As UInt32

        If Not UInt32.TryParse(txtStationID.Text, stationID) Then MsgBox("Station ID must be a whole number of 0 or more") : Exit Sub
        If Not Byte.TryParse(txtMbID.Text, mbSlaveID) Then MsgBox("Modbus ID must be a whole number from 0 to 255") : Exit Sub
        strModbusName = txtMbName.Text

        ui8Data = System.Text.Encoding.Default.GetBytes(strModbusName)

        ' The read's return code is ignored; if ui32Output stays at its default 0, the value
        ' written is 1.
        M2M_RTU.GET_Modbus_AO_Channel(stationID, ui8Data, mbSlaveID, 0, 0, 0, ui32Output)
        ' Note use GPRS, we only write once (need spend much time)
        ui32Output = ui32Output + 1
        ret_value = M2M_RTU.WRITE_Modbus_AO_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        If ret_value = 0 Then
            ' Success only means the write call returned 0; the message tells the user the channel
            ' value changes later.
            MsgBox("success to write AO_0 as " & ui32Output.ToString & ControlChars.NewLine & "the AO status will change later, because GPRS is slow...")
        Else
            MsgBox("fails to write AO_0")
        End If
    End Sub

    ''' <summary>
    ''' Toggles remote DO channel 0 with one write, using the same 0→1, nonzero→0 rule as the local
    ''' handler.
    ''' </summary>
    Private Sub btnWriteDoRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteDoRemote.Click
        Dim ret_value As Integer
        Dim ui8Data() As Byte
        Dim mbSlaveID As Byte
        Dim ui32Output As UInt64
        Dim stationID As UInt32
        Dim strModbusName As String

        If Not UInt32.TryParse(txtStationID.Text, stationID) Then MsgBox("Station ID must be a whole number of 0 or more") : Exit Sub
        If Not Byte.TryParse(txtMbID.Text, mbSlaveID) Then MsgBox("Modbus ID must be a whole number from 0 to 255") : Exit Sub
        strModbusName = txtMbName.Text

        ui8Data = System.Text.Encoding.Default.GetBytes(strModbusName)

        ' Reset before the read, so an unchanged output after a failed read still leads to writing
        ' 1.
        ui32Output = 0
        M2M_RTU.GET_Modbus_DO_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)
        ' Note use GPRS, we only write once (need spend much time)
        If ui32Output = 0 Then ' for example: inverse it 
            ui32Output = 1
        Else
            ui32Output = 0
        End If

        ret_value = M2M_RTU.WRITE_Modbus_DO_Channel(stationID, ui8Data, mbSlaveID, 0, ui32Output)

        If ret_value = 0 Then
            MsgBox("success to write DO as " & ui32Output.ToString & ControlChars.NewLine & "the DO status will change later, because GPRS is slow...")
        Else
            MsgBox("fails to write DO")
        End If

    End Sub

    ''' <summary>
    ''' Reads the whole remote DO mask, adds 1 and writes the mask back. The outputs therefore step
    ''' like a binary counter: 3 (011) becomes 4 (100), switching channels 0 and 1 off and channel 2
    ''' on.
    ''' </summary>
    Private Sub btnWriteDosRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteDosRemote.Click

        Dim ret_value As Integer
        Dim ui8Data() As Byte
        Dim mbSlaveID As Byte
        Dim ui32Output As UInt64
        Dim stationID As UInt32
        Dim strModbusName As String

        If Not UInt32.TryParse(txtStationID.Text, stationID) Then MsgBox("Station ID must be a whole number of 0 or more") : Exit Sub
        If Not Byte.TryParse(txtMbID.Text, mbSlaveID) Then MsgBox("Modbus ID must be a whole number from 0 to 255") : Exit Sub
        strModbusName = txtMbName.Text

        ui8Data = System.Text.Encoding.Default.GetBytes(strModbusName)

        ' The read's return code is ignored; ui32Output starts at its default 0, so if it stays 0
        ' the mask written is 1.
        M2M_RTU.GET_Modbus_DO(stationID, ui8Data, mbSlaveID, ui32Output)
        ' Note use GPRS, we only write once (need spend much time)
        ui32Output = ui32Output + 1

        ret_value = M2M_RTU.WRITE_Modbus_DO(stationID, ui8Data, mbSlaveID, ui32Output)

        If ret_value = 0 Then
            MsgBox("success to write DO as " & ui32Output.ToString & ControlChars.NewLine & "the DO status will change later, because GPRS is slow...")
        Else
            MsgBox("fails to write DO")
        End If

    End Sub

    ''' <summary>
    ''' Clears txtInformation, the box that both the station listing and the WDT button append to.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txtInformation.Text = ""
    End Sub

    ''' <summary>
    ''' Asks the library to reset counter channel 0 of the chosen remote device; no value is read
    ''' first.
    ''' </summary>
    Private Sub btnWriteCounterRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteCounterRemote.Click

        Dim ret_value As Integer
        Dim strModbusName As String
        Dim mbSlaveID As Byte
        Dim ui8Data() As Byte
        Dim stationID As UInt32

        If Not UInt32.TryParse(txtStationID.Text, stationID) Then MsgBox("Station ID must be a whole number of 0 or more") : Exit Sub
        If Not Byte.TryParse(txtMbID.Text, mbSlaveID) Then MsgBox("Modbus ID must be a whole number from 0 to 255") : Exit Sub
        strModbusName = txtMbName.Text

        ui8Data = System.Text.Encoding.Default.GetBytes(strModbusName)

        ret_value = M2M_RTU.WRITE_Modbus_CountZero_Channel(stationID, ui8Data, mbSlaveID, 0)
        ' Note use GPRS, we only write once (need spend much time)

        If ret_value = 0 Then
            ' Reports success as soon as the call returns 0; the actual counter change comes
            ' later.
            MsgBox("success to write Counter_0 as 0" & ControlChars.NewLine & " change later, because GPRS is slow...")
        Else
            MsgBox("fails to write Counter_0")
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Calls Get_RTUWDT with no arguments and appends the returned integer to txtInformation
    ''' between separator lines.
    ''' </summary>
    Private Sub btnWDT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWDT.Click
        Dim ret As Integer
        ret = M2M_RTU.Get_RTUWDT
        txtInformation.AppendText("----" & ControlChars.NewLine)
        txtInformation.AppendText("Soft WDT Value = " & ret.ToString & ControlChars.NewLine)
        txtInformation.AppendText("----" & ControlChars.NewLine)
    End Sub

    Private Sub btnRunRTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunRTU.Click
        ' Passes 0 to RTU_WakeUpAP and ignores any return value.
        M2M_RTU.RTU_WakeUpAP(0)
    End Sub

    Private Sub btnCloseRTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseRTU.Click
        ' Calls RTU_CloseAP with no arguments and nothing is shown afterwards.
        M2M_RTU.RTU_CloseAP()
    End Sub

End Class
