' Reads and writes one RTU device's identity and version data over COM port 1 and shows it in the
' form's text boxes. Load initialises the RTU API and sets up tooltips; because Load runs before
' any button can be clicked, the API is ready before Read or Write call it. Read copies every info
' field into its own box. Write sends only the product version typed in its box, the same box Read
' fills. Clear empties the boxes without talking to the device.
Imports M2M_RTU_NET.M2MRTU_API

Partial Public Class Form1


#Region "Tootips"
  Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Initialised once here, before either button handler can reach the device.
    M2MRTUAPI.RTU_com_initialise_API()

    Dim ToolTip1 As New ToolTip()
    ' Delays are in milliseconds, so AutoPopDelay of 100000 keeps a tip visible for about 100
    ' seconds.
    ToolTip1.InitialDelay = 15
    ToolTip1.ReshowDelay = 40
    ToolTip1.AutoPopDelay = 100000
    'Set up the ToolTip text for the Object.
    ToolTip1.SetToolTip(Button_Read, "Retrieves all device info according to com port number. NOTE:to get a response the device must be running and connected.")
    ToolTip1.SetToolTip(Button_write, "Set product version, to write the data to the device. NOTE:to get a response the device must be running and connected.")
    ToolTip1.SetToolTip(Label_UID, "Value of Unique device ID, set in factory and can not be changed.")
    ToolTip1.SetToolTip(Label_serial_num, "Value of Serial number, set in factory and can not be changed.")
    ToolTip1.SetToolTip(TextBox_UID, "Value of Unique device ID, set in factory and can not be changed.")
    ToolTip1.SetToolTip(TextBox_product_type, "Value of Product type, set in factory eg smart meter, Fleetline app, RTU hub and can not be changed.")
    ToolTip1.SetToolTip(TextBox_Product_Version, "Write, to set the product version to a factory build.")
    ToolTip1.SetToolTip(TextBox_origin_date, "date of origin build.")
    ToolTip1.SetToolTip(TextBox_origin_time, "time in minutes after midnight, progress setting time in files.")
    ToolTip1.SetToolTip(TextBox_mft_date, "")
    ToolTip1.SetToolTip(TextBox_mft_time, "")
    ToolTip1.SetToolTip(TextBox_Protocol_vsn, "Version of the M2M Protocol installed,GSM protocol version.")
    ToolTip1.SetToolTip(TextBox_FW_version, "Firmware version, version of apps that run on device.")
    ToolTip1.SetToolTip(TextBox_boot_version, "Bootloader version, version of apps that start the devices.")

  End Sub
#End Region

  Private Sub Button_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Read.Click
    ' Read and Write both use this fixed port number.
    Dim COM_num As Integer = 1
    Dim retval As Integer
    Dim RTU_Info_Data As M2M_RTU_info_data_structure

    retval = M2MRTUAPI.RTU_read_info(COM_num, RTU_Info_Data)
    ' Any nonzero return is reported as an error code, and the text boxes keep whatever they
    ' showed before.
    If retval <> 0 Then
      MsgBox("fails to read COM " & COM_num.ToString & ", Error: " & retval.ToString)
      Exit Sub
    End If

    ' After a successful read, pressing Write sends the shown product version back unchanged
    ' unless the user edits that box.
    TextBox_UID.Text = CStr(RTU_Info_Data.UID)
    TextBox_product_type.Text = CStr(RTU_Info_Data.product_type)
    TextBox_Product_Version.Text = CStr(RTU_Info_Data.product_vsn)
    TextBox_origin_date.Text = CStr(RTU_Info_Data.Origin_Date)
    TextBox_origin_time.Text = CStr(RTU_Info_Data.Origin_Time)
    TextBox_mft_date.Text = CStr(RTU_Info_Data.Mfg_Date)
    TextBox_mft_time.Text = CStr(RTU_Info_Data.Mfg_Time)
    TextBox_Protocol_vsn.Text = CStr(RTU_Info_Data.M2M_prt_vsn)
    TextBox_FW_version.Text = CStr(RTU_Info_Data.Firmware_vsn)
    TextBox_boot_version.Text = CStr(RTU_Info_Data.Bootloader_vsn)
  End Sub

  Private Sub Button_write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_write.Click

    Dim COM_num As Integer = 1
    Dim retval As Integer
    Dim product_vsn As Integer

    ' For example, "12" gives 12, while "1.5" or "abc" fails the parse.
    If Not Integer.TryParse(TextBox_Product_Version.Text, product_vsn) Then
      ' Empty, non-numeric or out-of-range text is refused, and nothing is written to the device.
      MsgBox("Product version must be a whole number")
      Exit Sub
    End If

    ' Only the product version goes to the device, and the other fields are display only.
    retval = M2MRTUAPI.RTU_write_info(COM_num, product_vsn)
    ' A successful write shows no message.
    If retval <> 0 Then
      MsgBox("fails to write product version, Error: " & retval.ToString)
    End If

  End Sub


  ''' <summary>
  ''' Only the display is reset; the device keeps its stored values.
  ''' </summary>
  Private Sub Button_clear_com_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_clear_com.Click
    TextBox_UID.Text = ""
    TextBox_product_type.Text = ""
    TextBox_Product_Version.Text = ""
    TextBox_origin_date.Text = ""
    TextBox_origin_time.Text = ""
    TextBox_mft_date.Text = ""
    TextBox_mft_time.Text = ""
    TextBox_Protocol_vsn.Text = ""
    TextBox_FW_version.Text = ""
    TextBox_boot_version.Text = ""
  End Sub

End Class
