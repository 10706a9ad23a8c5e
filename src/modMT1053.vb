''' MT1053 の共通変数と起動処理（Sub Main）
Public Module modMT1053

    '帳票データ（入力ファイルより）
    Public gdtbMain As DataTable                    '明細：店舗・年齢区分ごとの 12 か月（印字順）
    Public gdtbR_Kyaku As DataTable                 '来店会員数
    Public gdtbKyaku As DataTable                   '来店回数（TYPE 99999 は店舗合計）
    Public gdtbMain_Tenpo_Total As DataTable        '店舗合計：登録会員数・売上金額・売上点数
    Public gdtbR_Kyaku_Tenpo_Total As DataTable     '店舗合計：来店会員数
    Public gdtbTenpo As DataTable                   '店舗マスタ

    '設定（MT1053_Setting.xml より）
    Public gHeaderTitle As String                   'タイトル
    Public gstrPGMID As String                      'プログラムID
    Public gstrVER As String                        'バージョン
    Public gintIniTotalPage As Integer              '総ページ数表示（1:全ページ通し）
    Public gintIni週開始曜日 As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gudt帳票ヘッダー項目Data(1) As 帳票ヘッダー項目Data
    Public gudtラジオボックス項目Data(2) As ラジオボックス項目Data

    Public gintRbnFlag1 As Integer                  'ラジオボックス 1 の選択（1～4）
    Public gobjCommDB As clsCommDB
    Public gcntFP As cntFP
    Public gobj日付管理 As cls日付管理
    Public gFrmプリント範囲 As frmプリント範囲

    Public Structure FromToData
        Public strFrom As String
        Public strTo As String
    End Structure

    Public Structure 項目Data
        Public mintFlag As Integer                  '1:印字する
        Public mintIndex As Integer                 '検索条件の印字位置
        Public mintToTxtFlag As Integer             '1:To テキストボックスあり
        Public mstrName As String                   '項目名
    End Structure

    Public Structure 帳票ヘッダー項目Data
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
        Public mstrHeaderNm20 As String
        Public mstrHeaderNm21 As String
        Public mstrHeaderNm22 As String
        Public mstrHeaderNm23 As String
        Public mstrHeaderNm24 As String
        Public mstrHeaderNm25 As String
        Public mstrHeaderNm26 As String
        Public mstrHeaderNm27 As String
        Public mstrHeaderNm28 As String
        Public mstrHeaderNm29 As String
        Public mstrHeaderNm30 As String
    End Structure

    Public Structure ラジオボックス項目Data
        Public mintFlag As Integer                  '1:印字する
        Public mstrGbxNm As String                  'グループ名
        Public mstrchkNm1 As String
        Public mstrchkNm2 As String
        Public mstrchkNm3 As String
        Public mstrchkNm4 As String
    End Structure

    ''' <summary>MT1053.exe 入力ファイル：帳票を印字し、ページとしおりを標準出力へ書きます</summary>
    Public Sub Main(ByVal args() As String)
        Console.OutputEncoding = New UTF8Encoding(False)
        sub初期処理(args(0))
        Console.Write(fnc帳票出力())
    End Sub

    ''' <summary>スキーマ、設定、入力ファイルを読み、共通変数とプリント範囲画面を設定します</summary>
    Public Sub sub初期処理(ByVal strInputFile As String)
        Dim dst As New DataSet
        Dim strDir As String = AppDomain.CurrentDomain.BaseDirectory

        '帳票は日付を yyyy/MM/dd の文字列にして扱う
        Thread.CurrentThread.CurrentCulture = New CultureInfo("ja-JP")
        dst.ReadXmlSchema(Path.Combine(strDir, "MT1053.xsd"))
        dst.ReadXml(Path.Combine(strDir, "MT1053_Setting.xml"))
        dst.ReadXml(strInputFile)

        gdtbMain = dst.Tables("MAIN")
        gdtbR_Kyaku = dst.Tables("R_KYAKU")
        gdtbKyaku = dst.Tables("KYAKU")
        gdtbMain_Tenpo_Total = dst.Tables("MAIN_TENPO_TOTAL")
        gdtbR_Kyaku_Tenpo_Total = dst.Tables("R_KYAKU_TENPO_TOTAL")
        gdtbTenpo = dst.Tables("TENPO_MST")

        With dst.Tables("SETTING").Rows(0)
            gHeaderTitle = .Item("TITLE")
            gstrPGMID = .Item("PGMID")
            gstrVER = .Item("VER")
            gintIniTotalPage = .Item("TOTAL_PAGE")
            gintIni週開始曜日 = .Item("WEEK_START")
            gint期首 = .Item("KISHU")
            gint締日 = .Item("SHIMEBI")
        End With
        gudt帳票ヘッダー項目Data(1) = fnc項目設定(New 帳票ヘッダー項目Data, dst.Tables("HEADER").Rows(0))
        For intRbn As Integer = 1 To 2
            gudtラジオボックス項目Data(intRbn) = fnc項目設定(New ラジオボックス項目Data, dst.Tables("RADIO").Rows(intRbn - 1))
        Next

        gobjCommDB = New clsCommDB
        gcntFP = New cntFP
        gobj日付管理 = New cls日付管理
        gFrmプリント範囲 = New frmプリント範囲
        For j As Integer = 1 To 15
            gFrmプリント範囲.gudt項目Data(j) = fnc項目設定(New 項目Data, dst.Tables("ITEM").Rows(j - 1))
        Next
        'プリント範囲画面の入力（列名がテキストボックス名）
        Dim rowInput As DataRow = dst.Tables("PRINT_RANGE").Rows(0)
        For Each col As DataColumn In rowInput.Table.Columns
            CType(GetType(frmプリント範囲).GetField(col.ColumnName).GetValue(gFrmプリント範囲), TextBox).Text = rowInput(col).ToString
        Next
        gintRbnFlag1 = dst.Tables("PRINT").Rows(0).Item("RBN1")
        gobjCommDB.mintPrintSEQ_999 = dst.Tables("PRINT").Rows(0).Item("SEQ")
    End Sub

    ''' <summary>DataRow の各列の値を、列名と同じ名前のフィールドへ設定して返します（構造体は ValueType で受けて同じ箱へ設定する）</summary>
    Private Function fnc項目設定(ByVal obj As ValueType, ByVal row As DataRow) As ValueType
        For Each col As DataColumn In row.Table.Columns
            obj.GetType.GetField(col.ColumnName).SetValue(obj, row(col))
        Next
        Return obj
    End Function

    ''' <summary>帳票を実行し、印字したページとしおりを返します</summary>
    Public Function fnc帳票出力() As String
        Dim rpt As New RptMT1053_Out
        Dim sb As New StringBuilder

        rpt.Run()
        For intPage As Integer = 1 To rpt.Document.Pages.Count
            sb.AppendLine("=== ページ " & intPage & " ===")
            For Each strLine As String In rpt.Document.Pages(intPage - 1).Lines
                sb.AppendLine(strLine)
            Next
        Next
        sb.AppendLine("=== しおり ===")
        For Each strLine As String In rpt.Document.Bookmarks
            sb.AppendLine(strLine)
        Next
        Return sb.ToString
    End Function

    ''' <summary>店舗マスタから店舗名称を取得します（マスタにない店舗は ""）</summary>
    Public Function gFnc店舗名称取得(ByVal intTenpoCd As Integer) As String
        Dim row As DataRow = gdtbTenpo.Rows.Find(intTenpoCd)
        If row Is Nothing Then Return ""
        Return row.Item("NAME")
    End Function

End Module
