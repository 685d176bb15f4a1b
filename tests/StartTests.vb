Imports System.Reflection

Public Class StartTests

    ' The VB application framework opens Form1 with every control of both designer pieces,
    ' Load makes the COM API ready, and closing saves My.Settings without error.
    <Fact>
    Public Sub StartsAsTheProgramDoesAndClosesCleanly()
        UseData(SampleData())
        Dim shown As Form = Nothing
        Dim missing As String() = Nothing
        Dim uid As String = Nothing
        Dim failure As Exception = Nothing
        ' The entry point call below blocks until shutdown, so checks run from this timer, whose
        ' tick fires on the UI thread once the message loop is running.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                ' Stopping first keeps the checks from running twice.
                timer.Stop()
                Try
                    shown = Application.OpenForms(Application.OpenForms.Count - 1)
                    ' Find searches nested controls, so a name counts as missing when absent or
                    ' found more than once.
                    missing = {"GroupBox1", "GroupBox2", "GroupBox3", "Button_Read", "Button_write", "Button_clear_com",
                               "TextBox_Product_Version", "Label8", "Label7", "Label_serial_num", "Label_UID", "Label_ret",
                               "TextBox_product_type", "TextBox_UID", "Label2", "TextBox_Protocol_vsn", "TextBox_FW_version",
                               "TextBox_boot_version", "TextBox_origin_date", "TextBox_origin_time", "TextBox_mft_date",
                               "TextBox_mft_time"}.Where(Function(n) shown.Controls.Find(n, True).Length <> 1).ToArray()
                    Click(shown, "Button_Read")
                    uid = Box(shown, "TextBox_UID").Text
                    ' Any use of My.Settings hooks its save to the application's shutdown.
                    GetType(Form1).Assembly.GetType("RTU_VB_Net_demo.My.MySettingsProperty").
                        GetProperty("Settings", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
                Catch ex As Exception
                    ' Storing the exception instead of throwing keeps it out of the message loop
                    ' and lets the assertions report it.
                    failure = ex
                Finally
                    ' Closing the form ends the message loop so the entry point returns, even
                    ' after a failure.
                    shown.Close()
                End Try
            End Sub
        timer.Start()

        ' Invoking the real entry point with no arguments starts the program as a launch would.
        GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})

        Assert.Null(failure)
        Assert.IsType(Of Form1)(shown)
        Assert.Empty(missing)
        Assert.Equal("1001", uid)
    End Sub

End Class
