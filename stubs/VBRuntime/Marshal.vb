Option Strict On
Option Explicit On

' Stand-in for Marshal.ReleaseComObject / FinalReleaseComObject. The objects that 003
' releases (ImportFromDB.vb:551,566; WriteDetailRecord.SougouDao.vb:464, .MSDao.vb:336, .IrGoDao.vb:101) are the Jet stand-in's
' plain objects, which Mono's Marshal rejects (ArgumentException "Value must be a Com object"); they hold no
' COM reference, so there is nothing to release and the count left is 0. A type declared in the project's
' source wins over mscorlib's of the same full name, so the project sees only these two members of Marshal
' (Friend, so that programs referencing this one, as 002 does, still see mscorlib's).
Namespace Global.System.Runtime.InteropServices

    Friend NotInheritable Class Marshal

        Public Shared Function ReleaseComObject(ByVal o As Object) As Integer
            Return 0
        End Function

        Public Shared Function FinalReleaseComObject(ByVal o As Object) As Integer
            Return 0
        End Function

    End Class

End Namespace
