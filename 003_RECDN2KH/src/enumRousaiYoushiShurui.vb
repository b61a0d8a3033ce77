Option Strict Off
Option Explicit On

''' <summary>
''' レセプトの用紙の種類。値は審査支払機関（KIKAN）のコードと比べられる（3 は労災）。
''' </summary>
Public Enum enumRousaiYoushiShurui
    IS_OTHERS = 0
    ''' <summary>
    ''' Values 1 and 2 match the IR payer codes named by GetKikanStrForErcheck.
    ''' </summary>
    IS_SHAHO = 1
    IS_KOKUHO = 2
    IS_ROUSAI = 3
End Enum
