' Opens the ErLogRpt_makeFD report in preview, or builds a ReportViewMakeFD form and stores it in
' Recdn.ReportForms(0).
Imports RecednChecker.CheckedResultLogWriter

Module ch_Report_Visible
    Public Function ch_Report_Out(ByVal logtablename As String) As Integer

        On Error GoTo ERR_FUNC
        
        Dim DOCNAME As String
        DOCNAME = "ErLogRpt_makeFD"
        Call CommonAccessClass.OpenReport(DOCNAME, CommonAccessClass.PrintType.acViewPreview, "", "")

FUNC_EXIT:


        Exit Function

ERR_FUNC:
        ' Errors surface only as a message box, and the caller still gets the default 0.
        Call MsgBox(Err.Description)

        Resume FUNC_EXIT
    End Function

    Public Function ch_Report_Out_Grid(ByVal logtablename As String) As Integer

        ' Option 0 carries no NoShowWindow bit, so the form is shown.
        Return ch_Report_Out_Grid(logtablename, 0)
    End Function

    Public Function ch_Report_Out_Grid(ByVal logtablename As String, ByVal opt As OutputUKEOption) As Integer
        Dim ObjRptMakeFD As New ReportViewMakeFD
        'Open function
        If (opt And OutputUKEOption.NoShowWindow) = 0 Then
            ObjRptMakeFD.Show()
        End If

        ' Each call replaces slot 0, whether or not the form was shown.
        Recdn.ReportForms(0) = ObjRptMakeFD
    End Function
End Module
