Option Strict Off
Option Explicit On
Imports System.IO

'------------------------------------------------------------------------------------------
' システム情報
'------------------------------------------------------------------------------------------
Module mdlCom

    'プロセス
    Public Class clsSystemDiagnostics
        'プロセス（例. "DBMAN32.EXE"）が起動しているか。strMachineName：Nothing = このPC
        Public Shared Function GetProcessesByName(ByVal strProcessName As String, ByVal strMachineName As String) As Boolean
            Return FindProcesses(strProcessName, strMachineName).Count > 0
        End Function

        'プロセスを強制終了する
        Public Shared Sub ProcessEnd(ByVal strProcessName As String)
            For Each p As Process In FindProcesses(strProcessName, Nothing)
                p.Kill()
            Next
        End Sub

        ' Process names carry no ".exe" and, as on Windows, are compared without regard to case.
        Private Shared Function FindProcesses(ByVal strProcessName As String, ByVal strMachineName As String) As List(Of Process)
            Dim strName As String = strProcessName.Trim()
            If strName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                strName = strName.Substring(0, strName.Length - 4)
            End If
            Dim procs As Process() = If(strMachineName Is Nothing, Process.GetProcesses(), Process.GetProcesses(strMachineName))
            Dim found As New List(Of Process)
            For Each p As Process In procs
                Try
                    If String.Equals(ProgramName(p), strName, StringComparison.OrdinalIgnoreCase) Then found.Add(p)
                Catch ex As InvalidOperationException
                    ' the process has ended meanwhile
                End Try
            Next
            Return found
        End Function

        ' Under Mono a .NET program runs as "mono-sgen" (or "mono") with its .exe on the command
        ' line: the name of that .exe is the program's name.
        Private Shared Function ProgramName(ByVal p As Process) As String
            Dim strCmdLine As String = "/proc/" & p.Id & "/cmdline"
            If p.ProcessName.StartsWith("mono", StringComparison.OrdinalIgnoreCase) AndAlso File.Exists(strCmdLine) Then
                For Each strArg As String In File.ReadAllText(strCmdLine).Split(ChrW(0))
                    If strArg.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then Return Path.GetFileNameWithoutExtension(strArg)
                Next
            End If
            Return p.ProcessName
        End Function
    End Class

    'OS
    Public Class clsSystemEnvironment
        'OS名（例. "Windows 2000"、"Windows 7"。Windows 以外は "Unix 6.1" のように）
        Public Shared Function GetOsVersion() As String
            Dim os As OperatingSystem = Environment.OSVersion
            Dim strVer As String = os.Version.Major & "." & os.Version.Minor
            If os.Platform = PlatformID.Win32Windows Then
                Select Case strVer
                    Case "4.10" : Return "Windows 98"
                    Case "4.90" : Return "Windows ME"
                    Case Else : Return "Windows 95"
                End Select
            ElseIf os.Platform = PlatformID.Win32NT Then
                Select Case strVer
                    Case "5.0" : Return "Windows 2000"
                    Case "5.1", "5.2" : Return "Windows XP"
                    Case "6.0" : Return "Windows Vista"
                    Case "6.1" : Return "Windows 7"
                    Case "6.2" : Return "Windows 8"
                    Case "6.3" : Return "Windows 8.1"
                    Case Else : Return "Windows " & os.Version.Major
                End Select
            End If
            Return os.Platform.ToString() & " " & strVer
        End Function

        ' CheckOs calls this on Windows 2000 / 98 / ME only, where .NET Framework 4.8 does not run, so it is never
        ' reached: it adds nothing, and CheckOs logs CHECK_OS = NG.
        Public Shared Function AddRegistryKey() As Boolean
            Return False
        End Function
    End Class
End Module
