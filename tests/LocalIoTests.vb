' Group (2): the station's own I/O ("Local IO", slave 255).
Public Class LocalIoTests

    <Fact>
    Public Sub ReadDataShowsTheLocalIo()
        UseData(SampleData())
        Dim form = ShowForm()
        Click(form, "btnRead")

        ' ReadBits turns di "0101" into 5 and do "0011" into 3, shown as 101 and 11 in binary, and
        ' channel 0 is the rightmost digit. The second line gives the parts of the updated stamp
        ' in GET_DateTime's out-parameter order: minute, month, day, then year, hour, second,
        ' unpadded. The 10.002 mA figure agrees with 2048 × 20 / 4095 = 10.0024.
        Assert.Equal("----------" & vbLf & "---7/12/15 2026:6:8" & vbLf & "Station ID:2, mbSlave ID:255, Modbus Name=Local IO" & vbLf &
                     "DI ch0=1" & vbLf & "DIs=101" & vbLf & "DO ch0=1" & vbLf & "DOs=11" & vbLf & "Counter ch0=7" & vbLf &
                     "AI ch0 Hex=2048" & vbLf & "  Hex --> mA :10.002 mA" & vbLf & "AO ch0=0" & vbLf &
                     "GPS :" & vbLf & "$GPRMC,060000,A" & vbLf & "----------" & vbLf,
                     Box(form, "txtIOData").Text.Replace(vbCrLf, vbLf))
        form.Close()
    End Sub

    <Fact>
    Public Sub ReadDataOfMissingStationPrintsErrorCodes()
        UseData(SampleData())
        Dim form = ShowForm()
        ' No station has id 9, so FindStation gives Nothing and each read returns ERR_STATION,
        ' which is 3, with its value printed as 0.
        Box(form, "txtStationID").Text = "9"
        Click(form, "btnRead")

        Dim text = Box(form, "txtIOData").Text
        Assert.Contains("DI ch0=0, Error=3", text)
        Assert.Contains("DOs=0 ,Error = 3", text)
        Assert.Contains("AI ch0 Hex=0, Error=3", text)
        Assert.Contains("GPS :Error = 3", text)
        form.Close()
    End Sub

    <Fact>
    Public Sub EmptyOrNonNumericIdsAreReportedNotThrown()
        UseData(SampleData())
        Dim form = ShowForm()
        Box(form, "txtStationID").Text = ""
        Assert.Contains("Station ID must be a whole number", ClickForMessage(form, "btnRead"))

        Box(form, "txtStationID").Text = "2"
        Box(form, "txtMbID").Text = "x"
        Assert.Contains("Modbus ID must be a whole number", ClickForMessage(form, "btnReadRemote"))
        ' The unparsable Modbus ID is reported before any read, so the remote box gets no text.
        Assert.Equal("", Box(form, "txtRemoteIOData").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteDoInvertsChannel0()
        Dim path = UseData(SampleData())
        Dim form = ShowForm()
        Click(form, "btnWriteDo")

        ' Channel 0 is the rightmost digit of "0011", which is 1. The write flips it to 0 and
        ' leaves the other digits as they were.
        Assert.Equal("0010", Saved(path, "Local IO", "do"))
        Click(form, "btnRead")
        Assert.Contains("DO ch0=0", Box(form, "txtIOData").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteAoTogglesBetween0And1()
        Dim path = UseData(SampleData())
        Dim form = ShowForm()
        Click(form, "btnWriteAO")
        ' ao starts at "0", and each click flips channel 0 between 0 and 1, so a second click
        ' restores the first value.
        Assert.Equal("1", Saved(path, "Local IO", "ao"))
        Click(form, "btnWriteAO")
        Assert.Equal("0", Saved(path, "Local IO", "ao"))
        form.Close()
    End Sub

End Class
