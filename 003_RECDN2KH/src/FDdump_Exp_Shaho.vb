Option Strict Off
Option Explicit On

''' <summary>
''' レセプト内容表示の明細出力条件（社保の様式）。FDdump が提出先「1」（支払基金）の請求データを取り込んだ後
''' （と再表示）に開く。選んだ条件を Dump_Meisai.SetMeisVar に渡し、QryForDumpRpt_meisai のうち
''' CheckDumpRecordForMeisai に合うレセプトを明細（DumpRpt_KouhiAri / DumpRpt_KouhiNasi）に表示する。
''' </summary>
Public Class FDdump_Exp_Shaho

    Private Sub FDdump_Exp_Shaho_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' G_OpenForm_Shaho stays 1 from Load until FormClosed sets it back to 0.
        G_OpenForm_Shaho = 1
        SetChoices(combobox_ihorou_kubun, IhorouKubun)
        ' 保険の法別 and 公費の区分 are filled only on this form. SelectedValue returns two-digit codes such
        ' as "07:組合管掌（06）".
        SetChoices(combobox_iho_hobetu, IhoHobetu)
        SetChoices(combobox_kouhi_kubun, KouhiKubun)
        SetKouhiHobetuChoices(combobox_kouhi_hobetu)
    End Sub

    Private Sub FDdump_Exp_Shaho_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        G_OpenForm_Shaho = 0
    End Sub

    Private Sub btnMeisai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMeisai.Click
        ' The argument order must follow SetMeisVar, which differs from the Kokuho call. It begins
        ' with the 外在入 group and chb_ihoroukou and takes no insurer number.
        SetMeisVar(Val(GetValueInGroupBox(フレーム外在入)), chb_ihoroukou.Checked, Val(GetValueInGroupBox(フレーム保険種類)), _
                   chb_ihorou_kubun.Checked, combobox_ihorou_kubun.SelectedValue, _
                   chb_tanhei.Checked, Val(GetValueInGroupBox(フレーム単併)), _
                   chb_iho_hobetu.Checked, combobox_iho_hobetu.SelectedValue, _
                   chb_kouhi_kubun.Checked, combobox_kouhi_kubun.SelectedValue, _
                   chb_kouhi_hobetu.Checked, combobox_kouhi_hobetu.SelectedValue)
        ' The filter is stored before the titles are built and before the report opens, so the
        ' preview matches the chosen conditions.
        GetRepTitleStrFromFormControls()
        CommonAccessClass.OpenReport(DumpRptView.ReportNameForMeisai(), CommonAccessClass.PrintType.acViewPreview, "", "")
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' This form is closed before FDdump is reopened with the same arguments as the Kokuho
        ' form.
        CommonAccessClass.CloseForm(Me.Name)
        CommonAccessClass.OpenForm("FDdump", "", "", 2, "")
    End Sub
End Class
