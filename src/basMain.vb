''' <summary>
''' Prints the dates produced by Dyna_Get_KeikaDay, and provides a shared query reader and
''' yyyyMMdd-to-slashed date conversion.
''' </summary>
Module basMain

    Public DynaDataRdr As MySqlDataReader

    Sub Main()
        intDynaKeikaCount = Dyna_Get_KeikaDay()
        For i = 1 To intDynaKeikaCount
            Console.WriteLine(strDynaKeikaDay(i))
        Next
    End Sub

    Sub Execute_Query_Dyna(SQL As String, mode As Integer)
        If DynaDataRdr IsNot Nothing Then DynaDataRdr.Close()
        Dim con As New MySqlConnection(Environment.GetEnvironmentVariable("DYNA_DB"))
        con.Open()
        ' CloseConnection ties the connection's lifetime to the reader, which the next query call
        ' closes.
        DynaDataRdr = New MySqlCommand(SQL, con).ExecuteReader(Data.CommandBehavior.CloseConnection)
    End Sub

    Function Convert_DynaDate(strDate As String) As String
        ' Inserting at 6 before 4 keeps both offsets valid: "20240315" becomes "2024/03/15".
        Return strDate.Insert(6, "/").Insert(4, "/")
    End Function
End Module
