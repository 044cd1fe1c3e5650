Partial Public Class CLS_Main

    ''' <summary>
    ''' Date and time texts under one name; each hands on to the shared helper of CLS_Main.
    ''' </summary>
    Public Class [Date]

        ''' <summary>
        ''' The Jalali date as f_date builds it, e.g. "1402/07/15" with the full year.
        ''' </summary>
        Public Shared Function GetDateShamsi(ByVal PWeek As Boolean, ByVal PFullYear As Boolean, ByVal ShowError As Boolean) As String
            Return f_date(PWeek, PFullYear, ShowError)
        End Function

        ''' <summary>
        ''' The time as "HH:mm" (Gettime's digits), then ":ss" with PSecond and ":fff" with
        ''' PMilliSecond, e.g. "09:05:33".
        ''' </summary>
        Public Shared Function Gettime(ByVal PSecond As Boolean, ByVal PMilliSecond As Boolean) As String
            Dim T As String = CLS_Main.Gettime()
            T = Left(T, 2) & ":" & Right(T, 2)
            If PSecond Then T &= ":" & Now.ToString("ss")
            If PMilliSecond Then T &= ":" & Now.ToString("fff")
            Return T
        End Function

    End Class

End Class
