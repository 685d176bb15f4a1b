Imports System.Text.RegularExpressions
Imports System.Threading

' Group (1): the RTU centre, its stations and its soft watchdog.
Public Class CentreTests

    <Fact>
    Public Sub GetInformationListsStationsAndTheirDevices()
        ' Station 2 of SampleData holds Local IO and MB_33, and station 5 holds Local IO and
        ' MB_40. Each count below is the number of entries Channels makes of a device's attribute.
        ' For example, MB_33's ai "4095 1" gives AI x2 and its di "10" gives DI x2.
        UseData(SampleData())
        Dim form = ShowForm()
        Click(form, "btn_start")

        ' GetDllVersion packs major and minor into one integer. GetDllDate writes the DLL file's
        ' last write time, which differs from build to build, so only the date's yyyy/MM/dd shape
        ' is checked.
        Assert.Matches("^V1\.00 \d{4}/\d{2}/\d{2}$", Box(form, "txtVersion").Text)
        Assert.Equal("2", Box(form, "txtStationN").Text)
        Assert.Equal("Initial Success", Box(form, "txtStatus").Text)
        Dim info = Box(form, "txtInformation").Text.Replace(vbCrLf, vbLf)
        Assert.Contains("Station ID = 2" & vbLf & "  device type = 1" & vbLf & "  Module Name = GT-1" & vbLf & "  Modbus Number = 2", info)
        Assert.Contains(vbTab & "Name = MB_33" & vbLf & vbTab & "sID = 33" & vbLf & vbTab & "DI x2" & vbLf & vbTab & "DO x2" & vbLf &
                        vbTab & "AI x2" & vbLf & vbTab & "AO x1" & vbLf & vbTab & "Count x2" & vbLf & vbTab & "enGPS = 0", info)
        ' Only station 2's Local IO has exactly one counter and a non-empty gps attribute, so this
        ' pair can only come from that device.
        Assert.Contains(vbTab & "Count x1" & vbLf & vbTab & "enGPS = 1", info)
        Assert.Contains("Station ID = 5" & vbLf & "  device type = 2" & vbLf & "  Module Name = GT-2", info)
        Assert.Contains(vbTab & "Name = MB_40" & vbLf & vbTab & "sID = 40" & vbLf & vbTab & "DI x0" & vbLf & vbTab & "DO x3", info)
        form.Close()
    End Sub

    <Fact>
    Public Sub GetInformationWithoutReadableDataFileFails()
        ' No file exists at this path, so Load catches the failure and returns Nothing. Calls that
        ' need the file then return ERR_DATA_FILE, which is 1.
        Environment.SetEnvironmentVariable("M2M_RTU_DATA", IO.Path.Combine(IO.Path.GetTempPath(), "no-such-m2m-data.xml"))
        Dim form = ShowForm()
        Click(form, "btn_start")

        Assert.Equal("Initial Fails, Error: 1", Box(form, "txtStatus").Text)
        Assert.DoesNotContain("Station ID", Box(form, "txtInformation").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ClrEmptiesTheInformation()
        UseData(SampleData())
        Dim form = ShowForm()
        Click(form, "btn_start")
        Click(form, "Button1")

        Assert.Equal("", Box(form, "txtInformation").Text)
        form.Close()
    End Sub

    ' Once the centre runs, its soft watchdog counts whole seconds.
    <Fact>
    Public Sub RunRtuStartsTheSoftWatchdog()
        ' No data file is written here because Get_RTUWDT reads only the shared start time.
        Dim form = ShowForm()
        Click(form, "btnRunRTU")
        ' Sleeping past one second makes the floored count at least 1. startedAt is Shared, and a
        ' centre that already runs keeps its first start time, so the upper bound leaves room for
        ' a centre left running by an earlier test.
        Thread.Sleep(1100)
        Click(form, "btnWDT")

        Dim value = CInt(Regex.Match(Box(form, "txtInformation").Text, "Soft WDT Value = (-?\d+)").Groups(1).Value)
        Assert.InRange(value, 1, 60)
        form.Close()
    End Sub

    <Fact>
    Public Sub CloseRtuStopsTheSoftWatchdog()
        Dim form = ShowForm()
        Click(form, "btnRunRTU")
        ' RTU_CloseAP resets the start time to Nothing, which Get_RTUWDT reports as -1.
        Click(form, "btnCloseRTU")
        Click(form, "btnWDT")

        Assert.Contains("Soft WDT Value = -1", Box(form, "txtInformation").Text)
        form.Close()
    End Sub

End Class
