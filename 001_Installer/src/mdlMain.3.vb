Option Strict Off
Option Explicit On

'------------------------------------------------------------------------------------------
' MainCheck's update steps that the first commit calls and does not define. Their work is
' issue [001-steps] (17); until then each one stops the sequence.
'------------------------------------------------------------------------------------------
Partial Module mdlMain
    Private Sub deleteTempFiles()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExexDeleteDrsFiles()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub deleteOldBackupDir()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub officeRegeditLocation()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub UAC()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecCopy()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecFiletbl()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub CheckServer()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecAlgopxy()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecCopyCommon()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecBat()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecM16uti()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecIni()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecOnlineSKIni()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExexUpdateMenu()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExexUpdateRecednCheckerxml()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExexCopyeKeiyoLicense()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub ExecRunmaspatch()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub setDrs_mbr()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub copyServerDrs()
        Throw New NotImplementedException("17")
    End Sub

    Private Sub deleteNoneedFiles()
        Throw New NotImplementedException("17")
    End Sub
End Module
