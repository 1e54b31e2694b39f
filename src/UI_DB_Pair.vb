''' <summary>
''' 用來存放UI顯示順位和DB_int_ID對應關係以及對應量測值
''' UI_index:會從1開始累加，是在UI顯示的順位
''' DB_Value:找到的對應值
''' </summary>
''' <remarks></remarks>
Structure UI_DB_Pair
    ''' <summary>
    ''' 標示代表是什麼檢測項目(BGLM、Uric Acid、TC、Lipid、V.Age、BP、PWV... etc)
    ''' </summary>
    ''' <remarks></remarks>
    Dim type As GetDBData.MeasureType
    ''' <summary>
    ''' UI index，用來表示是幾號檢測項目
    ''' </summary>
    ''' <remarks></remarks>
    Dim UI_index As Integer

    ''' <summary>
    ''' 找到的對應值
    ''' </summary>
    ''' <remarks></remarks>
    Dim DB_Value As String
    ''' <summary>
    ''' Like DB_Value, this stays Nothing until assigned, because a new structure starts with every
    ''' field at its default.
    ''' </summary>
    Dim index_String As String
End Structure
