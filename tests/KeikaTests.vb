''' <summary>
''' Checks Dyna_Get_KeikaDay against the 薬マスター table, which Put empties and refills before each
''' scenario.
''' </summary>
Public Class KeikaTests

    Sub Put(days As IEnumerable(Of String))
        Using con As New MySqlConnection(Environment.GetEnvironmentVariable("DYNA_DB"))
            con.Open()
            Call New MySqlCommand("DELETE FROM 薬マスター", con).ExecuteNonQuery()
            For Each d In days
                Dim cmd As New MySqlCommand("INSERT INTO 薬マスター VALUES (@d)", con)
                cmd.Parameters.AddWithValue("@d", d)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    <Fact>
    Sub ListsComingDatesUpToTen()
        ' A past date and 99999999 alone are expected to yield no entries.
        Put({"20000101", "99999999"})
        Assert.Equal(0, Dyna_Get_KeikaDay())
        ' The reversed range yields today+10 down to today, so Last() is today.
        Dim days = Enumerable.Range(0, 11).Reverse().Select(Function(n) Date.Today.AddDays(n).ToString("yyyyMMdd"))
        Put(days.Concat({"20000101", days.Last()}))
        ' Twelve rows but ten expected: the past date is dropped, today is counted once despite
        ' its duplicate, and today+10 falls beyond the cap.
        Assert.Equal(10, Dyna_Get_KeikaDay())
        Assert.Equal(Date.Today.ToString("yyyy/MM/dd"), strDynaKeikaDay(1))
        Assert.Equal(Date.Today.AddDays(9).ToString("yyyy/MM/dd"), strDynaKeikaDay(10))
    End Sub
End Class
