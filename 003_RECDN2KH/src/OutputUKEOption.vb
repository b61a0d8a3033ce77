''' <summary>
''' Bit flags with distinct power-of-two values, so callers can combine options with Or and test
''' each with And.
''' </summary>
<Flags()> _
Public Enum OutputUKEOption
    ''' <summary>UKEファイル生成（.csv生成）</summary>
    OutputFile = 1
    ''' <summary>「UKEファイル出力状況ダイアログ」を非表示</summary>
    NoShowWindow = 2
    ''' <summary>メッセージボックスを出さない（ImportFromDB.bNoMsg）</summary>
    BIT_BIKKURI_NO_MSSAGE = 4
    ''' <summary>エラーチェック結果の一覧を ErrorReport_MakeFD.csv にも出力</summary>
    BIT_OUTPUT_DG_TO_CSV = 8
End Enum
