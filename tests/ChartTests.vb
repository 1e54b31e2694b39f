''' <summary>The chart screen of MainForm on rows of the database teldalor_test, made by run.sh.</summary>
Public Class ChartTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from these settings, the
    ''' seven rows below and the one Target row.
    ''' </summary>
    Public Sub New()
        My.MySettings.Default("ConnectionString") = "Server=127.0.0.1;Port=3307;User ID=root;Database=teldalor_test"
        ' Unit 32 makes getUnitString return mmHg; UnitOtherThan32DrawsKPa overrides it for that
        ' test only.
        My.MySettings.Default("SBPUnit") = 32
        Query("DELETE FROM MResult")
        Query("DELETE FROM Target")
        ' The last three rows are left out.
        For Each row In {"1 1 0 2026/01/01 08:00 120 80 70", "1 1 1 2026/01/01 20:00 130 85 75", "1 1 0 2026/01/03 12:30 110 70 65",
                         "1 1 0 2026/01/05 23:59 140 90 80", "2 1 0 2026/01/02 12:00 200 99 99", "1 2 0 2026/01/02 12:00 200 99 99", "1 1 3 2026/01/02 12:00 200 99 99"}
            ' Split gives eight strings, bound by Query as @p0 to @p7 in the columns' order.
            Query("INSERT INTO MResult VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", row.Split(" "c))
        Next
        ' Target for type 9 is 135 and lower is 90; type 10 has no row, which
        ' GetTargetReadsTheUsersRowOrKeepsTheValues relies on.
        Query("INSERT INTO Target VALUES (1, 9, 135, 90)")
        loadUserProfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the shared form makes My.Forms create a fresh MainForm on the next access, so
        ' no test sees another's screen.
        MainForm.Default.Dispose()
    End Sub

    Private Shared Function Screen() As BPChartScatter
        MainForm.Default.Show()
        ' The BPChartScatter is the only control MainForm.New adds, so it is Controls(0).
        Return MainForm.Default.Controls(0)
    End Function

    Private Shared Sub Raise(c As Control, name As String)
        ' OnClick, OnMouseEnter and OnMouseLeave take EventArgs and OnMouseDown and OnMouseUp take
        ' MouseEventArgs, so one left-button MouseEventArgs at (0, 0) suits all five.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    ''' <summary>Selects All, then sets the conditions, presses the query button and returns the chart.</summary>
    Private Shared Function Chart(Optional setUp As Action(Of BPDataCondition) = Nothing) As Object
        Dim s = Screen()
        s.BpDataCondition1.CB_DataRange.SelectedValue = 99
        setUp?.Invoke(s.BpDataCondition1)
        Raise(s.PB_OK, "OnClick")
        ' The chart that the query draws is the first control of panel1.
        Return s.Controls("panel1").Controls(0)
    End Function

    Private Shared Function Sys(c As PressureLinearTrend) As Single()
        Return c.BPDataList.Select(Function(r) r.Sys).ToArray()
    End Function

    <Fact>
    Sub StartShowsTheUsersRowsOfTheLastMonth()
        ' Today's row lies inside the default range, which runs from a month before today to
        ' today.
        Query("INSERT INTO MResult VALUES (1, 1, 0, @p0, '09:00', 125, 80, 70)", Today.ToString("yyyy/MM/dd"))
        Dim s = Screen()
        Dim first As Control = s.Controls("panel1").Controls(0)
        Assert.Equal({125.0F}, Sys(first))
        Assert.Equal("Query", s.TT_BPChartScatter.GetToolTip(s.PB_OK))
        Raise(s.PB_OK, "OnClick")
        ' The query replaces the starting chart, disposing it.
        Assert.True(first.IsDisposed)
    End Sub

    <Fact>
    Sub DateRangeTakesTheUsersBPRowsInsideBothEnds()
        Dim c = Chart(Sub(d)
                          d.CB_DataRange.SelectedIndex = 0
                          d.DTP_BGFrom.Value = #1/1/2026#
                          d.DTP_BGTo.Value = #1/3/2026#
                      End Sub)
        Assert.Equal({120.0F, 130, 110}, Sys(c))
        ' 2026/01/01 holds two readings (120 and 130) and 2026/01/03 one, so the largest count on
        ' a date is 2.
        Assert.Equal(2, c.BPMaxRecordCountByDate)
    End Sub

    <Fact>
    Sub AllSpansTheFirstToTheLastDate()
        Dim c = Chart(Sub(d) d.DTP_BGFrom.Value = #1/4/2026#)
        Assert.Equal({120.0F, 130, 110, 140}, Sys(c))
        Dim scale = CType(c.Controls(0), ZedGraphControl).GraphPane.XAxis.Scale
        ' With All selected, the From picker's 1/4 is ignored. The axis runs from the first date,
        ' 1/1, to the day after the last date, 1/5 + 1 = 1/6.
        Assert.Equal({XDate.DateTimeToXLDate(#1/1/2026#), XDate.DateTimeToXLDate(#1/6/2026#)}, {scale.Min, scale.Max})
    End Sub

    <Fact>
    Sub TimeWindowTakesRowsInsideBothTimes()
        Dim c = Chart(Sub(d)
                          d.CB_TimeRange.SelectedIndex = 1
                          d.DateTimePicker1.Value = Today.AddHours(8)
                          d.DateTimePicker2.Value = Today.AddHours(20)
                      End Sub)
        ' Both ends count, so 08:00 and 20:00 stay, and 23:59 falls out.
        Assert.Equal({120.0F, 130, 110}, Sys(c))
    End Sub

    <Fact>
    Sub TimeViewGetsTheRows()
        Dim c = Chart(Sub(d) d.BpChartGroupComboBox1.ComboBox1.SelectedIndex = 1)
        Assert.Equal(4, Assert.IsType(Of PressureLinearTrendByTime)(c).Para1DataList.Count)
    End Sub

    <Fact>
    Sub WeekViewGetsTheRowsMondayFirst()
        Dim week = Assert.IsType(Of PressureLinearTrendByWeek)(Chart(Sub(d) d.BpChartGroupComboBox1.ComboBox1.SelectedIndex = 2))
        Assert.Equal(4, week.Para1DataList.Count)
        Assert.Equal({"Monday", "Sunday"}, {week.setWeekList.First(), week.setWeekList.Last()})
    End Sub

    <Fact>
    Sub UnitOtherThan32DrawsKPa()
        My.MySettings.Default("SBPUnit") = 31
        Dim pane = CType(Chart().Controls(0), ZedGraphControl).GraphPane
        Assert.Equal("Blood pressure (kPa)", pane.YAxis.Title.Text)
        ' 120 mmHg × 0.133322 = 15.99864 kPa, compared to four decimals.
        Assert.Equal(120 * 0.133322, pane.CurveList("SYS").Points(0).Y, 4)
    End Sub

    <Fact>
    Sub FromAfterToIsRefused()
        Assert.False(checkTimeRange(#1/2/2026#, #1/1/2026#))
        ' Equal dates pass; only a From later than To is refused.
        Assert.True(checkTimeRange(#1/1/2026#, #1/1/2026#))
    End Sub

    <Fact>
    Sub QueryButtonImageFollowsTheMouse()
        Dim button = Screen().PB_OK
        For Each [step] In {("OnMouseEnter", My.Resources.Button_OK_Select), ("OnMouseDown", My.Resources.Button_OK_Enter),
                            ("OnMouseUp", My.Resources.Button_OK_Select), ("OnMouseLeave", My.Resources.Button_OK)}
            Raise(button, [step].Item1)
            ' Only the top-left pixel is compared, which is enough to tell the three images apart.
            Assert.Equal([step].Item2.GetPixel(0, 0), CType(button.Image, Bitmap).GetPixel(0, 0))
        Next
    End Sub

    <Fact>
    Sub GetTargetReadsTheUsersRowOrKeepsTheValues()
        Dim target As Single = 1, lower As Single = 2
        getTarget(target, lower, 10)
        Assert.Equal({1.0F, 2}, {target, lower})
        getTarget(target, lower, 9)
        Assert.Equal({135.0F, 90}, {target, lower})
    End Sub
End Class
