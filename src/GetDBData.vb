''' <summary>The database of readings, targets and users, on MariaDB.</summary>
Public Module GetDBData
    Enum MeasureType
        BGLM
        UricAcid
        TC
        Lipid
        VAge
        BP
        PWV
    End Enum

    ''' <summary>The current user's row of UserProfile.</summary>
    Public dr_Now_UserProfile As DataRow

    ''' <summary>Runs sql with values as @p0, @p1 ...</summary>
    Friend Function Query(sql As String, ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using cn As New MySqlConnection(My.Settings.ConnectionString), cmd As New MySqlCommand(sql, cn)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Call New MySqlDataAdapter(cmd).Fill(dt)
        End Using
        Return dt
    End Function

    Public Sub loadUserProfile()
        dr_Now_UserProfile = Query("SELECT * FROM UserProfile ORDER BY UserNo LIMIT 1").Rows(0)
    End Sub

    Public Function findData_MResult(where As String) As DataTable
        Return Query("SELECT * FROM MResult" & where)
    End Function

    ''' <summary>The current user's target and lower bound of one type (9 systolic, 10 diastolic,
    ''' 11 pulse); with no row both stay as they are.</summary>
    Public Sub getTarget(ByRef target As Single, ByRef lower As Single, type As Integer)
        Dim dt = Query("SELECT target, lower FROM Target WHERE UserNo = @p0 AND type = @p1", dr_Now_UserProfile("UserNo"), type)
        If dt.Rows.Count > 0 Then
            target = CSng(dt.Rows(0)("target"))
            lower = CSng(dt.Rows(0)("lower"))
        End If
    End Sub

    Public Function checkTimeRange(dateFrom As Date, dateTo As Date) As Boolean
        Return dateFrom <= dateTo
    End Function

    ''' <summary>Only unit 32 is mmHg; every other value is kPa.</summary>
    Public Function getUnitString(unit As Integer) As String
        Return If(unit = 32, "mmHg", "kPa")
    End Function
End Module
