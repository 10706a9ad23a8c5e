''' 日付管理：締日から年月度を求めます
Public Class cls日付管理
    Public mint週開始 As Integer                    '週開始曜日
    Public mint期首 As Integer                      '期首月
    Public mint締日 As Integer                      '締日（0:月末）
    Public mintStartDate As Integer                 '開始日（yyyyMMdd）
    Public mintEndDate As Integer                   '終了日（yyyyMMdd）
    Public mintStart年月度 As Integer               '開始日の年月度（yyyyMM）

    ''' <summary>
    ''' 開始日の属する年月度を求めます。締日を過ぎた日は翌月度（12 月は翌年 1 月）、
    ''' 締日が 0 か、その月の末日以降なら月末締めです。
    ''' </summary>
    Public Function Fnc日付範囲取得() As Integer
        Dim dtmStart As Date = Date.ParseExact(CStr(mintStartDate), "yyyyMMdd", CultureInfo.InvariantCulture)

        If mint締日 > 0 AndAlso mint締日 < Date.DaysInMonth(dtmStart.Year, dtmStart.Month) AndAlso dtmStart.Day > mint締日 Then
            dtmStart = dtmStart.AddMonths(1)
        End If
        mintStart年月度 = dtmStart.Year * 100 + dtmStart.Month
        Return mintStart年月度
    End Function
End Class
