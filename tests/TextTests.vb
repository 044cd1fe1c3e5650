' Text helpers of both parts.
Public Class TextTests

    <Fact>
    Public Sub OKSTR_turns_Persian_kaf_and_yeh_into_Arabic()
        ' Both Persian letters come back as their Arabic forms, order kept.
        Assert.Equal(ChrW(1603) & ChrW(1610), Common.CLS_Main.OKSTR(ChrW(1705) & ChrW(1740)))
        ' Nothing yields an empty string, not an exception.
        Assert.Equal("", Common.CLS_Main.OKSTR(Nothing))
    End Sub

End Class
