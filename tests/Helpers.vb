Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Steps the tests share: each test writes its own data file for the M2M_RTU_NET stand-in and
''' drives Form1 as the program builds it, through its real buttons and boxes.
''' </summary>
Public Module Helpers

    ''' <summary>Two stations with several Modbus devices, and a unit on COM 1.</summary>
    Public Function SampleData() As XElement
        Return <m2m>
                   <station id="2" module="1" name="GT-1" updated="2026-12-15 06:07:08">
                       <modbus name="Local IO" slave="255" di="0101" do="0011" ai="2048" ao="0" counter="7" gps="$GPRMC,060000,A"/>
                       <modbus name="MB_33" slave="33" di="10" do="01" ai="4095 1" ao="5" counter="12 3" gps=""/>
                   </station>
                   <station id="5" module="2" name="GT-2" updated="2026-12-14 18:30:05">
                       <modbus name="Local IO" slave="255" di="1" do="1" ai="0" ao="1" counter="0" gps=""/>
                       <modbus name="MB_40" slave="40" di="" do="000" ai="" ao="" counter="" gps=""/>
                   </station>
                   <com port="1" uid="1001" product_type="3" product_vsn="2" origin_date="20131101" origin_time="600" mfg_date="20131105" mfg_time="720" m2m_prt_vsn="4" firmware_vsn="17" bootloader_vsn="3"/>
               </m2m>
    End Function

    ''' <summary>Writes the data file and points the stand-in at it; returns its path.</summary>
    Public Function UseData(ByVal data As XElement) As String
        Dim path = IO.Path.GetTempFileName()
        data.Save(path)
        Environment.SetEnvironmentVariable("M2M_RTU_DATA", path)
        Return path
    End Function

    ''' <summary>The attribute of the Modbus device of station 2 with that name, as saved.</summary>
    Public Function Saved(ByVal path As String, ByVal device As String, ByVal attr As String) As String
        Return XElement.Load(path).<station>.First().<modbus>.Single(Function(m) m.@name = device).Attribute(attr).Value
    End Function

    Public Function ShowForm() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    Public Function Box(ByVal form As Form, ByVal name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    Public Sub Click(ByVal form As Form, ByVal name As String)
        CType(Box(form, name), Button).PerformClick()
    End Sub

    ''' <summary>Clicks a button that shows a message box, closes the box and returns its text.</summary>
    Public Function ClickForMessage(ByVal form As Form, ByVal name As String) As String
        Dim text As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each shown In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                    text = String.Join("|", shown.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).
                        Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(shown))))
                    shown.Close()
                Next
            End Sub
        timer.Start()
        Try
            Click(form, name)
        Finally
            timer.Dispose()
        End Try
        Return text
    End Function

End Module
