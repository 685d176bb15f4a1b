' Stand-in for the COM-port part of the vendor library M2M_RTU_NET, which cannot be had: a unit on
' a serial port. Written from Form1.ComInfo.vb's calls alone; each unit is a "com" element of the
' stand-in's data file (see M2M_RTU.vb), and a write is saved to that file.
Namespace M2MRTU_API

    Public Structure M2M_RTU_info_data_structure
        Public UID As Integer
        Public product_type As Integer
        Public product_vsn As Integer
        Public Origin_Date As Integer
        Public Origin_Time As Integer
        Public Mfg_Date As Integer
        Public Mfg_Time As Integer
        Public M2M_prt_vsn As Integer
        Public Firmware_vsn As Integer
        Public Bootloader_vsn As Integer
    End Structure

    Public Class M2MRTUAPI

        Private Shared ready As Boolean

        Public Shared Function RTU_com_initialise_API() As Integer
            ready = True
            Return 0
        End Function

        ' The unit on that port, once the API is ready.
        Private Shared Function FindUnit(ByVal port As Integer, ByRef doc As XDocument, ByRef unit As XElement) As Integer
            If Not ready Then Return M2M_RTU.ERR_COM_API
            doc = M2M_RTU.Load()
            If doc Is Nothing Then Return M2M_RTU.ERR_DATA_FILE
            unit = doc.Root.Elements("com").FirstOrDefault(Function(c) CInt(c.@port) = port)
            Return If(unit Is Nothing, M2M_RTU.ERR_NO_UNIT, 0)
        End Function

        Public Shared Function RTU_read_info(ByVal port As Integer, ByRef info As M2M_RTU_info_data_structure) As Integer
            Dim doc As XDocument = Nothing
            Dim unit As XElement = Nothing
            Dim ret = FindUnit(port, doc, unit)
            If ret <> 0 Then Return ret
            info.UID = CInt(unit.@uid)
            info.product_type = CInt(unit.@product_type)
            info.product_vsn = CInt(unit.@product_vsn)
            info.Origin_Date = CInt(unit.@origin_date)
            info.Origin_Time = CInt(unit.@origin_time)
            info.Mfg_Date = CInt(unit.@mfg_date)
            info.Mfg_Time = CInt(unit.@mfg_time)
            info.M2M_prt_vsn = CInt(unit.@m2m_prt_vsn)
            info.Firmware_vsn = CInt(unit.@firmware_vsn)
            info.Bootloader_vsn = CInt(unit.@bootloader_vsn)
            Return 0
        End Function

        Public Shared Function RTU_write_info(ByVal port As Integer, ByVal product_vsn As Integer) As Integer
            Dim doc As XDocument = Nothing
            Dim unit As XElement = Nothing
            Dim ret = FindUnit(port, doc, unit)
            If ret <> 0 Then Return ret
            unit.@product_vsn = CStr(product_vsn)
            M2M_RTU.Save(doc)
            Return 0
        End Function

    End Class

End Namespace
