' Group (3): a Modbus device named by the Modbus ID and Modbus Name boxes.
Public Class RemoteIoTests

    <Fact>
    Public Sub ReadDataShowsTheModbusDevice()
        UseData(SampleData())
        Dim form = ShowForm()
        Click(form, "btnReadRemote")

        ' MB_33's di "10" reversed puts 0 on channel 0, and ReadBits gives 2, binary 10. Its do
        ' "01" gives ch0 1 and a value of 1. The counter "12 3" and ai "4095 1" give 12 and 4095
        ' on channel 0, and 4095 × 20 / 4095 matches the 20.000 mA shown.
        Assert.Equal("----------" & vbLf & "---7/12/15 2026:6:8" & vbLf & "Station ID:2, mbSlave ID:33, Modbus Name=MB_33" & vbLf &
                     "DI ch0=0" & vbLf & "DIs=10" & vbLf & "DO ch0=1" & vbLf & "DOs=1" & vbLf & "Counter ch0=12" & vbLf &
                     "AI ch0 Hex=4095" & vbLf & "  Hex --> mA :20.000 mA" & vbLf & "AO ch0=5" & vbLf & "----------" & vbLf,
                     Box(form, "txtRemoteIOData").Text.Replace(vbCrLf, vbLf))
        form.Close()
    End Sub

    <Fact>
    Public Sub ReadDataOfUnknownDeviceOrMissingChannelPrintsErrorCodes()
        UseData(SampleData())
        Dim form = ShowForm()
        ' No device of station 2 has slave 34, and Device matches name and slave together, so
        ' every read returns ERR_MODBUS, which is 4.
        Box(form, "txtMbID").Text = "34"
        Click(form, "btnReadRemote")
        Assert.Contains("DI ch0=0, Error=4", Box(form, "txtRemoteIOData").Text)
        Assert.Contains("AO ch0=0, Error=4", Box(form, "txtRemoteIOData").Text)

        ' MB_40 of station 5 has DO channels but no DI, AI, AO or counter.
        Box(form, "txtStationID").Text = "5"
        Box(form, "txtMbID").Text = "40"
        Box(form, "txtMbName").Text = "MB_40"
        ' The box is emptied so the assertions below see only the second read's output.
        Box(form, "txtRemoteIOData").Text = ""
        Click(form, "btnReadRemote")
        Dim text = Box(form, "txtRemoteIOData").Text
        ' MB_40's di, ai, ao and counter are empty, so Channels gives no entries and channel 0
        ' fails with ERR_CHANNEL, which is 5. Its do "000" reads channel 0 as 0 without error.
        Assert.Contains("DI ch0=0, Error=5", text)
        Assert.Contains("DO ch0=0" & vbCrLf, text)
        Assert.Contains("DOs=0" & vbCrLf, text)
        Assert.Contains("AO ch0=0, Error=5", text)
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteDoInvertsChannel0()
        Dim path = UseData(SampleData())
        Dim form = ShowForm()

        ' do "01" has 1 on channel 0; it is inverted to 0 and saved as "00".
        Assert.Contains("success to write DO as 0", ClickForMessage(form, "btnWriteDoRemote"))
        Assert.Equal("00", Saved(path, "MB_33", "do"))
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteDosAddsOneToTheBinaryNumber()
        Dim path = UseData(SampleData())
        Dim form = ShowForm()

        ' do "01" is 1, and adding 1 gives 2. That fits two channels because 2 >> 2 is 0, and
        ' WRITE_Modbus_DO saves bit 0 rightmost, giving "10".
        Assert.Contains("success to write DO as 2", ClickForMessage(form, "btnWriteDosRemote"))
        Assert.Equal("10", Saved(path, "MB_33", "do"))
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteDosPastTheChannelCountIsRefused()
        Dim data = SampleData()
        ' The second modbus element of the first station is MB_33, and setting its do to "11"
        ' gives it the value 3.
        data.<station>.First().<modbus>(1).@do = "11"
        Dim path = UseData(data)
        Dim form = ShowForm()

        ' 3 + 1 = 4 and 4 >> 2 = 1, so WRITE_Modbus_DO returns ERR_DO_BITS before saving, and the
        ' file keeps "11".
        Assert.Contains("fails to write DO", ClickForMessage(form, "btnWriteDosRemote"))
        Assert.Equal("11", Saved(path, "MB_33", "do"))
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteAoAddsOne()
        Dim path = UseData(SampleData())
        Dim form = ShowForm()

        ' ao "5" plus one is 6, which WriteChannel writes to channel 0.
        Assert.Contains("success to write AO_0 as 6", ClickForMessage(form, "btnWriteAoRemote"))
        Assert.Equal("6", Saved(path, "MB_33", "ao"))
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteCounterSetsChannel0To0()
        Dim path = UseData(SampleData())
        Dim form = ShowForm()

        Assert.Contains("success to write Counter_0 as 0", ClickForMessage(form, "btnWriteCounterRemote"))
        ' WriteChannel replaces only entry 0 of "12 3", and SaveChannels joins the entries again
        ' with spaces.
        Assert.Equal("0 3", Saved(path, "MB_33", "counter"))
        form.Close()
    End Sub

End Class
