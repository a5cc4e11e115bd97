''' <summary>
''' Gathers the distinct upcoming 廃止年月日 dates from 薬マスター into the shared strDynaKeikaDay array.
''' </summary>
Module basKeika_Search_Dyna

    Public intDynaKeikaCount As Integer
    ''' <summary>
    ''' Declared with upper bound 10, so it has eleven slots, indexes 0 to 10.
    ''' </summary>
    Public strDynaKeikaDay(10) As String

    Function Dyna_Get_KeikaDay() As Integer
        Dim SQL As String
        Dim lngIndex As Integer
        Dim strToday As String

        ' The yyyyMMdd form lets the text comparison follow date order, e.g. '20240105' sorts
        ' before '20240210'.
        strToday = Date.Today.ToString("yyyyMMdd")
        For lngIndex = 0 To 10
            strDynaKeikaDay(lngIndex) = ""
        Next
        'Dynaに廃止年月日が本日以降で日付が変わったデータを取得してくる
        SQL = "SELECT 廃止年月日 FROM 薬マスター"
        ' Rows with '99999999' are excluded, and the GROUP BY gives each remaining date once, in
        ' ascending order.
        SQL += " WHERE 廃止年月日>='" & strToday & "' AND 廃止年月日<>'99999999'"
        SQL += " GROUP BY 廃止年月日"
        SQL += " ORDER BY 廃止年月日"
        Execute_Query_Dyna(SQL, 1)

        lngIndex = 0
        If (DynaDataRdr IsNot Nothing AndAlso DynaDataRdr.HasRows) Then
            While lngIndex < 10 AndAlso DynaDataRdr.Read
                ' Dates fill slots 1 to 10 and slot 0 stays empty; later dates are not read.
                lngIndex += 1
                strDynaKeikaDay(lngIndex) = Convert_DynaDate(DynaDataRdr("廃止年月日").ToString.Trim)
                ' Lets the UI process pending messages between rows.
                Application.DoEvents()
            End While
        End If
        ' Returns the number of dates stored, or 0 when the reader is Nothing or has no rows.
        Return lngIndex
    End Function
    Function Get_Sys() As Integer

    End Function

    Function Put_Sys() As Integer

    End Function
End Module
