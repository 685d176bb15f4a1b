' The unit on COM 1: its factory information and product version.
Public Class ComTests

    ''' <summary>
    ''' The boxes are listed in the order RTU_read_info fills the structure, so the expected values
    ''' below follow the com element's attributes from uid to bootloader_vsn.
    ''' </summary>
    Private Shared ReadOnly InfoBoxes As String() = {"TextBox_UID", "TextBox_product_type", "TextBox_Product_Version",
        "TextBox_origin_date", "TextBox_origin_time", "TextBox_mft_date", "TextBox_mft_time",
        "TextBox_Protocol_vsn", "TextBox_FW_version", "TextBox_boot_version"}

    <Fact>
    Public Sub ReadShowsTheUnitsFactoryInformation()
        UseData(SampleData())
        Dim form = ShowForm()
        Click(form, "Button_Read")

        Assert.Equal({"1001", "3", "2", "20131101", "600", "20131105", "720", "4", "17", "3"},
                     InfoBoxes.Select(Function(n) Box(form, n).Text).ToArray())
        form.Close()
    End Sub

    <Fact>
    Public Sub ReadWithNoUnitOnCom1ShowsTheErrorAndNoData()
        Dim data = SampleData()
        ' With the only com element on port 2, FindUnit finds nothing for port 1 and returns
        ' ERR_NO_UNIT, which is 9. The read handler then exits before it fills any box.
        data.<com>.@port = "2"
        UseData(data)
        Dim form = ShowForm()

        ' ClickForMessage closes the message box from a timer and returns all of its string fields
        ' joined with bars, so the text is matched with Contains.
        Assert.Contains("fails to read COM 1, Error: 9", ClickForMessage(form, "Button_Read"))
        Assert.All(InfoBoxes, Sub(n) Assert.Equal("", Box(form, n).Text))
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteSetsTheProductVersionAndRefusesNonNumbers()
        Dim path = UseData(SampleData())
        Dim form = ShowForm()
        Box(form, "TextBox_Product_Version").Text = "7"
        Click(form, "Button_write")
        ' RTU_write_info saves the data file on every write, so the file is read back here rather
        ' than the form.
        Assert.Equal("7", XElement.Load(path).<com>.@product_vsn)

        Box(form, "TextBox_Product_Version").Text = "x"
        ' TryParse fails on "x" and the handler returns before RTU_write_info, so the file still
        ' holds 7.
        Assert.Contains("Product version must be a whole number", ClickForMessage(form, "Button_write"))
        Assert.Equal("7", XElement.Load(path).<com>.@product_vsn)
        form.Close()
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheInfoBoxes()
        UseData(SampleData())
        Dim form = ShowForm()
        Click(form, "Button_Read")
        Click(form, "Button_clear_com")

        Assert.All(InfoBoxes, Sub(n) Assert.Equal("", Box(form, n).Text))
        form.Close()
    End Sub

End Class
