' Builds a blood pressure and pulse chart for the current user from the stored measurement records
' and shows it in panel1. ApplyChart reads the date, time and chart-type choices from
' BpDataCondition1 and turns them into a WHERE clause for findData_MResult. It passes the rows
' through R2CC.setSource2BP and draws one of three chart controls (by day, by time of day or by
' weekday). ApplyChart runs once when the form loads and again each time the OK picture button is
' clicked. The remaining handlers only swap that button's image and set its tooltip.
Imports System.Globalization

Public Class BPChartScatter
    ''' <summary>
    ''' One instance serves every query: each ApplyChart call hands it the new DataTable through
    ''' setSource2BP, and the returned stBPchart feeds the chart.
    ''' </summary>
    Private R2CC As New Record2CarolChart
    ''' <summary>
    ''' The values are compared with the SelectedIndex of the chart group combo box, so their order
    ''' must match the order of that box's items.
    ''' </summary>
    Enum ChartTypeEnum As Byte
        Day = 0
        Time = 1
        Week = 2
    End Enum
    ''' <summary>
    ''' Read once in the constructor from dr_Now_UserProfile.
    ''' </summary>
    Private UserName As String = ""
    Public Sub New()

        '此為設計工具所需的呼叫。
        InitializeComponent()
        ' 在 Initialize 呼叫之後加入任何初始設定。
        UserName = dr_Now_UserProfile("UserName").ToString()

    End Sub
    ''' <summary>
    ''' The condition control's combo boxes get their data before the first ApplyChart, because
    ''' ApplyChart reads their SelectedValue and SelectedIndex.
    ''' </summary>
    Private Sub BPChartScatter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BpDataCondition1.addComboBoxData()
        ApplyChart()
        setToolTip()
    End Sub


    ''' <summary>
    ''' Filters, loads and charts the data in a fixed order. It checks the date range, builds the
    ''' query, fixes the date span, reads the three target ranges, converts the rows, replaces the
    ''' old chart and builds the new one.
    ''' </summary>
    Private Sub ApplyChart()

        Dim TimeDateFrom As Date = BpDataCondition1.DTP_BGFrom.Value.Date
        Dim TimeDateTo As Date = BpDataCondition1.DTP_BGTo.Value.Date
        ' If checkTimeRange rejects the range, only a message is shown and the old chart stays,
        ' since the wait cursor has not been set yet.
        If (checkTimeRange(TimeDateFrom, TimeDateTo) = False) Then
            MessageBox.Show(MainForm.Default.rm.GetString("DateRangeWrong"), MainForm.APP_Title)
            Exit Sub
        End If
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim DateFrom As DateTime = BpDataCondition1.DTP_BGFrom.Value.Date

        Dim DateTo As DateTime = BpDataCondition1.DTP_BGTo.Value.Date

        ' All six bounds start at 0 and are handed to getTarget below before the chart uses them
        ' as target ranges.
        Dim SBPTagetRange As Single = 0
        Dim SBPLower As Single = 0
        Dim DBPTagetRange As Single = 0
        Dim DBPLower As Single = 0
        Dim PulseTagetRange As Single = 0

        Dim PulseLower As Single = 0
        Dim TimeTimeFrom As DateTime = BpDataCondition1.DateTimePicker1.Value
        Dim TimeTimeTo As DateTime = BpDataCondition1.DateTimePicker2.Value

        ' Every query is limited to the current profile's UserNo and to PParasType 1. Each later
        ' filter is appended with a leading " and ".
        Dim Sqlsentece As String = " where UserNo = " & dr_Now_UserProfile("UserNo").ToString & " and PParasType = " & 1

        If (Convert.ToInt16(BpDataCondition1.CB_DataRange.SelectedValue) <> 99) Then
            ' Fixing the en-US culture makes "/" the date separator in the string whatever the
            ' user's regional settings are, so every query uses the same text form of MDate.
            Sqlsentece = Sqlsentece + " and MDate >= '" & DateFrom.ToString("yyyy/MM/dd", CultureInfo.CreateSpecificCulture("en-US")) & "' and MDate <= '" & DateTo.ToString("yyyy/MM/dd", CultureInfo.CreateSpecificCulture("en-US")) & "'"
        End If

        ' Index 0 of the time range box adds no time filter. Otherwise MTime is compared as text.
        ' The zero-padded 24-hour "HH:mm" form sorts like the clock: "09:30" is less than "14:00",
        ' while an unpadded "9:30" would compare greater.
        If (BpDataCondition1.CB_TimeRange.SelectedIndex <> 0) Then
            Sqlsentece = Sqlsentece + " and MTime >= '" & TimeTimeFrom.ToString("HH:mm") & "' and MTime <= '" & TimeTimeTo.ToString("HH:mm") & "'"

        End If
        ' Rows whose PMeterSlotType is 3 are always left out, whatever the other choices.
        Sqlsentece = Sqlsentece + " and PMeterSlotType != " & 3

        ' Sorting by date and then time is what lets the block below read the span from the first
        ' and last rows.
        Sqlsentece = Sqlsentece + " Order by MDate Asc,MTime Asc"

        Dim ChartDataTable As DataTable = findData_MResult(Sqlsentece)
        ' With selection 99 no date filter was applied, so the span for the daily chart is taken
        ' from the first and last returned rows. That only gives the earliest and latest dates
        ' because of the Order by clause above.
        If (Convert.ToInt16(BpDataCondition1.CB_DataRange.SelectedValue) = 99) Then
            If (ChartDataTable.Rows.Count > 0) Then
                DateFrom = Convert.ToDateTime(ChartDataTable.Rows(0).Item("Mdate").ToString())
                DateTo = Convert.ToDateTime(ChartDataTable.Rows(ChartDataTable.Rows.Count - 1).Item("Mdate").ToString())
            Else
                ' With no rows and no date filter, the daily chart falls back to the month ending
                ' now.
                DateFrom = Now.AddMonths(-1)
                DateTo = Now
            End If
        End If


        ' Keys 9, 10 and 11 give the systolic, diastolic and pulse targets, matching the order in
        ' which the three are passed to each chart.
        getTarget(SBPTagetRange, SBPLower, 9)
        getTarget(DBPTagetRange, DBPLower, 10)
        getTarget(PulseTagetRange, PulseLower, 11)

        ' The one conversion is shared by all three chart types; the day chart also uses its
        ' per-day maximum count.
        Dim mstBPchart As stBPchart = R2CC.setSource2BP(ChartDataTable)
        ' The old chart is disposed only after the data and targets are loaded. Each query then
        ' adds a newly built chart control.
        Dim oldCharts As Control() = panel1.Controls.Cast(Of Control)().ToArray()
        panel1.Controls.Clear()
        For Each oldChart As Control In oldCharts
            oldChart.Dispose()
        Next
        ' An index that matches no enum value leaves panel1 empty.
        Select Case (BpDataCondition1.BpChartGroupComboBox1.ComboBox1.SelectedIndex)

            Case ChartTypeEnum.Day

                ' Only the daily chart receives DateFrom and DateTo, so only it uses the span
                ' worked out above.
                Dim BP_Line As PCLinkMSChart.PressureLinearTrend = New PCLinkMSChart.PressureLinearTrend(MainForm.APPLang)
                BP_Line.Location = New System.Drawing.Point(3, 3)
                BP_Line.BPDataList = mstBPchart.retList
                BP_Line.BPMaxRecordCountByDate = mstBPchart.i1DayMaxCount
                BP_Line.setLegends(MainForm.Default.rm.GetString("DataGridView_Sys"), MainForm.Default.rm.GetString("DataGridView_Dia"), MainForm.Default.rm.GetString("Pulse"))
                BP_Line.setAxisTitle(MainForm.Default.rm.GetString("Date"), MainForm.Default.rm.GetString("BP") + " (" + getUnitString(My.Settings.SBPUnit) + ")", MainForm.Default.rm.GetString("UserProfile_Heartrate") + " (" + MainForm.Default.rm.GetString("BPM") + ")")
                BP_Line.setTargetRange(SBPLower, SBPTagetRange, DBPLower, DBPTagetRange, PulseLower, PulseTagetRange, MainForm.Default.rm.GetString("DataGridView_Sys") + " " + MainForm.Default.rm.GetString("TargetRange"), MainForm.Default.rm.GetString("DataGridView_Dia") + " " + MainForm.Default.rm.GetString("TargetRange"), MainForm.Default.rm.GetString("Pulse") + " " + MainForm.Default.rm.GetString("TargetRange"))

                ' A unit setting of 32 draws in mmHg; any other value draws in kPa. The same unit
                ' label text is shown either way.
                If (My.Settings.SBPUnit = 32) Then
                    BP_Line.ExeQuery(DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.mmHg, getUnitString(My.Settings.SBPUnit), MainForm.Default.rm.GetString("BPM"), True)
                Else

                    BP_Line.ExeQuery(DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.kPa, getUnitString(My.Settings.SBPUnit), MainForm.Default.rm.GetString("BPM"), True)
                End If

                BP_Line.showChart()
                panel1.Controls.Add(BP_Line)
            Case ChartTypeEnum.Time

                ' This chart gets no date span. Its X-axis title is the text of the chosen chart
                ' group item, and TimeStyle is set to TimeTrend.
                Dim BP_Line As PCLinkMSChart.PressureLinearTrendByTime = New PCLinkMSChart.PressureLinearTrendByTime(MainForm.APPLang)
                BP_Line.Location = New System.Drawing.Point(3, 3)
                BP_Line.Para1DataList = mstBPchart.retList

                BP_Line.setSlotName(New String(2) {MainForm.Default.rm.GetString("DataGridView_Sys"), MainForm.Default.rm.GetString("DataGridView_Dia"), MainForm.Default.rm.GetString("Pulse")})
                BP_Line.setHiLoName(New String(1) {MainForm.Default.rm.GetString("Meter_display_low"), MainForm.Default.rm.GetString("Meter_display_Hi")})
                BP_Line.setAxisTitle(BpDataCondition1.BpChartGroupComboBox1.ComboBox1.Text, MainForm.Default.rm.GetString("BP") + " (" + getUnitString(My.Settings.SBPUnit) + ")", MainForm.Default.rm.GetString("UserProfile_Heartrate") + " (" + MainForm.Default.rm.GetString("BPM") + ")")
                BP_Line.TimeStyle = PCLinkMSChart.MPTimeTrendEnum.TimeTrend
                BP_Line.setShowAverage = MainForm.Default.rm.GetString("RAVG")
                BP_Line.setPara1TargetRange_Sys(SBPTagetRange, SBPLower, MainForm.Default.rm.GetString("DataGridView_Sys") + " " + MainForm.Default.rm.GetString("TargetRange"))
                BP_Line.setPara1TargetRange_Dia(DBPTagetRange, DBPLower, MainForm.Default.rm.GetString("DataGridView_Dia") + " " + MainForm.Default.rm.GetString("TargetRange"))
                BP_Line.setPara1TargetRange_HR(PulseTagetRange, PulseLower, MainForm.Default.rm.GetString("Pulse") + " " + MainForm.Default.rm.GetString("TargetRange"))
                If (My.Settings.SBPUnit = 32) Then
                    ' The 4th and 7th flags are True here and False in the weekday chart, which
                    ' otherwise passes the same arguments.
                    BP_Line.ExeQuery(PCLinkMSChart.MPUnitEnum.mmHg, getUnitString(My.Settings.SBPUnit), True, True, MainForm.Default.rm.GetString("BPM"), True, True)
                Else
                    BP_Line.ExeQuery(PCLinkMSChart.MPUnitEnum.kPa, getUnitString(My.Settings.SBPUnit), True, True, MainForm.Default.rm.GetString("BPM"), True, True)
                End If

                BP_Line.showChart()
                panel1.Controls.Add(BP_Line)
            Case ChartTypeEnum.Week

                ' The list begins at WeekDay_2 and ends with WeekDay_1. The chart takes the
                ' weekday names in the order they appear in this list.
                Dim weeklist As List(Of String) = New List(Of String)
                weeklist.Add(MainForm.Default.rm.GetString("WeekDay_2"))
                weeklist.Add(MainForm.Default.rm.GetString("WeekDay_3"))
                weeklist.Add(MainForm.Default.rm.GetString("WeekDay_4"))
                weeklist.Add(MainForm.Default.rm.GetString("WeekDay_5"))
                weeklist.Add(MainForm.Default.rm.GetString("WeekDay_6"))
                weeklist.Add(MainForm.Default.rm.GetString("WeekDay_7"))
                weeklist.Add(MainForm.Default.rm.GetString("WeekDay_1"))

                Dim BP_Line As PCLinkMSChart.PressureLinearTrendByWeek = New PCLinkMSChart.PressureLinearTrendByWeek(MainForm.APPLang)
                ' Assigned before the data and labels are set on the new control.
                BP_Line.setWeekList = weeklist
                BP_Line.Location = New System.Drawing.Point(3, 3)

                BP_Line.Para1DataList = mstBPchart.retList

                BP_Line.setSlotName(New String(2) {MainForm.Default.rm.GetString("DataGridView_Sys"), MainForm.Default.rm.GetString("DataGridView_Dia"), MainForm.Default.rm.GetString("Pulse")})
                BP_Line.setHiLoName(New String(1) {MainForm.Default.rm.GetString("Meter_display_low"), MainForm.Default.rm.GetString("Meter_display_Hi")})
                BP_Line.setAxisTitle(BpDataCondition1.BpChartGroupComboBox1.ComboBox1.Text, MainForm.Default.rm.GetString("BP") + " (" + getUnitString(My.Settings.SBPUnit) + ")", MainForm.Default.rm.GetString("UserProfile_Heartrate") + " (" + MainForm.Default.rm.GetString("BPM") + ")")
                BP_Line.setShowAverage = MainForm.Default.rm.GetString("RAVG")
                BP_Line.setPara1TargetRange_Sys(SBPTagetRange, SBPLower, MainForm.Default.rm.GetString("DataGridView_Sys") + " " + MainForm.Default.rm.GetString("TargetRange"))
                BP_Line.setPara1TargetRange_Dia(DBPTagetRange, DBPLower, MainForm.Default.rm.GetString("DataGridView_Dia") + " " + MainForm.Default.rm.GetString("TargetRange"))
                BP_Line.setPara1TargetRange_HR(PulseTagetRange, PulseLower, MainForm.Default.rm.GetString("Pulse") + " " + MainForm.Default.rm.GetString("TargetRange"))

                If (My.Settings.SBPUnit = 32) Then
                    BP_Line.ExeQuery(PCLinkMSChart.MPUnitEnum.mmHg, getUnitString(My.Settings.SBPUnit), True, False, MainForm.Default.rm.GetString("BPM"), True, False)
                Else
                    BP_Line.ExeQuery(PCLinkMSChart.MPUnitEnum.kPa, getUnitString(My.Settings.SBPUnit), True, False, MainForm.Default.rm.GetString("BPM"), True, False)
                End If

                BP_Line.showChart()
                panel1.Controls.Add(BP_Line)
        End Select
        ' Reached only after a chart case has run, so the wait cursor set above stays until the
        ' new chart is in panel1.
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub setToolTip()
        ' The tooltip text comes from the same resource manager as the chart labels.
        TT_BPChartScatter.SetToolTip(PB_OK, MainForm.Default.rm.GetString("Button_Query"))
    End Sub

    Private Sub PB_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_OK.Click
        ' Focus goes to a label before the query and back to the button afterwards, so any
        ' condition control being edited loses focus before its value is read.
        BpDataCondition1.Label4.Focus()
        ApplyChart()
        PB_OK.Focus()
    End Sub

    Private Sub PB_OK_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_OK.MouseEnter
        ' Hovering shows the "Select" image; MouseUp returns to it while the pointer is still over
        ' the button.
        PB_OK.Image = My.Resources.Button_OK_Select
    End Sub

    Private Sub PB_OK_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_OK.MouseDown
        ' The "Enter" image is shown only while the mouse button is held down.
        PB_OK.Image = My.Resources.Button_OK_Enter
    End Sub

    Private Sub PB_OK_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_OK.MouseUp
        PB_OK.Image = My.Resources.Button_OK_Select
    End Sub

    Private Sub PB_OK_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PB_OK.MouseLeave
        ' The plain image returns only when the pointer leaves, not on MouseUp.
        PB_OK.Image = My.Resources.Button_OK
    End Sub
End Class
