' Stand-in for the vendor library M2M_RTU_NET, which cannot be had: the RTU centre and its stations.
' Written from the form's calls alone, with only the members it calls. Every value comes from the
' XML data file (the environment variable M2M_RTU_DATA, else M2M_RTU.xml beside this DLL), read on
' every call and saved on every write; the centre's run state lives in the process.
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Class M2M_RTU

    ' Return codes; 0 is success.
    Friend Const ERR_DATA_FILE As Integer = 1
    Friend Const ERR_STATION_INDEX As Integer = 2
    Friend Const ERR_STATION As Integer = 3
    Friend Const ERR_MODBUS As Integer = 4
    Friend Const ERR_CHANNEL As Integer = 5
    Friend Const ERR_GPS As Integer = 6
    Friend Const ERR_DO_BITS As Integer = 7
    Friend Const ERR_COM_API As Integer = 8
    Friend Const ERR_NO_UNIT As Integer = 9

    Public Structure OPC_Total_Info
        Public uiStationID As UInteger
        Public uiModule As UInteger
        Public bModule_Name() As Byte
        Public uiModbus_Num As UInteger
        Public bModbus_Module_Name() As Byte
        Public bSlave_ID() As Byte
        Public bDI_Num() As Byte
        Public bDO_Num() As Byte
        Public bAI_Num() As Byte
        Public bAO_Num() As Byte
        Public bCounter_Num() As Byte
        Public usEnGPS() As UShort
    End Structure

    ' When the centre was started; Nothing while it does not run.
    Private Shared startedAt As Date?

    Private Shared Function DataPath() As String
        Dim path = Environment.GetEnvironmentVariable("M2M_RTU_DATA")
        If String.IsNullOrEmpty(path) Then
            path = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(M2M_RTU).Assembly.Location), "M2M_RTU.xml")
        End If
        Return path
    End Function

    ''' <summary>The data file, or Nothing where it is missing or unreadable.</summary>
    Friend Shared Function Load() As XDocument
        Try
            Return XDocument.Load(DataPath())
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Friend Shared Sub Save(ByVal doc As XDocument)
        doc.Save(DataPath())
    End Sub

    ' Writes text into a caller's buffer, as much as fits.
    Private Shared Sub Fill(ByVal buffer() As Byte, ByVal text As String)
        Dim bytes = Encoding.Default.GetBytes(text)
        Array.Copy(bytes, buffer, Math.Min(bytes.Length, buffer.Length))
    End Sub

    Private Shared Function FindStation(ByVal doc As XDocument, ByVal stationID As UInteger) As XElement
        Return doc.Root.Elements("station").FirstOrDefault(Function(s) CUInt(s.@id) = stationID)
    End Function

    ' Finds a station's Modbus device by name and slave ID together.
    Private Shared Function Device(ByVal doc As XDocument, ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByRef mb As XElement) As Integer
        If doc Is Nothing Then Return ERR_DATA_FILE
        Dim station = FindStation(doc, stationID)
        If station Is Nothing Then Return ERR_STATION
        Dim wanted = Encoding.Default.GetString(name)
        mb = station.Elements("modbus").FirstOrDefault(Function(m) m.@name = wanted AndAlso CInt(m.@slave) = slave)
        Return If(mb Is Nothing, ERR_MODBUS, 0)
    End Function

    ' One entry a channel: "di" and "do" are bit strings with channel 0 rightmost, the others
    ' space-separated values.
    Private Shared Function Channels(ByVal mb As XElement, ByVal attr As String) As String()
        Dim text = If(mb.Attribute(attr)?.Value, "")
        If attr = "di" OrElse attr = "do" Then Return text.Reverse().Select(Function(c) CStr(c)).ToArray()
        Return text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function SaveChannels(ByVal doc As XDocument, ByVal mb As XElement, ByVal attr As String, ByVal items() As String) As Integer
        mb.SetAttributeValue(attr, If(attr = "di" OrElse attr = "do", String.Concat(items.Reverse()), String.Join(" ", items)))
        Save(doc)
        Return 0
    End Function

    Private Shared Function ReadChannel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal attr As String, ByVal ch As Byte, ByRef value As ULong) As Integer
        Dim mb As XElement = Nothing
        Dim ret = Device(Load(), stationID, name, slave, mb)
        If ret <> 0 Then Return ret
        Dim items = Channels(mb, attr)
        If ch >= items.Length Then Return ERR_CHANNEL
        value = CULng(items(ch))
        Return 0
    End Function

    Private Shared Function WriteChannel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal attr As String, ByVal ch As Byte, ByVal value As String) As Integer
        Dim doc = Load()
        Dim mb As XElement = Nothing
        Dim ret = Device(doc, stationID, name, slave, mb)
        If ret <> 0 Then Return ret
        Dim items = Channels(mb, attr)
        If ch >= items.Length Then Return ERR_CHANNEL
        items(ch) = value
        Return SaveChannels(doc, mb, attr, items)
    End Function

    ' All bits of "di" or "do" as one number, channel 0 the lowest bit.
    Private Shared Function ReadBits(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal attr As String, ByRef value As ULong) As Integer
        Dim mb As XElement = Nothing
        Dim ret = Device(Load(), stationID, name, slave, mb)
        If ret <> 0 Then Return ret
        Dim items = Channels(mb, attr)
        value = 0
        For ch = 0 To items.Length - 1
            If items(ch) <> "0" Then value = value Or (1UL << ch)
        Next
        Return 0
    End Function

    Public Shared Function GetDllVersion() As Integer
        Dim v = GetType(M2M_RTU).Assembly.GetName().Version
        Return (v.Major << 8) Or v.Minor
    End Function

    Public Shared Function GetDllDate(ByVal buffer() As Byte) As Integer
        Fill(buffer, File.GetLastWriteTime(GetType(M2M_RTU).Assembly.Location).ToString("yyyy/MM/dd", CultureInfo.InvariantCulture))
        Return 0
    End Function

    Public Shared Function GET_Total_Station_NUM(ByRef n As Integer) As Integer
        Dim doc = Load()
        If doc Is Nothing Then Return ERR_DATA_FILE
        n = doc.Root.Elements("station").Count()
        Return 0
    End Function

    Public Shared Function GET_StationID_Total_Info(ByVal index As Integer, ByRef info As OPC_Total_Info) As Integer
        Dim doc = Load()
        If doc Is Nothing Then Return ERR_DATA_FILE
        Dim stations = doc.Root.Elements("station").ToArray()
        If index < 0 OrElse index >= stations.Length Then Return ERR_STATION_INDEX
        Dim station = stations(index)
        Dim devices = station.Elements("modbus").ToArray()
        Dim n = devices.Length

        info.uiStationID = CUInt(station.@id)
        info.uiModule = CUInt(station.@module)
        info.bModule_Name = Encoding.Unicode.GetBytes(If(station.@name, ""))
        info.uiModbus_Num = CUInt(n)
        info.bModbus_Module_Name = New Byte(n * 24 - 1) {}
        info.bSlave_ID = New Byte(n - 1) {}
        info.bDI_Num = New Byte(n - 1) {}
        info.bDO_Num = New Byte(n - 1) {}
        info.bAI_Num = New Byte(n - 1) {}
        info.bAO_Num = New Byte(n - 1) {}
        info.bCounter_Num = New Byte(n - 1) {}
        info.usEnGPS = New UShort(n - 1) {}
        For i = 0 To n - 1
            Dim mb = devices(i)
            Dim nameBytes = Encoding.Default.GetBytes(mb.@name)
            Array.Copy(nameBytes, 0, info.bModbus_Module_Name, i * 24, Math.Min(24, nameBytes.Length))
            info.bSlave_ID(i) = CByte(mb.@slave)
            info.bDI_Num(i) = CByte(Channels(mb, "di").Length)
            info.bDO_Num(i) = CByte(Channels(mb, "do").Length)
            info.bAI_Num(i) = CByte(Channels(mb, "ai").Length)
            info.bAO_Num(i) = CByte(Channels(mb, "ao").Length)
            info.bCounter_Num(i) = CByte(Channels(mb, "counter").Length)
            info.usEnGPS(i) = If(String.IsNullOrEmpty(mb.@gps), 0US, 1US)
        Next
        Return 0
    End Function

    Public Shared Function GET_DateTime(ByVal stationID As UInteger, ByRef minute As Integer, ByRef month As Integer, ByRef day As Integer, ByRef year As Integer, ByRef hour As Integer, ByRef second As Integer) As Integer
        Dim doc = Load()
        If doc Is Nothing Then Return ERR_DATA_FILE
        Dim station = FindStation(doc, stationID)
        If station Is Nothing Then Return ERR_STATION
        Dim t = Date.ParseExact(station.@updated, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        minute = t.Minute : month = t.Month : day = t.Day : year = t.Year : hour = t.Hour : second = t.Second
        Return 0
    End Function

    Public Shared Function GET_Modbus_DI_Channel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal ch As Byte, ByRef value As ULong) As Integer
        Return ReadChannel(stationID, name, slave, "di", ch, value)
    End Function

    Public Shared Function GET_Modbus_DI(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByRef value As ULong) As Integer
        Return ReadBits(stationID, name, slave, "di", value)
    End Function

    Public Shared Function GET_Modbus_DO_Channel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal ch As Byte, ByRef value As ULong) As Integer
        Return ReadChannel(stationID, name, slave, "do", ch, value)
    End Function

    Public Shared Function GET_Modbus_DO(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByRef value As ULong) As Integer
        Return ReadBits(stationID, name, slave, "do", value)
    End Function

    Public Shared Function GET_Modbus_Counter_Channel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal ch As Byte, ByRef value As ULong) As Integer
        Return ReadChannel(stationID, name, slave, "counter", ch, value)
    End Function

    ' The temperature and sleep flags are accepted and ignored.
    Public Shared Function GET_Modbus_AI_Channel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal ch As Byte, ByVal useTemperature As Byte, ByVal needSleep As Byte, ByRef value As ULong) As Integer
        Return ReadChannel(stationID, name, slave, "ai", ch, value)
    End Function

    Public Shared Function GET_Modbus_AO_Channel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal ch As Byte, ByVal useTemperature As Byte, ByVal needSleep As Byte, ByRef value As ULong) As Integer
        Return ReadChannel(stationID, name, slave, "ao", ch, value)
    End Function

    Public Shared Function GET_Modbus_GPS(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal buffer() As Byte) As Integer
        Dim mb As XElement = Nothing
        Dim ret = Device(Load(), stationID, name, slave, mb)
        If ret <> 0 Then Return ret
        If String.IsNullOrEmpty(mb.@gps) Then Return ERR_GPS
        Fill(buffer, mb.@gps)
        Return 0
    End Function

    ' 0 clears the channel, anything else sets it.
    Public Shared Function WRITE_Modbus_DO_Channel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal ch As Byte, ByVal value As ULong) As Integer
        Return WriteChannel(stationID, name, slave, "do", ch, If(value = 0, "0", "1"))
    End Function

    Public Shared Function WRITE_Modbus_DO(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal value As ULong) As Integer
        Dim doc = Load()
        Dim mb As XElement = Nothing
        Dim ret = Device(doc, stationID, name, slave, mb)
        If ret <> 0 Then Return ret
        Dim items = Channels(mb, "do")
        If (value >> items.Length) <> 0 Then Return ERR_DO_BITS
        For ch = 0 To items.Length - 1
            items(ch) = CStr((value >> ch) And 1UL)
        Next
        Return SaveChannels(doc, mb, "do", items)
    End Function

    Public Shared Function WRITE_Modbus_AO_Channel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal ch As Byte, ByVal value As ULong) As Integer
        Return WriteChannel(stationID, name, slave, "ao", ch, CStr(value))
    End Function

    Public Shared Function WRITE_Modbus_CountZero_Channel(ByVal stationID As UInteger, ByVal name() As Byte, ByVal slave As Byte, ByVal ch As Byte) As Integer
        Return WriteChannel(stationID, name, slave, "counter", ch, "0")
    End Function

    ' The argument is accepted and ignored; a centre that runs already keeps its start time.
    Public Shared Function RTU_WakeUpAP(ByVal mode As Integer) As Integer
        If startedAt Is Nothing Then startedAt = Date.Now
        Return 0
    End Function

    Public Shared Function RTU_CloseAP() As Integer
        startedAt = Nothing
        Return 0
    End Function

    ' Whole seconds since the centre was started while it runs, else -1.
    Public Shared Function Get_RTUWDT() As Integer
        If startedAt Is Nothing Then Return -1
        Return CInt(Math.Floor((Date.Now - startedAt.Value).TotalSeconds))
    End Function

End Class
