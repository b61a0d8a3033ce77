Option Strict Off
Option Explicit On

''' <summary>
''' レセプト内容表示の明細出力条件（国保の様式）。FDdump が提出先「2」（国保連合会）の請求データを取り込んだ
''' 後（と再表示）に開く。選んだ条件を Dump_Meisai.SetMeisVar_k に渡し、QryForDumpRpt_meisai のうち
''' CheckDumpRecordForMeisai_k に合うレセプトを明細（DumpRpt_KouhiAri / DumpRpt_KouhiNasi）に表示する。
''' </summary>
Public Class FDdump_Exp_Kokuho

    Private Sub FDdump_Exp_Kokuho_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' G_OpenForm_Kokuho stays 1 from Load until FormClosed sets it back to 0.
        G_OpenForm_Kokuho = 1
        ' This form fills only the 様式の区分 and 公費の法別 combos, because it has no 保険の法別 or 公費の区分
        ' choices.
        SetChoices(combobox_ihorou_kubun, IhorouKubun)
        SetKouhiHobetuChoices(combobox_kouhi_hobetu)
    End Sub

    Private Sub FDdump_Exp_Kokuho_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        G_OpenForm_Kokuho = 0
    End Sub

    Private Sub btnMeisai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMeisai.Click
        ' Val turns each group's value into a number and gives 0 when the text has no leading
        ' digits. The argument order must follow SetMeisVar_k, which here starts with the insurer
        ' group and txt_hokennum.
        SetMeisVar_k(Val(GetValueInGroupBox(フレーム保険者)), txt_hokennum.Text, Val(GetValueInGroupBox(フレーム保険種類)), _
                     chb_ihorou_kubun.Checked, combobox_ihorou_kubun.SelectedValue, _
                     chb_tanhei.Checked, Val(GetValueInGroupBox(フレーム単併)), _
                     chb_kouhi_hobetu.Checked, combobox_kouhi_hobetu.SelectedValue, _
                     chb_gaizainyu.Checked, Val(GetValueInGroupBox(フレーム外在入)))
        ' The filter is set first and the title text second, so the report opened next reflects
        ' the current choices.
        GetRepTitleStrFromFormControls()
        CommonAccessClass.OpenReport(DumpRptView.ReportNameForMeisai(), CommonAccessClass.PrintType.acViewPreview, "", "")
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' This form is closed before FDdump is reopened, with the same arguments the Shaho form
        ' uses.
        CommonAccessClass.CloseForm(Me.Name)
        CommonAccessClass.OpenForm("FDdump", "", "", 2, "")
    End Sub
End Class
