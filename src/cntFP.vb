''' 進行状況の表示
Public Class cntFP
    Public mcntFPintPbar(1) As Integer              '(0):最大値 (1):現在値
    Public mpbrFP As New ProgressBar

    ''' <summary>最大値と現在値をプログレスバーに表示します（intNo：処理番号）</summary>
    Public Sub cntsubFP_Disp(ByVal intNo As Integer)
        mpbrFP.Maximum = mcntFPintPbar(0)
        mpbrFP.Value = mcntFPintPbar(1)
    End Sub
End Class
