<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_start = New System.Windows.Forms.Button
        Me.txtStationN = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.btnRead = New System.Windows.Forms.Button
        Me.txtIOData = New System.Windows.Forms.TextBox
        Me.btnWriteDo = New System.Windows.Forms.Button
        Me.btnWriteAO = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtVersion = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnCloseRTU = New System.Windows.Forms.Button
        Me.btnRunRTU = New System.Windows.Forms.Button
        Me.btnWDT = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtStationID = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnWriteCounterRemote = New System.Windows.Forms.Button
        Me.btnWriteDosRemote = New System.Windows.Forms.Button
        Me.txtMbName = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtMbID = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnReadRemote = New System.Windows.Forms.Button
        Me.txtRemoteIOData = New System.Windows.Forms.TextBox
        Me.btnWriteAoRemote = New System.Windows.Forms.Button
        Me.btnWriteDoRemote = New System.Windows.Forms.Button
        Me.Button_Read = New System.Windows.Forms.Button
        Me.Button_write = New System.Windows.Forms.Button
        Me.Button_clear_com = New System.Windows.Forms.Button
        Me.Label_UID = New System.Windows.Forms.Label
        Me.TextBox_UID = New System.Windows.Forms.TextBox
        Me.Label_serial_num = New System.Windows.Forms.Label
        Me.TextBox_product_type = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox_Product_Version = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox_origin_date = New System.Windows.Forms.TextBox
        Me.TextBox_origin_time = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox_mft_date = New System.Windows.Forms.TextBox
        Me.TextBox_mft_time = New System.Windows.Forms.TextBox
        Me.Label_ret = New System.Windows.Forms.Label
        Me.TextBox_Protocol_vsn = New System.Windows.Forms.TextBox
        Me.TextBox_FW_version = New System.Windows.Forms.TextBox
        Me.TextBox_boot_version = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_start
        '
        Me.btn_start.Location = New System.Drawing.Point(18, 21)
        Me.btn_start.Name = "btn_start"
        Me.btn_start.Size = New System.Drawing.Size(117, 37)
        Me.btn_start.TabIndex = 0
        Me.btn_start.Text = "(1)Get Information"
        Me.btn_start.UseVisualStyleBackColor = True
        '
        'txtStationN
        '
        Me.txtStationN.Location = New System.Drawing.Point(255, 30)
        Me.txtStationN.Name = "txtStationN"
        Me.txtStationN.ReadOnly = True
        Me.txtStationN.Size = New System.Drawing.Size(42, 22)
        Me.txtStationN.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(141, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Total Station Number:"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(18, 64)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(117, 22)
        Me.txtStatus.TabIndex = 3
        '
        'txtInformation
        '
        Me.txtInformation.Location = New System.Drawing.Point(18, 135)
        Me.txtInformation.Multiline = True
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInformation.Size = New System.Drawing.Size(321, 425)
        Me.txtInformation.TabIndex = 4
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(15, 21)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(91, 38)
        Me.btnRead.TabIndex = 6
        Me.btnRead.Text = "(2)ReadData"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'txtIOData
        '
        Me.txtIOData.Location = New System.Drawing.Point(15, 92)
        Me.txtIOData.Multiline = True
        Me.txtIOData.Name = "txtIOData"
        Me.txtIOData.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtIOData.Size = New System.Drawing.Size(385, 132)
        Me.txtIOData.TabIndex = 7
        '
        'btnWriteDo
        '
        Me.btnWriteDo.Location = New System.Drawing.Point(216, 21)
        Me.btnWriteDo.Name = "btnWriteDo"
        Me.btnWriteDo.Size = New System.Drawing.Size(89, 37)
        Me.btnWriteDo.TabIndex = 8
        Me.btnWriteDo.Text = "Write DO ch0 (invert)"
        Me.btnWriteDo.UseVisualStyleBackColor = True
        '
        'btnWriteAO
        '
        Me.btnWriteAO.Location = New System.Drawing.Point(311, 22)
        Me.btnWriteAO.Name = "btnWriteAO"
        Me.btnWriteAO.Size = New System.Drawing.Size(89, 37)
        Me.btnWriteAO.TabIndex = 9
        Me.btnWriteAO.Text = "Write AO ch0 (0 or 1)"
        Me.btnWriteAO.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(141, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "API Version:"
        '
        'txtVersion
        '
        Me.txtVersion.Location = New System.Drawing.Point(212, 64)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.Size = New System.Drawing.Size(127, 22)
        Me.txtVersion.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnCloseRTU)
        Me.GroupBox1.Controls.Add(Me.btnRunRTU)
        Me.GroupBox1.Controls.Add(Me.btnWDT)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.btn_start)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtStationN)
        Me.GroupBox1.Controls.Add(Me.txtVersion)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtStatus)
        Me.GroupBox1.Controls.Add(Me.txtInformation)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(349, 566)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "(1) Initial / get basic Information"
        '
        'btnCloseRTU
        '
        Me.btnCloseRTU.Location = New System.Drawing.Point(254, 92)
        Me.btnCloseRTU.Name = "btnCloseRTU"
        Me.btnCloseRTU.Size = New System.Drawing.Size(84, 37)
        Me.btnCloseRTU.TabIndex = 21
        Me.btnCloseRTU.Text = "Close RTU"
        Me.btnCloseRTU.UseVisualStyleBackColor = True
        '
        'btnRunRTU
        '
        Me.btnRunRTU.Location = New System.Drawing.Point(164, 92)
        Me.btnRunRTU.Name = "btnRunRTU"
        Me.btnRunRTU.Size = New System.Drawing.Size(84, 37)
        Me.btnRunRTU.TabIndex = 20
        Me.btnRunRTU.Text = "Run RTU"
        Me.btnRunRTU.UseVisualStyleBackColor = True
        '
        'btnWDT
        '
        Me.btnWDT.Location = New System.Drawing.Point(18, 92)
        Me.btnWDT.Name = "btnWDT"
        Me.btnWDT.Size = New System.Drawing.Size(117, 37)
        Me.btnWDT.TabIndex = 19
        Me.btnWDT.Text = "Read RTU Soft WDT"
        Me.btnWDT.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(308, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 32)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "clr"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtStationID)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.btnRead)
        Me.GroupBox2.Controls.Add(Me.txtIOData)
        Me.GroupBox2.Controls.Add(Me.btnWriteAO)
        Me.GroupBox2.Controls.Add(Me.btnWriteDo)
        Me.GroupBox2.Location = New System.Drawing.Point(367, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(417, 237)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "(2) Local IO"
        '
        'txtStationID
        '
        Me.txtStationID.Location = New System.Drawing.Point(106, 63)
        Me.txtStationID.Name = "txtStationID"
        Me.txtStationID.Size = New System.Drawing.Size(42, 22)
        Me.txtStationID.TabIndex = 12
        Me.txtStationID.Text = "2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 12)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Station ID="
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnWriteCounterRemote)
        Me.GroupBox3.Controls.Add(Me.btnWriteDosRemote)
        Me.GroupBox3.Controls.Add(Me.txtMbName)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtMbID)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.btnReadRemote)
        Me.GroupBox3.Controls.Add(Me.txtRemoteIOData)
        Me.GroupBox3.Controls.Add(Me.btnWriteAoRemote)
        Me.GroupBox3.Controls.Add(Me.btnWriteDoRemote)
        Me.GroupBox3.Location = New System.Drawing.Point(367, 255)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(417, 323)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "(3) Remote IO (Modbus device)"
        '
        'btnWriteCounterRemote
        '
        Me.btnWriteCounterRemote.Location = New System.Drawing.Point(281, 53)
        Me.btnWriteCounterRemote.Name = "btnWriteCounterRemote"
        Me.btnWriteCounterRemote.Size = New System.Drawing.Size(119, 32)
        Me.btnWriteCounterRemote.TabIndex = 21
        Me.btnWriteCounterRemote.Text = "Write Counter as 0"
        Me.btnWriteCounterRemote.UseVisualStyleBackColor = True
        '
        'btnWriteDosRemote
        '
        Me.btnWriteDosRemote.Location = New System.Drawing.Point(283, 21)
        Me.btnWriteDosRemote.Name = "btnWriteDosRemote"
        Me.btnWriteDosRemote.Size = New System.Drawing.Size(119, 26)
        Me.btnWriteDosRemote.TabIndex = 20
        Me.btnWriteDosRemote.Text = "Write DOs (add 1)"
        Me.btnWriteDosRemote.UseVisualStyleBackColor = True
        '
        'txtMbName
        '
        Me.txtMbName.Location = New System.Drawing.Point(258, 101)
        Me.txtMbName.Name = "txtMbName"
        Me.txtMbName.Size = New System.Drawing.Size(90, 22)
        Me.txtMbName.TabIndex = 12
        Me.txtMbName.Text = "MB_33"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(173, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 12)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Modbus Name="
        '
        'txtMbID
        '
        Me.txtMbID.Location = New System.Drawing.Point(103, 101)
        Me.txtMbID.Name = "txtMbID"
        Me.txtMbID.Size = New System.Drawing.Size(42, 22)
        Me.txtMbID.TabIndex = 10
        Me.txtMbID.Text = "33"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(33, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Modbus ID="
        '
        'btnReadRemote
        '
        Me.btnReadRemote.Location = New System.Drawing.Point(15, 21)
        Me.btnReadRemote.Name = "btnReadRemote"
        Me.btnReadRemote.Size = New System.Drawing.Size(91, 38)
        Me.btnReadRemote.TabIndex = 6
        Me.btnReadRemote.Text = "(3)ReadData"
        Me.btnReadRemote.UseVisualStyleBackColor = True
        '
        'txtRemoteIOData
        '
        Me.txtRemoteIOData.Location = New System.Drawing.Point(15, 129)
        Me.txtRemoteIOData.Multiline = True
        Me.txtRemoteIOData.Name = "txtRemoteIOData"
        Me.txtRemoteIOData.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRemoteIOData.Size = New System.Drawing.Size(385, 188)
        Me.txtRemoteIOData.TabIndex = 7
        '
        'btnWriteAoRemote
        '
        Me.btnWriteAoRemote.Location = New System.Drawing.Point(132, 53)
        Me.btnWriteAoRemote.Name = "btnWriteAoRemote"
        Me.btnWriteAoRemote.Size = New System.Drawing.Size(136, 32)
        Me.btnWriteAoRemote.TabIndex = 9
        Me.btnWriteAoRemote.Text = "Write AO ch0 (add 1)"
        Me.btnWriteAoRemote.UseVisualStyleBackColor = True
        '
        'btnWriteDoRemote
        '
        Me.btnWriteDoRemote.Location = New System.Drawing.Point(132, 21)
        Me.btnWriteDoRemote.Name = "btnWriteDoRemote"
        Me.btnWriteDoRemote.Size = New System.Drawing.Size(136, 26)
        Me.btnWriteDoRemote.TabIndex = 8
        Me.btnWriteDoRemote.Text = "Write DO ch0 (invert)"
        Me.btnWriteDoRemote.UseVisualStyleBackColor = True
        '
        'Button_Read
        '
        Me.Button_Read.Location = New System.Drawing.Point(796, 21)
        Me.Button_Read.Name = "Button_Read"
        Me.Button_Read.Size = New System.Drawing.Size(80, 37)
        Me.Button_Read.TabIndex = 22
        Me.Button_Read.Text = "Read COM 1"
        Me.Button_Read.UseVisualStyleBackColor = True
        '
        'Button_write
        '
        Me.Button_write.Location = New System.Drawing.Point(882, 21)
        Me.Button_write.Name = "Button_write"
        Me.Button_write.Size = New System.Drawing.Size(100, 37)
        Me.Button_write.TabIndex = 23
        Me.Button_write.Text = "Write Product Version"
        Me.Button_write.UseVisualStyleBackColor = True
        '
        'Button_clear_com
        '
        Me.Button_clear_com.Location = New System.Drawing.Point(988, 21)
        Me.Button_clear_com.Name = "Button_clear_com"
        Me.Button_clear_com.Size = New System.Drawing.Size(60, 37)
        Me.Button_clear_com.TabIndex = 24
        Me.Button_clear_com.Text = "clr"
        Me.Button_clear_com.UseVisualStyleBackColor = True
        '
        'Label_UID
        '
        Me.Label_UID.AutoSize = True
        Me.Label_UID.Location = New System.Drawing.Point(796, 73)
        Me.Label_UID.Name = "Label_UID"
        Me.Label_UID.TabIndex = 25
        Me.Label_UID.Text = "UID:"
        '
        'TextBox_UID
        '
        Me.TextBox_UID.Location = New System.Drawing.Point(910, 70)
        Me.TextBox_UID.Name = "TextBox_UID"
        Me.TextBox_UID.Size = New System.Drawing.Size(138, 22)
        Me.TextBox_UID.TabIndex = 26
        '
        'Label_serial_num
        '
        Me.Label_serial_num.AutoSize = True
        Me.Label_serial_num.Location = New System.Drawing.Point(796, 101)
        Me.Label_serial_num.Name = "Label_serial_num"
        Me.Label_serial_num.TabIndex = 27
        Me.Label_serial_num.Text = "Product type:"
        '
        'TextBox_product_type
        '
        Me.TextBox_product_type.Location = New System.Drawing.Point(910, 98)
        Me.TextBox_product_type.Name = "TextBox_product_type"
        Me.TextBox_product_type.Size = New System.Drawing.Size(138, 22)
        Me.TextBox_product_type.TabIndex = 28
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(796, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Product version:"
        '
        'TextBox_Product_Version
        '
        Me.TextBox_Product_Version.Location = New System.Drawing.Point(910, 126)
        Me.TextBox_Product_Version.Name = "TextBox_Product_Version"
        Me.TextBox_Product_Version.Size = New System.Drawing.Size(138, 22)
        Me.TextBox_Product_Version.TabIndex = 30
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(796, 157)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Origin date / time:"
        '
        'TextBox_origin_date
        '
        Me.TextBox_origin_date.Location = New System.Drawing.Point(910, 154)
        Me.TextBox_origin_date.Name = "TextBox_origin_date"
        Me.TextBox_origin_date.Size = New System.Drawing.Size(80, 22)
        Me.TextBox_origin_date.TabIndex = 32
        '
        'TextBox_origin_time
        '
        Me.TextBox_origin_time.Location = New System.Drawing.Point(996, 154)
        Me.TextBox_origin_time.Name = "TextBox_origin_time"
        Me.TextBox_origin_time.Size = New System.Drawing.Size(52, 22)
        Me.TextBox_origin_time.TabIndex = 33
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(796, 185)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Mfg date / time:"
        '
        'TextBox_mft_date
        '
        Me.TextBox_mft_date.Location = New System.Drawing.Point(910, 182)
        Me.TextBox_mft_date.Name = "TextBox_mft_date"
        Me.TextBox_mft_date.Size = New System.Drawing.Size(80, 22)
        Me.TextBox_mft_date.TabIndex = 35
        '
        'TextBox_mft_time
        '
        Me.TextBox_mft_time.Location = New System.Drawing.Point(996, 182)
        Me.TextBox_mft_time.Name = "TextBox_mft_time"
        Me.TextBox_mft_time.Size = New System.Drawing.Size(52, 22)
        Me.TextBox_mft_time.TabIndex = 36
        '
        'Label_ret
        '
        Me.Label_ret.AutoSize = True
        Me.Label_ret.Location = New System.Drawing.Point(796, 213)
        Me.Label_ret.Name = "Label_ret"
        Me.Label_ret.TabIndex = 37
        Me.Label_ret.Text = "Protocol / FW / Boot:"
        '
        'TextBox_Protocol_vsn
        '
        Me.TextBox_Protocol_vsn.Location = New System.Drawing.Point(910, 210)
        Me.TextBox_Protocol_vsn.Name = "TextBox_Protocol_vsn"
        Me.TextBox_Protocol_vsn.Size = New System.Drawing.Size(42, 22)
        Me.TextBox_Protocol_vsn.TabIndex = 38
        '
        'TextBox_FW_version
        '
        Me.TextBox_FW_version.Location = New System.Drawing.Point(958, 210)
        Me.TextBox_FW_version.Name = "TextBox_FW_version"
        Me.TextBox_FW_version.Size = New System.Drawing.Size(42, 22)
        Me.TextBox_FW_version.TabIndex = 39
        '
        'TextBox_boot_version
        '
        Me.TextBox_boot_version.Location = New System.Drawing.Point(1006, 210)
        Me.TextBox_boot_version.Name = "TextBox_boot_version"
        Me.TextBox_boot_version.Size = New System.Drawing.Size(42, 22)
        Me.TextBox_boot_version.TabIndex = 40
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1060, 590)
        Me.Controls.Add(Me.Button_Read)
        Me.Controls.Add(Me.Button_write)
        Me.Controls.Add(Me.Button_clear_com)
        Me.Controls.Add(Me.Label_UID)
        Me.Controls.Add(Me.TextBox_UID)
        Me.Controls.Add(Me.Label_serial_num)
        Me.Controls.Add(Me.TextBox_product_type)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_Product_Version)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox_origin_date)
        Me.Controls.Add(Me.TextBox_origin_time)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox_mft_date)
        Me.Controls.Add(Me.TextBox_mft_time)
        Me.Controls.Add(Me.Label_ret)
        Me.Controls.Add(Me.TextBox_Protocol_vsn)
        Me.Controls.Add(Me.TextBox_FW_version)
        Me.Controls.Add(Me.TextBox_boot_version)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Form1"
        Me.Text = "RTU API demo (VB.Net) 2013/11/01"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_start As System.Windows.Forms.Button
    Friend WithEvents txtStationN As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents txtIOData As System.Windows.Forms.TextBox
    Friend WithEvents btnWriteDo As System.Windows.Forms.Button
    Friend WithEvents btnWriteAO As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnReadRemote As System.Windows.Forms.Button
    Friend WithEvents txtRemoteIOData As System.Windows.Forms.TextBox
    Friend WithEvents btnWriteAoRemote As System.Windows.Forms.Button
    Friend WithEvents btnWriteDoRemote As System.Windows.Forms.Button
    Friend WithEvents txtMbName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMbID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtStationID As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnWriteDosRemote As System.Windows.Forms.Button
    Friend WithEvents btnWriteCounterRemote As System.Windows.Forms.Button
    Friend WithEvents btnCloseRTU As System.Windows.Forms.Button
    Friend WithEvents btnRunRTU As System.Windows.Forms.Button
    Friend WithEvents btnWDT As System.Windows.Forms.Button

End Class
