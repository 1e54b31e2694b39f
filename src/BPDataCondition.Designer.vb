<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BPDataCondition
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CB_DataRange = New System.Windows.Forms.ComboBox()
        Me.DTP_BGFrom = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DTP_BGTo = New System.Windows.Forms.DateTimePicker()
        Me.CB_TimeRange = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.BpChartGroupComboBox1 = New Teldalor.BPChartGroupComboBox()
        Me.SuspendLayout()
        '
        'CB_DataRange
        '
        Me.CB_DataRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_DataRange.Location = New System.Drawing.Point(10, 12)
        Me.CB_DataRange.Size = New System.Drawing.Size(150, 23)
        '
        'DTP_BGFrom
        '
        Me.DTP_BGFrom.CustomFormat = "yyyy/MM/dd"
        Me.DTP_BGFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTP_BGFrom.Location = New System.Drawing.Point(175, 12)
        Me.DTP_BGFrom.Size = New System.Drawing.Size(130, 23)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(310, 15)
        Me.Label4.Size = New System.Drawing.Size(20, 20)
        Me.Label4.Text = "-"
        '
        'DTP_BGTo
        '
        Me.DTP_BGTo.CustomFormat = "yyyy/MM/dd"
        Me.DTP_BGTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTP_BGTo.Location = New System.Drawing.Point(335, 12)
        Me.DTP_BGTo.Size = New System.Drawing.Size(130, 23)
        '
        'CB_TimeRange
        '
        Me.CB_TimeRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_TimeRange.Location = New System.Drawing.Point(10, 57)
        Me.CB_TimeRange.Size = New System.Drawing.Size(150, 23)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "HH:mm"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(175, 57)
        Me.DateTimePicker1.ShowUpDown = True
        Me.DateTimePicker1.Size = New System.Drawing.Size(130, 23)
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "HH:mm"
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(335, 57)
        Me.DateTimePicker2.ShowUpDown = True
        Me.DateTimePicker2.Size = New System.Drawing.Size(130, 23)
        '
        'BpChartGroupComboBox1
        '
        Me.BpChartGroupComboBox1.Location = New System.Drawing.Point(10, 102)
        '
        'BPDataCondition
        '
        Me.Controls.Add(Me.CB_DataRange)
        Me.Controls.Add(Me.DTP_BGFrom)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DTP_BGTo)
        Me.Controls.Add(Me.CB_TimeRange)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.BpChartGroupComboBox1)
        Me.Size = New System.Drawing.Size(690, 151)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CB_DataRange As System.Windows.Forms.ComboBox
    Friend WithEvents DTP_BGFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DTP_BGTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents CB_TimeRange As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BpChartGroupComboBox1 As Teldalor.BPChartGroupComboBox

End Class
