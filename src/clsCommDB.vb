''' 共通 DB 情報
Public Class clsCommDB
    Public mintPrintSEQ_999 As Integer              '印刷連番
End Class
