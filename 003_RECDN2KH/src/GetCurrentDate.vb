''' <summary>
''' Works out a reporting year and month from today's date, with a cut-over on the 11th, and turns a
''' year-month string into a numeric code. GetCurrentYear and GetCurrentMonth give the previous
''' month up to day 10 and the current month from day 11. GetCurrentYear2 and GetCurrentMonth2 give
''' the current month up to day 10 and the next month from day 11. Each year function changes the
''' year only in the month where its paired month function wraps, so the two should be read
''' together.
''' </summary>
Module GetCurrentDate
    'class
    Public Function GetCurrentYear() As Integer
        Dim Year As Integer
        Dim Day As Integer

        Year = Today.Year
        Day = Today.Day
        ' On days 1 to 10 of month 1 the period is month 12 of last year, so day 5 of month 1
        ' gives Year - 1.
        If Day < 11 Then
            If Today.Month = 1 Then
               Year = Year - 1
            End If
        End If
        GetCurrentYear = Year
    End Function

    'class
    Public Function GetCurrentMonth() As Integer
        Dim Month As Integer
        Dim Day As Integer

        Month = Today.Month
        Day = Today.Day

        If Day > 10 Then _
            GetCurrentMonth = Month
        ' Day 10 still counts as the previous month, which matches the Day < 11 test in
        ' GetCurrentYear.
        If Day <= 10 Then
            If Today.Month = 1 Then
                GetCurrentMonth = 12
            Else
                GetCurrentMonth = Month - 1
            End If
        End If
    End Function

    Public Function GetCurrentYear2() As Integer
        Dim Year As Integer
        Dim Month As Integer
        Dim Day As Integer

        Year = Today.Year
        Month = Today.Month
        Day = Today.Day

        If Day < 11 Then
            If Month = 1 Then
            End If
        Else
            ' From day 11 of month 12 the next month is month 1, so the year moves forward to
            ' match GetCurrentMonth2.
            If Month = 12 Then
                Year = Year + 1
            End If
        End If

        GetCurrentYear2 = Year

    End Function

    Public Function GetCurrentMonth2() As Integer
        Dim Month As Integer
        Dim Day As Integer

        Month = Today.Month
        Day = Today.Day

        If Day >= 11 Then
            If Month = 12 Then
                GetCurrentMonth2 = 1
            Else
                GetCurrentMonth2 = Month + 1
            End If

        End If

        If Day < 11 Then
            GetCurrentMonth2 = Month
        End If

    End Function

    Public Function ConvertSeirekiToWareki(ByVal SeirekiStr As String) As String
        Dim seireki_yyyy As String
        Dim seireki_mm As String
        Dim wareki As String
        Dim start_pos As Integer
        Dim end_pos As Integer
        Dim int_seireki_yyyy As Integer

        '年をとる
        start_pos = 1
        end_pos = InStr(start_pos, SeirekiStr, "年", CompareMethod.Binary)
        ' Everything before 年 is taken as the year number.
        int_seireki_yyyy = Val(Mid(SeirekiStr, start_pos, end_pos - start_pos))

        '月をとる
        start_pos = end_pos + 1
        end_pos = InStr(start_pos, SeirekiStr, "月", CompareMethod.Binary)
        If end_pos = 0 Then
            ' With no 月, the month runs to the end of the string.
            end_pos = Len(SeirekiStr) + 1
        End If
        seireki_mm = Mid(SeirekiStr, start_pos, end_pos - start_pos)

        ' Two-digit years are read as 1900s, so 98 becomes 1998.
        If int_seireki_yyyy < 1000 Then _
        int_seireki_yyyy = int_seireki_yyyy + 1900

        ' Pads the month to two digits, so 5 becomes 05 and 12 stays 12.
        seireki_mm = Right("0" & seireki_mm, 2)

        ' Builds the code from a leading digit for the year range, the year's offset within that
        ' range and the month. For 1990 with month 05 this gives "4" & 2 & "05" = "4205". Years
        ' before 1868 give an empty string.
        Select Case int_seireki_yyyy
            Case Is < 1868
                wareki = ""
            Case Is < 1912
                wareki = "1" & (int_seireki_yyyy - 1867) & seireki_mm
            Case Is < 1926
                wareki = "2" & (int_seireki_yyyy - 1911) & seireki_mm
            Case Is < 1989
                wareki = "3" & (int_seireki_yyyy - 1925) & seireki_mm
            Case Is < 2019
                wareki = "4" & (int_seireki_yyyy - 1988) & seireki_mm
            Case 2019
                ' Within 2019, months up to 4 keep code 4 with year 31. Later months use code 5
                ' with a two-digit year, so month 05 gives "5" & "01" & "05" = "50105".
                If seireki_mm <= 4 Then
                    wareki = "4" & (int_seireki_yyyy - 1988) & seireki_mm
                Else
                    wareki = "5" & CStr(int_seireki_yyyy - 2018).PadLeft(2, "0"c) & seireki_mm
                End If
            Case Else
                wareki = "5" & CStr(int_seireki_yyyy - 2018).PadLeft(2, "0"c) & seireki_mm
        End Select

        Return wareki

    End Function
End Module
