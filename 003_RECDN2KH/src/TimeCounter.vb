' Measures elapsed milliseconds and call counts in 101 numbered slots. Each slot is timed by
' calling StartTimer and then EndTimer with the same number, and the results add up across calls.
' OutputTimerLog appends the totals to recdn2k_time.log and then resets every slot.
Imports System.Runtime.InteropServices
Module TimeCounter
    Private Const TIMER_SIZE = 100
    Private Declare Function GetTickCount Lib "kernel32" () As Int32

    Dim TimerStart(TIMER_SIZE) As Integer
    Dim TimerResult(TIMER_SIZE) As Integer
    Dim TimerCount(TIMER_SIZE) As Integer
    Dim TimerString(TIMER_SIZE) As String
    Function ClearTimerBuffer()
        Dim Idx As Integer
        For Idx = 0 To TIMER_SIZE
            TimerResult(Idx) = 0
            TimerString(Idx) = ""
            TimerCount(Idx) = 0
            TimerStart(Idx) = 0
        Next
    End Function
    Function StartTimer(num As Integer, str As String)
        TimerStart(num) = GetTickCount()
        If TimerString(num) = "" Then TimerString(num) = str
    End Function
    Function EndTimer(num As Integer)
        ' The mask keeps the difference right when the signed tick count wraps, e.g. start
        ' 2147483647 and now -2147483646 give -4294967293, masked to 3 ms.
        TimerResult(num) = TimerResult(num) + CInt((CLng(GetTickCount()) - TimerStart(num)) And &HFFFFFFFFL)
        TimerCount(num) = TimerCount(num) + 1
    End Function
    Function OutputTimerLog()
        Dim Idx As Integer

        Dim fileno As Integer = FreeFile()
        FileOpen(fileno, "recdn2k_time.log", OpenMode.Append)

        Dim astr As String = vbCrLf + vbCrLf + Format(Now, "yyyy.MM.dd ddd HH:mm:ss") + vbCrLf
        Print(fileno, astr)
        For Idx = 0 To TIMER_SIZE
            ' Slots that were never ended, or that total 0 ms, are left out.
            If TimerResult(Idx) > 0 Then
                astr = TimerString(Idx) + " : " _
                    + CStr(TimerResult(Idx)) + "ms, " _
                    + CStr(TimerCount(Idx)) + "times" + vbCrLf
                Print(fileno, astr)
            End If
        Next Idx
        FileClose(fileno)
        ' Clearing here means each log block covers only the time since the previous output.
        ClearTimerBuffer()
    End Function
End Module
