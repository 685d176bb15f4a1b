Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    Friend WithEvents Button_Read As System.Windows.Forms.Button
    Friend WithEvents Button_write As System.Windows.Forms.Button
    Friend WithEvents TextBox_Product_Version As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label_serial_num As System.Windows.Forms.Label
    Friend WithEvents Label_UID As System.Windows.Forms.Label
    Friend WithEvents Label_ret As System.Windows.Forms.Label
    Friend WithEvents TextBox_product_type As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_UID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Protocol_vsn As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_FW_version As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_boot_version As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_origin_date As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_origin_time As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_mft_date As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_mft_time As System.Windows.Forms.TextBox
    Friend WithEvents Button_clear_com As System.Windows.Forms.Button
#End Region

End Class
