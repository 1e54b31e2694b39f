<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BPChartGroupComboBox
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Size = New System.Drawing.Size(150, 23)
        '
        'BPChartGroupComboBox
        '
        Me.Controls.Add(Me.ComboBox1)
        Me.Size = New System.Drawing.Size(150, 25)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

End Class
