''' <summary>The chart data of one query.</summary>
Public Structure stBPchart
    ''' <summary>The readings, in the rows' order.</summary>
    Dim retList As List(Of PCLinkMSChart.BPRecord)
    ''' <summary>The largest number of readings on any one date.</summary>
    Dim i1DayMaxCount As Integer
End Structure

''' <summary>Turns MResult rows into the data of the chart controls.</summary>
Public Class Record2CarolChart
    Public Function setSource2BP(ByVal dt As DataTable) As stBPchart
        Dim ret As New stBPchart With {.retList = New List(Of PCLinkMSChart.BPRecord)}
        For Each row As DataRow In dt.Rows
            ret.retList.Add(New PCLinkMSChart.BPRecord With {.MDateTime = Convert.ToDateTime(row("MDate") & " " & row("MTime")), .Sys = CSng(row("SBP")), .Dia = CSng(row("DBP")), .Pulse = CSng(row("Pulse"))})
        Next
        ret.i1DayMaxCount = ret.retList.GroupBy(Function(r) r.MDateTime.Date).Select(Function(g) g.Count()).DefaultIfEmpty().Max()
        Return ret
    End Function
End Class
