Option Strict Off
Option Explicit On

Namespace Master
    ''' <summary>作る XML の種類（kenshin2.CreateXMLFiles の kubun）：1 特定健診、2 特定保健指導。</summary>
    Public Enum HS_OR_SK
        KENSHIN = 1
        SHIDOU = 2
    End Enum
End Namespace
