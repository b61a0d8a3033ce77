''' <summary>
''' Values are powers of two so they combine; 3 means both.
''' </summary>
<Flags()> _
Public Enum OutputUKEOption
    ''' <summary>UKEファイル生成（.csv生成）</summary>
    OutputFile = 1
    ''' <summary>「UKEファイル出力状況ダイアログ」を非表示</summary>
    NoShowWindow = 2
End Enum
