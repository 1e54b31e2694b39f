''' <summary>The query conditions of the chart screen: date range, time window and chart type.</summary>
Public Class BPDataCondition
    Enum DataConditionType
        Chart
    End Enum
    Public Property ConditionType As DataConditionType

    Public Sub New()
        InitializeComponent()
        DTP_BGTo.Value = Today
        DTP_BGFrom.Value = Today.AddMonths(-1)
        DateTimePicker1.Value = Today
        DateTimePicker2.Value = Today.AddMinutes(23 * 60 + 59)
    End Sub

    ''' <summary>Fills the three boxes and selects their first entries. The data range 99 is All.</summary>
    Public Sub addComboBoxData()
        Dim rm = MainForm.Default.rm
        CB_DataRange.DisplayMember = "Value"
        CB_DataRange.ValueMember = "Key"
        CB_DataRange.DataSource = New List(Of KeyValuePair(Of Integer, String)) From {
            New KeyValuePair(Of Integer, String)(1, rm.GetString("DataRange_Dates")),
            New KeyValuePair(Of Integer, String)(99, rm.GetString("DataRange_All"))}
        CB_TimeRange.Items.AddRange({rm.GetString("TimeRange_All"), rm.GetString("TimeRange_Window")})
        BpChartGroupComboBox1.ComboBox1.Items.AddRange({rm.GetString("ChartType_Day"), rm.GetString("ChartType_Time"), rm.GetString("ChartType_Week")})
        CB_DataRange.SelectedIndex = 0
        CB_TimeRange.SelectedIndex = 0
        BpChartGroupComboBox1.ComboBox1.SelectedIndex = 0
    End Sub
End Class
