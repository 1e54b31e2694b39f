''' <summary>The main window: the chart screen of the current user.</summary>
Public Class MainForm
    Inherits Form
    Public Const APP_Title As String = "Teldalor"
    ''' <summary>The UI language handed to the chart controls.</summary>
    Public Const APPLang As String = "en-US"
    ''' <summary>The UI strings.</summary>
    Public rm As System.Resources.ResourceManager = My.Resources.ResourceManager

    ''' <summary>The shared instance that the screens use.</summary>
    Public Shared ReadOnly Property [Default] As MainForm
        Get
            Return My.Forms.MainForm
        End Get
    End Property

    Public Sub New()
        Text = APP_Title
        ClientSize = New Size(720, 590)
        Controls.Add(New BPChartScatter)
    End Sub

    ''' <summary>The chart screen reads the user's profile when it is created.</summary>
    Shared Sub Main()
        loadUserProfile()
        Application.Run(MainForm.Default)
    End Sub
End Class
