Option Strict Off
Option Explicit On

' Stand-in for Microsoft.VisualBasic.Compatibility.dll, which Mono lacks: VB6.Format,
' called as VB6.Format (003 kenshin2.Observations.vb:242, a file that imports Microsoft.VisualBasic.Compatibility) and as
' VB.Compatibility.VB6.Support.Format (kenshin2.ObservationValues.vb:90, VB = Microsoft.VisualBasic); both name the standard
' module Support of namespace Microsoft.VisualBasic.Compatibility.VB6. As in VB6, a string that holds a number
' is formatted as that number and any other string comes back as it is ("" included), where Strings.Format
' would return the style text for a string.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Friend Module Support

        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If TypeOf Expression Is String Then
                If Not IsNumeric(Expression) Then Return Expression
                Expression = CDbl(Expression)
            End If
            Return Strings.Format(Expression, Style)
        End Function

    End Module

End Namespace
