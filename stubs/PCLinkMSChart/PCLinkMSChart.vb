' Stand-in for the outside chart library PCLinkMSChart, which can't be had here: the members that
' Teldalor calls, drawn with ZedGraph. Sys and Dia come in mmHg and Pulse in beats per minute.
Public Enum MPUnitEnum
    mmHg
    kPa
End Enum

Public Enum MPTimeTrendEnum
    TimeTrend
End Enum

Public Class BPRecord
    Public MDateTime As Date
    Public Sys, Dia, Pulse As Single
End Class

''' <summary>What the three charts share.</summary>
Public Class PressureChart
    Inherits UserControl
    Protected ReadOnly Graph As New ZedGraphControl With {.Dock = DockStyle.Fill, .IsShowPointValues = True}
    Private ReadOnly Colors() As Color = {Color.Red, Color.Blue, Color.Green}
    Protected Names() As String
    ''' <summary>The names and target ranges of Sys, Dia and Pulse.</summary>
    Protected Targets(2) As (Lower As Single, Target As Single, Name As String)

    Public Sub New(lang As String)
        Dock = DockStyle.Fill
        Graph.GraphPane.Title.IsVisible = False
        Graph.GraphPane.Y2Axis.IsVisible = True
        Controls.Add(Graph)
    End Sub

    Public Sub setAxisTitle(x As String, y As String, y2 As String)
        Graph.GraphPane.XAxis.Title.Text = x
        Graph.GraphPane.YAxis.Title.Text = y
        Graph.GraphPane.Y2Axis.Title.Text = y2
    End Sub

    ''' <summary>Draws the target bands; returns the factor of Sys and Dia (kPa = mmHg * 0.133322).</summary>
    Protected Function DrawTargets(unit As MPUnitEnum) As Single
        Dim f As Single = If(unit = MPUnitEnum.kPa, 0.133322F, 1)
        For i = 0 To 2
            Dim k = If(i = 2, 1, f)
            Dim band As New BoxObj(0, Targets(i).Target * k, 1, (Targets(i).Target - Targets(i).Lower) * k, Color.Empty, Color.FromArgb(40, Colors(i)))
            band.Location.CoordinateFrame = If(i = 2, CoordType.XChartFractionY2Scale, CoordType.XChartFractionYScale)
            band.ZOrder = ZOrder.E_BehindCurves
            band.Border.IsVisible = False
            band.IsClippedToChartRect = True
            Graph.GraphPane.GraphObjList.Add(band)
            Graph.GraphPane.AddCurve(Targets(i).Name, New PointPairList, Color.FromArgb(60, Colors(i)), SymbolType.Square).Symbol.Fill = New Fill(Color.FromArgb(60, Colors(i)))
        Next
        Return f
    End Function

    ''' <summary>Adds series i (0 Sys, 1 Dia, 2 Pulse); a point's tooltip is its value and unit.</summary>
    Protected Sub AddSeries(name As String, i As Integer, x As IEnumerable(Of Double), y As IEnumerable(Of Single), unitText As String, line As Boolean)
        Dim points As New PointPairList
        For Each p In x.Zip(y, Function(a, b) New PointPair(a, b, b.ToString("0.#") & " " & unitText))
            points.Add(p)
        Next
        With Graph.GraphPane.AddCurve(name, points, Colors(i), SymbolType.Circle)
            .Line.IsVisible = line
            .IsY2Axis = (i = 2)
            .Symbol.Fill = New Fill(Colors(i))
        End With
    End Sub

    Public Sub showChart()
        Graph.AxisChange()
        Graph.Invalidate()
    End Sub
End Class

''' <summary>Sys, Dia and Pulse against the date.</summary>
Public Class PressureLinearTrend
    Inherits PressureChart
    Public Property BPDataList As List(Of BPRecord)
    Public Property BPMaxRecordCountByDate As Integer

    Public Sub New(lang As String)
        MyBase.New(lang)
    End Sub

    Public Sub setLegends(sys As String, dia As String, pulse As String)
        Names = {sys, dia, pulse}
    End Sub

    Public Sub setTargetRange(sysLower As Single, sysTarget As Single, diaLower As Single, diaTarget As Single, pulseLower As Single, pulseTarget As Single, sysName As String, diaName As String, pulseName As String)
        Targets = {(sysLower, sysTarget, sysName), (diaLower, diaTarget, diaName), (pulseLower, pulseTarget, pulseName)}
    End Sub

    ''' <summary>The readings of a date stand side by side, BPMaxRecordCountByDate places to it.</summary>
    Public Sub ExeQuery(dateFrom As Date, dateTo As Date, unit As MPUnitEnum, unitText As String, bpmText As String, showPulse As Boolean)
        Dim f = DrawTargets(unit)
        Dim x = BPDataList.Select(Function(r, i) XDate.DateTimeToXLDate(r.MDateTime.Date) + (i - BPDataList.FindIndex(Function(o) o.MDateTime.Date = r.MDateTime.Date) + 0.5) / BPMaxRecordCountByDate).ToList()
        AddSeries(Names(0), 0, x, BPDataList.Select(Function(r) r.Sys * f), unitText, False)
        AddSeries(Names(1), 1, x, BPDataList.Select(Function(r) r.Dia * f), unitText, False)
        If showPulse Then AddSeries(Names(2), 2, x, BPDataList.Select(Function(r) r.Pulse), bpmText, False)
        With Graph.GraphPane.XAxis
            .Type = AxisType.Date
            .Scale.Format = "yyyy/MM/dd"
            .Scale.Min = XDate.DateTimeToXLDate(dateFrom)
            .Scale.Max = XDate.DateTimeToXLDate(dateTo.Date.AddDays(1))
        End With
    End Sub
End Class

''' <summary>The averages of each hour of the day.</summary>
Public Class PressureLinearTrendByTime
    Inherits PressureChart
    Public Property Para1DataList As List(Of BPRecord)
    Public Property TimeStyle As MPTimeTrendEnum
    ''' <summary>The label of the averages.</summary>
    Public Property setShowAverage As String

    Public Sub New(lang As String)
        MyBase.New(lang)
    End Sub

    Public Sub setSlotName(slotNames() As String)
        Names = slotNames
    End Sub

    Public Sub setHiLoName(hiLoNames() As String)
    End Sub

    Public Sub setPara1TargetRange_Sys(target As Single, lower As Single, name As String)
        Targets(0) = (lower, target, name)
    End Sub

    Public Sub setPara1TargetRange_Dia(target As Single, lower As Single, name As String)
        Targets(1) = (lower, target, name)
    End Sub

    Public Sub setPara1TargetRange_HR(target As Single, lower As Single, name As String)
        Targets(2) = (lower, target, name)
    End Sub

    ''' <summary>Draws the averages of Sys and Dia (bp) and Pulse; each reading too where the flag after it is True.</summary>
    Public Sub ExeQuery(unit As MPUnitEnum, unitText As String, bp As Boolean, bpPoints As Boolean, bpmText As String, pulse As Boolean, pulsePoints As Boolean)
        Dim f = DrawTargets(unit)
        Dim values As Func(Of BPRecord, Single)() = {Function(r) r.Sys * f, Function(r) r.Dia * f, Function(r) r.Pulse}
        Dim slots = Para1DataList.GroupBy(Function(r) Math.Floor(Position(r.MDateTime))).OrderBy(Function(g) g.Key).ToList()
        For i = 0 To 2
            If Not If(i = 2, pulse, bp) Then Continue For
            Dim v = values(i)
            Dim text = If(i = 2, bpmText, unitText)
            AddSeries(Names(i) & " " & setShowAverage, i, slots.Select(Function(g) g.Key + 0.5), slots.Select(Function(g) g.Average(v)), text, True)
            If If(i = 2, pulsePoints, bpPoints) Then AddSeries(Names(i), i, Para1DataList.Select(Function(r) Position(r.MDateTime)), Para1DataList.Select(v), text, False)
        Next
        SetXAxis(Graph.GraphPane.XAxis.Scale)
    End Sub

    ''' <summary>The place of a reading on the X axis: its hour, with the minutes as a fraction.</summary>
    Protected Overridable Function Position(d As Date) As Double
        Return d.TimeOfDay.TotalHours
    End Function

    Protected Overridable Sub SetXAxis(scale As Scale)
        scale.Min = 0
        scale.Max = 24
        scale.MajorStep = 2
    End Sub
End Class

''' <summary>The averages of each weekday, Monday first.</summary>
Public Class PressureLinearTrendByWeek
    Inherits PressureLinearTrendByTime
    ''' <summary>The weekday labels, Monday to Sunday.</summary>
    Public Property setWeekList As List(Of String)

    Public Sub New(lang As String)
        MyBase.New(lang)
    End Sub

    Protected Overrides Function Position(d As Date) As Double
        Return (d.DayOfWeek + 6) Mod 7 + d.TimeOfDay.TotalDays
    End Function

    Protected Overrides Sub SetXAxis(scale As Scale)
        scale.Min = 0
        scale.Max = 7
        scale.MajorStep = 1
        scale.BaseTic = 0.5
        AddHandler Graph.GraphPane.XAxis.ScaleFormatEvent, Function(pane, axis, v, index) setWeekList.ElementAtOrDefault(CInt(Math.Floor(v)))
    End Sub
End Class
