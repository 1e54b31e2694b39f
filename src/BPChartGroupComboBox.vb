''' <summary>The chart-type box: Day, Time, Week, in BPChartScatter.ChartTypeEnum's order.</summary>
Public Class BPChartGroupComboBox
End Class
