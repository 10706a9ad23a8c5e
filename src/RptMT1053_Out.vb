Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' Unbound ActiveReport. The layout comes from the embedded rpx, and FetchData hands over one
''' gdtbMain row per record, so the row order of gdtbMain is the print order. A gdtbMain row whose
''' TENPO is 99999 prints as the all-store total. In the lookup tables, the row with TYPE 99999 is
''' read as a store's total across types.
''' </summary>
Public Class RptMT1053_Out

    Inherits ActiveReport

    ''' <summary>
    ''' Index of the next gdtbMain row to hand to FetchData. It starts at 0, only FetchData advances
    ''' it, and DataInitialize does not set it back.
    ''' </summary>
    Private mintI As Integer = 0
    ''' <summary>
    ''' Band counter for Detail_Format: an even value shades the row. DataInitialize and
    ''' GrpFTENPO_Format both set it back to 0, so the first detail row of every store is shaded.
    ''' </summary>
    Private mint明細行 As Integer = 1                '明細行カウンタ
    Private mintGyo As Integer                      '行
    Private mintDataMax As Integer                  'データ数（店舗数）
    ''' <summary>
    ''' Row count of gdtbMain, taken once in New. FetchData treats indexes 0 to mintDitailMax - 1 as
    ''' the records, and DataInitialize gives the same value to the progress bar as its maximum, so
    ''' the record loop and the bar end on the same number. With 40 rows, records 0 to 39 print and
    ''' the bar maximum is 40.
    ''' </summary>
    Private mintDitailMax As Integer                'データ数(行数)
    Private mintMaxPage As Integer                  '最大ページ数
    Private mintPage As Integer                     '頁
    Private mbln1LinePrint As Boolean               '次行印刷フラグ
    ''' <summary>
    ''' The row FetchData read most recently.
    ''' </summary>
    Private mRow_Main As DataRow


    ''' <summary>
    ''' gdtbMain must be filled before the report is constructed. The row count is captured here
    ''' once, and FetchData stops at that count even if rows are added later.
    ''' </summary>
    Public Sub New()
        ' A Visual Basic constructor must call the base constructor as its first statement. That
        ' builds the empty ActiveReport that the next two lines read from and fill.
        MyBase.New()
        ' gdtbMain is read before the layout is loaded. If the table is not set, construction
        ' stops here with a NullReferenceException and no section is bound. An empty table gives a
        ' count of 0, and the report then has no detail records at all.
        mintDitailMax = gdtbMain.Rows.Count
        ' Assigning the section fields inside InitializeReport is what attaches the Handles
        ' clauses of Detail_Format and GrpFTENPO_Format, because a WithEvents field wires its
        ' handlers only when it is assigned. Until this call returns, the report has no layout and
        ' none of the control fields can be used.
        Me.InitializeReport()
    End Sub

#Region "ActiveReports デザイナで生成されたコード "

    ''' <summary>
    ''' Every section is held in a WithEvents field so that a Handles clause can name it. Only
    ''' Detail and GrpFTENPO have handlers in this class, and those run only after InitializeReport
    ''' has assigned the fields.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    ''' <summary>
    ''' PageHeader and PageFooter are Public, unlike the other sections, so code outside this class
    ''' can reach them directly. Nothing in this class sets anything on them.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents GrpHead As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    ''' <summary>
    ''' Store footer. Its Format event runs GrpFTENPO_Format, which writes the store's visit figures
    ''' into the txtTENPO_M_KAI boxes, and DataInitialize makes the section visible.
    ''' </summary>
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Public WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' DataInitialize hides this section, so its controls are bound but never appear on a page.
    ''' </summary>
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    ''' <summary>
    ''' lblH1 to lblH30 are the column captions of the group header. They are declared in the order
    ''' of the GrpHead control collection, not by number. subヘッダー項目設定処理 sets all thirty: lblH2 to
    ''' lblH13 get a month number plus a caption, and the rest get a caption only.
    ''' </summary>
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH26 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Page number and page total. When gintIniTotalPage is 1, DataInitialize hides txtPage
    ''' together with Label5 and turns txtTotalPage into a summary that runs over the whole report.
    ''' </summary>
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_CD As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format copies this label's text into every bookmark, so whatever it shows when a
    ''' detail row is formatted becomes the store part of that row's document map entry.
    ''' </summary>
    Private lblH_TENPO_NM As DataDynamics.ActiveReports.Label
    Private lblH27 As DataDynamics.ActiveReports.Label
    Private lblH28 As DataDynamics.ActiveReports.Label
    Private lblH29 As DataDynamics.ActiveReports.Label
    Private lblH30 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lbl1 to lbl10 and their Kara, From and To partners form ten slots of the search-condition
    ''' block. sub検索条件設定処理 makes a slot visible only for a flagged item; other slots keep the
    ''' layout's own visibility and text. lbl5 also gets a fixed list of measures unless item index
    ''' 6 takes the slot.
    ''' </summary>
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' A Kara label sits between a slot's From and To texts. It is shown only when the item has a
    ''' To box, that is when mintToTxtFlag is 1.
    ''' </summary>
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lbl11 shows the caption of radio group 1 together with the chosen option. It is set at the
    ''' end of sub検索条件設定処理.
    ''' </summary>
    Private lbl11 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Items-sold total of the current record. FetchData writes it with Format and then parses the
    ''' same text back with CDec for the items-sold share, so the printed total and the share's
    ''' numerator are always the same rounded number.
    ''' </summary>
    Private txtM_KOSU_SUM As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_11 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_11 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_SUM As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Detail_Format reads this box as the age part of the bookmark.
    ''' </summary>
    Private txtTYPE_NM As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Holds the store code formatted with "####0". GrpFTENPO_Format parses this text with CInt to
    ''' rebuild the store key, and Detail_Format puts it into the bookmark, so the text must stay a
    ''' plain number.
    ''' </summary>
    Private txtTENPO_KEY As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_10 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_9 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_10 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_9 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_6 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_8 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_7 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_7 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_8 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_6 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_4 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_5 As DataDynamics.ActiveReports.TextBox
    Private txtURKEI_5 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_4 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_3 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_3 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_2 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_2 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU_1 As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_1 As DataDynamics.ActiveReports.TextBox
    Private txtM_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Registered-member twelve-month total. FetchData writes it and reads the text back as the
    ''' numerator of the registered-member share.
    ''' </summary>
    Private txtM_T_MEM_SUM As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_11 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_10 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_9 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_8 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_7 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_6 As DataDynamics.ActiveReports.TextBox
    Private txtT_MEM_5 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_4 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_3 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_2 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_1 As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Visiting-member total, summed from the gdtbR_Kyaku lookups. It is read back as the numerator
    ''' of the visiting-member share.
    ''' </summary>
    Private txtM_R_MEM_SUM As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_11 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_10 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_9 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_8 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_7 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_6 As DataDynamics.ActiveReports.TextBox
    Private txtR_MEM_5 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_4 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_3 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_2 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_1 As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_11 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Visit total, summed from the gdtbKyaku lookups. It is read back as the numerator of the
    ''' visit share.
    ''' </summary>
    Private txtM_KAI_SUM As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_9 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_10 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_6 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_7 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_8 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_4 As DataDynamics.ActiveReports.TextBox
    Private txtKAI_5 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_3 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_2 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_1 As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' FetchData never writes these five share boxes directly. It writes only the M_*_KOUSEI fields
    ''' with the same suffixes, as text ending in "%".
    ''' </summary>
    Private txtM_KOSU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtM_URKEI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtM_T_MEM_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtM_R_MEM_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtM_KAI_KOUSEI As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Store footer boxes. Of this group, only the txtTENPO_M_KAI boxes and their sum are written
    ''' in this class, by GrpFTENPO_Format. The other txtTENPO_* boxes are never written directly
    ''' here.
    ''' </summary>
    Private txtTENPO_M_T_MEM_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_SUM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_7 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_8 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_9 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_10 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_11 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_6 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_5 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_4 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_3 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_1 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_T_MEM_2 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_2 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_1 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_1 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_2 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_3 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_3 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_4 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_4 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_6 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_5 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_5 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_6 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_9 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_SUM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_11 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_11 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_SUM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_10 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_10 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_9 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_7 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_8 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_URKEI_8 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KOSU_7 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_CD As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_NM As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private txtTENPO_M_R_MEM_SUM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_7 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_8 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_9 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_10 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_11 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_6 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_5 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_4 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_3 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_1 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_R_MEM_2 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Monthly visit counts of the store-total row (TENPO, 99999) in gdtbKyaku. GrpFTENPO_Format
    ''' fills each box from the M_KYAKU column with the same suffix.
    ''' </summary>
    Private txtTENPO_M_KAI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_1 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_2 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_3 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_4 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_6 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_5 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_9 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_11 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Twelve-month visit total of the footer. It is summed in Decimal from the same row values
    ''' that fill the month boxes, so it always matches them.
    ''' </summary>
    Private txtTENPO_M_KAI_SUM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_10 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_7 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_KAI_8 As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_URIAGE_YOSAN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_ARARI_YOSAN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_ARARI_ARA As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_ARARI_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_ARARI_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_P_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_K_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_NEBIK As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KYAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KYAKU_KYAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KOSU_K_POINT As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KOSU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KOSU_KOSU As DataDynamics.ActiveReports.TextBox
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Line4 As DataDynamics.ActiveReports.Line
    'メモ: 以下のプロシージャは ActiveReports デザイナで必要です。
    'ActiveReports デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    Public Sub InitializeReport()
        ' The resource name must match the manifest name of the embedded layout; if it does not,
        ' LoadLayout cannot find the layout when the report is constructed.
        Me.LoadLayout(Me.GetType, "MT1053.RptMT1053_Out.rpx")
        ' Sections are found by the names saved in the rpx. If a section is renamed in the
        ' designer, this lookup no longer finds it, and the field and any handler tied to it are
        ' not bound as before.
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        ' GrpHead holds the captions, the print information and the search conditions. All of its
        ' controls are bound by index below.
        Me.GrpHead = CType(Me.Sections("GrpHead"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        ' Assigning Detail here is what connects Detail_Format to the section's Format event.
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        ' This assignment connects GrpFTENPO_Format in the same way. Before it runs, the footer
        ' handler cannot fire.
        Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' Bound so that DataInitialize can hide the report footer.
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Controls are bound by their position in the section's control collection, not by name.
        ' Reordering or inserting controls in the designer shifts these indexes, and then a cast
        ' fails or a variable points at a different control.
        Me.lblH5 = CType(Me.GrpHead.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblH26 = CType(Me.GrpHead.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblH25 = CType(Me.GrpHead.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblH24 = CType(Me.GrpHead.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.GrpHead.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(Me.GrpHead.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.GrpHead.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(Me.GrpHead.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.GrpHead.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.GrpHead.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHead.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHead.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHead.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.GrpHead.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHead.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.GrpHead.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(Me.GrpHead.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(Me.GrpHead.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.GrpHead.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.GrpHead.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.GrpHead.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GrpHead.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GrpHead.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.GrpHead.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(Me.GrpHead.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.GrpHead.Controls(25), DataDynamics.ActiveReports.Label)
        ' txtHead sits at index 26, between labels. The cast type must match the control at each
        ' index, so if a TextBox moves into a label's position, that CType throws
        ' InvalidCastException.
        Me.txtHead = CType(Me.GrpHead.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.GrpHead.Controls(27), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.GrpHead.Controls(28), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.GrpHead.Controls(29), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.GrpHead.Controls(30), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.GrpHead.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.GrpHead.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.GrpHead.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(Me.GrpHead.Controls(34), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.GrpHead.Controls(35), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.GrpHead.Controls(36), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.GrpHead.Controls(37), DataDynamics.ActiveReports.Label)
        ' A Line at index 38 is cast to Line. Because one collection mixes labels, text boxes and
        ' lines, a reorder fails at the first cast whose type no longer matches.
        Me.Line1 = CType(Me.GrpHead.Controls(38), DataDynamics.ActiveReports.Line)
        Me.Label19 = CType(Me.GrpHead.Controls(39), DataDynamics.ActiveReports.Label)
        ' The header's store code and name labels follow Label19. lblH_TENPO_NM, at index 41, is
        ' the label Detail_Format reads.
        Me.lblH_TENPO_CD = CType(Me.GrpHead.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_NM = CType(Me.GrpHead.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lblH27 = CType(Me.GrpHead.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lblH28 = CType(Me.GrpHead.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lblH29 = CType(Me.GrpHead.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lblH30 = CType(Me.GrpHead.Controls(45), DataDynamics.ActiveReports.Label)
        ' The search-condition slots start at index 46, and they are not stored in slot order:
        ' lbl4Kara is at 54, before lbl3Kara at 55.
        Me.lbl1 = CType(Me.GrpHead.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHead.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHead.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHead.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHead.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHead.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHead.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHead.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHead.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHead.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHead.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHead.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHead.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHead.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHead.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHead.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHead.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHead.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHead.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHead.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHead.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHead.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHead.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHead.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHead.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHead.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHead.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHead.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHead.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHead.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHead.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHead.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHead.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHead.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHead.Controls(80), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHead.Controls(81), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHead.Controls(82), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHead.Controls(83), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHead.Controls(84), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHead.Controls(85), DataDynamics.ActiveReports.Label)
        ' LineHead is a Line at index 86, between two labels.
        Me.LineHead = CType(Me.GrpHead.Controls(86), DataDynamics.ActiveReports.Line)
        ' lbl12 comes before lbl11 in the collection, at indexes 87 and 88.
        Me.lbl12 = CType(Me.GrpHead.Controls(87), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GrpHead.Controls(88), DataDynamics.ActiveReports.Label)
        ' The Detail section uses the same positional binding. FetchData writes the txtM_*_SUM
        ' boxes taken here directly and reads them back for the shares, so their indexes must stay
        ' correct.
        Me.txtM_KOSU_SUM = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_11 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_11 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_SUM = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        ' txtTYPE_NM (index 4) and txtTENPO_KEY (index 5) are the two Detail boxes that
        ' Detail_Format reads for the bookmark.
        Me.txtTYPE_NM = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KEY = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_10 = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_9 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_10 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_9 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_6 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_8 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_7 = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_7 = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_8 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_6 = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_4 = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU_5 = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtURKEI_5 = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_4 = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_3 = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_3 = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_2 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_2 = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU_1 = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_1 = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOSU = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.TextBox)
        ' txtM_T_MEM_SUM, at index 28, is one of the five sum boxes FetchData writes and reads
        ' back. The others are at indexes 0, 3, 41 and 55.
        Me.txtM_T_MEM_SUM = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_11 = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_10 = CType(Me.Detail.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_9 = CType(Me.Detail.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_8 = CType(Me.Detail.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_7 = CType(Me.Detail.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_6 = CType(Me.Detail.Controls(34), DataDynamics.ActiveReports.TextBox)
        Me.txtT_MEM_5 = CType(Me.Detail.Controls(35), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_4 = CType(Me.Detail.Controls(36), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_3 = CType(Me.Detail.Controls(37), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_2 = CType(Me.Detail.Controls(38), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_1 = CType(Me.Detail.Controls(39), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM = CType(Me.Detail.Controls(40), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_SUM = CType(Me.Detail.Controls(41), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_11 = CType(Me.Detail.Controls(42), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_10 = CType(Me.Detail.Controls(43), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_9 = CType(Me.Detail.Controls(44), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_8 = CType(Me.Detail.Controls(45), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_7 = CType(Me.Detail.Controls(46), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_6 = CType(Me.Detail.Controls(47), DataDynamics.ActiveReports.TextBox)
        Me.txtR_MEM_5 = CType(Me.Detail.Controls(48), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_4 = CType(Me.Detail.Controls(49), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_3 = CType(Me.Detail.Controls(50), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_2 = CType(Me.Detail.Controls(51), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_1 = CType(Me.Detail.Controls(52), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM = CType(Me.Detail.Controls(53), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_11 = CType(Me.Detail.Controls(54), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_SUM = CType(Me.Detail.Controls(55), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_9 = CType(Me.Detail.Controls(56), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_10 = CType(Me.Detail.Controls(57), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_6 = CType(Me.Detail.Controls(58), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_7 = CType(Me.Detail.Controls(59), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_8 = CType(Me.Detail.Controls(60), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_4 = CType(Me.Detail.Controls(61), DataDynamics.ActiveReports.TextBox)
        Me.txtKAI_5 = CType(Me.Detail.Controls(62), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_3 = CType(Me.Detail.Controls(63), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_2 = CType(Me.Detail.Controls(64), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_1 = CType(Me.Detail.Controls(65), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI = CType(Me.Detail.Controls(66), DataDynamics.ActiveReports.TextBox)
        ' Indexes 67 to 71 end the Detail collection with the five share boxes.
        Me.txtM_KOSU_KOUSEI = CType(Me.Detail.Controls(67), DataDynamics.ActiveReports.TextBox)
        Me.txtM_URKEI_KOUSEI = CType(Me.Detail.Controls(68), DataDynamics.ActiveReports.TextBox)
        Me.txtM_T_MEM_KOUSEI = CType(Me.Detail.Controls(69), DataDynamics.ActiveReports.TextBox)
        Me.txtM_R_MEM_KOUSEI = CType(Me.Detail.Controls(70), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KAI_KOUSEI = CType(Me.Detail.Controls(71), DataDynamics.ActiveReports.TextBox)
        ' Store footer controls, also bound by position. GrpFTENPO_Format writes the
        ' txtTENPO_M_KAI_* boxes directly.
        Me.txtTENPO_M_T_MEM_KOUSEI = CType(Me.GrpFTENPO.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_KOUSEI = CType(Me.GrpFTENPO.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_KOUSEI = CType(Me.GrpFTENPO.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_KOUSEI = CType(Me.GrpFTENPO.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_KOUSEI = CType(Me.GrpFTENPO.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_SUM = CType(Me.GrpFTENPO.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_7 = CType(Me.GrpFTENPO.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_8 = CType(Me.GrpFTENPO.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_9 = CType(Me.GrpFTENPO.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_10 = CType(Me.GrpFTENPO.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_11 = CType(Me.GrpFTENPO.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_6 = CType(Me.GrpFTENPO.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_5 = CType(Me.GrpFTENPO.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_4 = CType(Me.GrpFTENPO.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_3 = CType(Me.GrpFTENPO.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_1 = CType(Me.GrpFTENPO.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM = CType(Me.GrpFTENPO.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_T_MEM_2 = CType(Me.GrpFTENPO.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_2 = CType(Me.GrpFTENPO.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU = CType(Me.GrpFTENPO.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI = CType(Me.GrpFTENPO.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_1 = CType(Me.GrpFTENPO.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_1 = CType(Me.GrpFTENPO.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_2 = CType(Me.GrpFTENPO.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_3 = CType(Me.GrpFTENPO.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_3 = CType(Me.GrpFTENPO.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_4 = CType(Me.GrpFTENPO.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_4 = CType(Me.GrpFTENPO.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_6 = CType(Me.GrpFTENPO.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_5 = CType(Me.GrpFTENPO.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_5 = CType(Me.GrpFTENPO.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_6 = CType(Me.GrpFTENPO.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_9 = CType(Me.GrpFTENPO.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_SUM = CType(Me.GrpFTENPO.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_11 = CType(Me.GrpFTENPO.Controls(34), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_11 = CType(Me.GrpFTENPO.Controls(35), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_SUM = CType(Me.GrpFTENPO.Controls(36), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_10 = CType(Me.GrpFTENPO.Controls(37), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_10 = CType(Me.GrpFTENPO.Controls(38), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_9 = CType(Me.GrpFTENPO.Controls(39), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_7 = CType(Me.GrpFTENPO.Controls(40), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_8 = CType(Me.GrpFTENPO.Controls(41), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_URKEI_8 = CType(Me.GrpFTENPO.Controls(42), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KOSU_7 = CType(Me.GrpFTENPO.Controls(43), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_CD = CType(Me.GrpFTENPO.Controls(44), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_NM = CType(Me.GrpFTENPO.Controls(45), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.GrpFTENPO.Controls(46), DataDynamics.ActiveReports.TextBox)
        ' Line2, at index 47, is the only Line in the footer collection, placed between TextBoxes.
        Me.Line2 = CType(Me.GrpFTENPO.Controls(47), DataDynamics.ActiveReports.Line)
        Me.txtTENPO_M_R_MEM_SUM = CType(Me.GrpFTENPO.Controls(48), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_7 = CType(Me.GrpFTENPO.Controls(49), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_8 = CType(Me.GrpFTENPO.Controls(50), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_9 = CType(Me.GrpFTENPO.Controls(51), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_10 = CType(Me.GrpFTENPO.Controls(52), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_11 = CType(Me.GrpFTENPO.Controls(53), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_6 = CType(Me.GrpFTENPO.Controls(54), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_5 = CType(Me.GrpFTENPO.Controls(55), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_4 = CType(Me.GrpFTENPO.Controls(56), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_3 = CType(Me.GrpFTENPO.Controls(57), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_1 = CType(Me.GrpFTENPO.Controls(58), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM = CType(Me.GrpFTENPO.Controls(59), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_R_MEM_2 = CType(Me.GrpFTENPO.Controls(60), DataDynamics.ActiveReports.TextBox)
        ' The visit boxes take indexes 61 to 73, and their order does not follow the month suffix:
        ' txtTENPO_M_KAI_6 is at 66 and txtTENPO_M_KAI_5 at 67.
        Me.txtTENPO_M_KAI = CType(Me.GrpFTENPO.Controls(61), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_1 = CType(Me.GrpFTENPO.Controls(62), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_2 = CType(Me.GrpFTENPO.Controls(63), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_3 = CType(Me.GrpFTENPO.Controls(64), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_4 = CType(Me.GrpFTENPO.Controls(65), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_6 = CType(Me.GrpFTENPO.Controls(66), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_5 = CType(Me.GrpFTENPO.Controls(67), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_9 = CType(Me.GrpFTENPO.Controls(68), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_11 = CType(Me.GrpFTENPO.Controls(69), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_SUM = CType(Me.GrpFTENPO.Controls(70), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_10 = CType(Me.GrpFTENPO.Controls(71), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_7 = CType(Me.GrpFTENPO.Controls(72), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_KAI_8 = CType(Me.GrpFTENPO.Controls(73), DataDynamics.ActiveReports.TextBox)
        ' Report footer controls. DataInitialize hides the report footer, so these never print in
        ' this report.
        Me.txtTOTAL_URIAGE_YOSAN = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_ARARI_YOSAN = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_ARARI_ARA = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_ARARI_ARAKIN = CType(Me.ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_ARARI_ZENNEN = CType(Me.ReportFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_P_TANKA = CType(Me.ReportFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_K_TANKA = CType(Me.ReportFooter.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_NEBIK = CType(Me.ReportFooter.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_ZENNEN = CType(Me.ReportFooter.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_KINGAKU = CType(Me.ReportFooter.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KYAKU_ZENNEN = CType(Me.ReportFooter.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KYAKU_KYAKU = CType(Me.ReportFooter.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KOSU_K_POINT = CType(Me.ReportFooter.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KOSU_ZENNEN = CType(Me.ReportFooter.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KOSU_KOSU = CType(Me.ReportFooter.Controls(14), DataDynamics.ActiveReports.TextBox)
        ' Label7 and Line4 end the report footer collection, at indexes 15 and 16.
        Me.Label7 = CType(Me.ReportFooter.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Line4 = CType(Me.ReportFooter.Controls(16), DataDynamics.ActiveReports.Line)
    End Sub

#End Region

    ''' <summary>
    ''' Runs once, before the first FetchData. The order of the two setup calls matters. sub検索条件設定処理
    ''' copies txt年月From.Text into the condition list first. subヘッダー項目設定処理 then calls SubTxt年月作成,
    ''' which overwrites that textbox. If the two calls are swapped, the printed conditions show the
    ''' rewritten year/month instead of what was entered. The report footer is hidden here, so the
    ''' txtTOTAL_* controls never print. The field names added below must match the names FetchData
    ''' writes and the layout binds to.
    ''' </summary>
    Private Sub RptMT1053_Out_DataInitialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        '総ページ数表示制御
        If gintIniTotalPage = 1 Then
            ' When gintIniTotalPage is 1, Label6 moves to a fixed Left of 9.66 in the layout's
            ' units, txtPage and Label5 are hidden, and only the total page count prints. Any
            ' other value keeps the designed layout.
            Label6.Left = 9.66F
            ' SummaryRunning.All keeps the count running across all pages instead of restarting
            ' it.
            txtTotalPage.SummaryRunning = SummaryRunning.All
            txtPage.Visible = False
            Label5.Visible = False
        End If
        '検索条件設定処理
        sub検索条件設定処理()
        'ヘッダー項目設定処理
        subヘッダー項目設定処理()
        'フッター制御
        GrpFTENPO.Visible = True
        '総合計出力制御
        ReportFooter.Visible = False
        'レイアウト処理 
        Fields.Add("PGMID")
        ' Every name that FetchData or this method writes through Fields is registered in this
        ' list, so the list and those writes must change together. Each measure has fourteen
        ' names: months _1 to _11, the unsuffixed month, _SUM and _KOUSEI.
        Fields.Add("VER")
        Fields.Add("SEQ")
        Fields.Add("DATE")
        Fields.Add("TITLE")
        ' The H_ fields carry the store code and name for the group header. FetchData fills them
        ' with the same values as TENPO_CD and TENPO_NM.
        Fields.Add("H_TENPO_CD")
        Fields.Add("H_TENPO_NM")
        ' TENPO_KEY holds the store code as formatted text. TYPE_NM holds the NAME column of the
        ' row as it stands.
        Fields.Add("TENPO_KEY")
        Fields.Add("TYPE_NM")
        ' Registered members (T_MEM): the month values come straight from the gdtbMain row.
        Fields.Add("M_T_MEM_1")
        Fields.Add("M_T_MEM_2")
        Fields.Add("M_T_MEM_3")
        Fields.Add("M_T_MEM_4")
        Fields.Add("M_T_MEM_5")
        Fields.Add("M_T_MEM_6")
        Fields.Add("M_T_MEM_7")
        Fields.Add("M_T_MEM_8")
        Fields.Add("M_T_MEM_9")
        Fields.Add("M_T_MEM_10")
        Fields.Add("M_T_MEM_11")
        Fields.Add("M_T_MEM")
        Fields.Add("M_T_MEM_SUM")
        Fields.Add("M_T_MEM_KOUSEI")
        ' Visiting members (R_MEM): the month values come from the row of gdtbR_Kyaku with the
        ' same store and type.
        Fields.Add("M_R_MEM_1")
        Fields.Add("M_R_MEM_2")
        Fields.Add("M_R_MEM_3")
        Fields.Add("M_R_MEM_4")
        Fields.Add("M_R_MEM_5")
        Fields.Add("M_R_MEM_6")
        Fields.Add("M_R_MEM_7")
        Fields.Add("M_R_MEM_8")
        Fields.Add("M_R_MEM_9")
        Fields.Add("M_R_MEM_10")
        Fields.Add("M_R_MEM_11")
        Fields.Add("M_R_MEM")
        Fields.Add("M_R_MEM_SUM")
        Fields.Add("M_R_MEM_KOUSEI")
        ' Items sold (KOSU): the month values come straight from the gdtbMain row.
        Fields.Add("M_KOSU_1")
        Fields.Add("M_KOSU_2")
        Fields.Add("M_KOSU_3")
        Fields.Add("M_KOSU_4")
        Fields.Add("M_KOSU_5")
        Fields.Add("M_KOSU_6")
        Fields.Add("M_KOSU_7")
        Fields.Add("M_KOSU_8")
        Fields.Add("M_KOSU_9")
        Fields.Add("M_KOSU_10")
        Fields.Add("M_KOSU_11")
        Fields.Add("M_KOSU")
        Fields.Add("M_KOSU_SUM")
        Fields.Add("M_KOSU_KOUSEI")
        ' Sales amount (URKEI): the month values come straight from the gdtbMain row.
        Fields.Add("M_URKEI_1")
        Fields.Add("M_URKEI_2")
        Fields.Add("M_URKEI_3")
        Fields.Add("M_URKEI_4")
        Fields.Add("M_URKEI_5")
        Fields.Add("M_URKEI_6")
        Fields.Add("M_URKEI_7")
        Fields.Add("M_URKEI_8")
        Fields.Add("M_URKEI_9")
        Fields.Add("M_URKEI_10")
        Fields.Add("M_URKEI_11")
        Fields.Add("M_URKEI")
        Fields.Add("M_URKEI_SUM")
        Fields.Add("M_URKEI_KOUSEI")
        ' Visits (KAI): the month values come from the M_KYAKU columns of the matching gdtbKyaku
        ' row.
        Fields.Add("M_KAI_1")
        Fields.Add("M_KAI_2")
        Fields.Add("M_KAI_3")
        Fields.Add("M_KAI_4")
        Fields.Add("M_KAI_5")
        Fields.Add("M_KAI_6")
        Fields.Add("M_KAI_7")
        Fields.Add("M_KAI_8")
        Fields.Add("M_KAI_9")
        Fields.Add("M_KAI_10")
        Fields.Add("M_KAI_11")
        Fields.Add("M_KAI")
        Fields.Add("M_KAI_SUM")
        Fields.Add("M_KAI_KOUSEI")
        ' Store code and name for the store footer. They hold the same values as the H_ fields.
        Fields.Add("TENPO_CD")
        Fields.Add("TENPO_NM")
        ' Sets the class band counter back to 0 so the first detail row printed is shaded.
        mint明細行 = 0
        mintPage = 0                            'ページ数
        mintGyo = 0
        mbln1LinePrint = True

        ' These header fields are set once, here, and FetchData never writes them, so every record
        ' carries the same program ID, version, sequence and print time.
        Fields("PGMID").Value = gstrPGMID
        Fields("VER").Value = gstrVER
        ' "#######0" prints at least one digit and no group separator: 0 prints as "0" and 1234 as
        ' "1234".
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The caption is part of the format pattern, so one Format call produces the whole line.
        ' The time is taken once, when the report initializes, not per page.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' The progress bar maximum is the row count. FetchData sets the current value to the
        ' number of rows already handed out, so the bar reaches the maximum on the last row.
        gcntFP.mcntFPintPbar(0) = mintDitailMax      '進行状況バー最大値
    End Sub


    ''' <summary>
    ''' Called once per record. Each call reads gdtbMain row mintI, fills every field, advances
    ''' mintI and returns EOF = False. A call with mintI past the last row returns EOF = True, which
    ''' ends the detail data. Every (TENPO, TYPE) lookup uses DataRowCollection.Find, so each lookup
    ''' table needs a two-column primary key in that order; Find throws when a table has no primary
    ''' key.
    ''' </summary>
    Private Sub RptMT1053_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

        ' Declared as Decimal despite its prefix. Each monthly visit count is added with CDec, so
        ' the sum stays exact and is formatted only at the end.
        Dim lngInpCnt As Decimal
        Dim lngSum_R_MEM As Decimal
        ' Dim key(1) gives indexes 0 and 1 in Visual Basic, one for each key column (TENPO, TYPE).
        ' key feeds the gdtbKyaku lookups and objRow the gdtbR_Kyaku lookups, with the same pair
        ' of values.
        Dim key(1) As Object
        Dim objRow(1) As Object
        ' Row is reused by every Find below, including the four store-total lookups, so each block
        ' must read it before the next Find replaces it.
        Dim Row As DataRow

        ' Both running sums are locals, so each record starts from zero. They collect the monthly
        ' lookups below and become the row's twelve-month totals for visiting members and visits.
        lngInpCnt = 0
        lngSum_R_MEM = 0

        'データの表示
        If mintI > mintDitailMax - 1 Then
            eArgs.EOF = True
            Exit Sub
        End If

        ' The row is stored in the field mRow_Main, so after this call the field still holds the
        ' row of the last record fetched.
        mRow_Main = gdtbMain.Rows(mintI)

        ' The title is written again on every record.
        Fields("TITLE").Value = gHeaderTitle
        ' "####0" prints the code with no group separator and at least one digit, so 123 prints
        ' "123". The field holds formatted text, not a number.
        Fields("TENPO_KEY").Value = Format(mRow_Main.Item("TENPO"), "####0")

        '店舗合計
        If CInt(mRow_Main.Item("TENPO")) = 99999 Then
            Fields("H_TENPO_CD").Value = ""
            ' For this row, the header and the footer both print the fixed caption 店舗合計 with an
            ' empty code.
            Fields("H_TENPO_NM").Value = "店舗合計"
            Fields("TENPO_CD").Value = ""
            Fields("TENPO_NM").Value = "店舗合計"
        Else
            ' The same code and name go to both the header fields (H_) and the footer fields.
            Fields("H_TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
            ' The name lookup runs twice per row with the same code, once for the header field and
            ' once for the footer field.
            Fields("H_TENPO_NM").Value = gFnc店舗名称取得(CInt(mRow_Main.Item("TENPO")))
            Fields("TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
            Fields("TENPO_NM").Value = gFnc店舗名称取得(CInt(mRow_Main.Item("TENPO")))
        End If

        ' NAME is copied without formatting. The same text later becomes the age part of the
        ' bookmark.
        Fields("TYPE_NM").Value = mRow_Main.Item("NAME")

        'M_T_MEM
        Fields("M_T_MEM_11").Value = Format(mRow_Main.Item("M_T_MEM_11"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        ' A missing (store, type) row prints 0 and adds nothing, so a type with no visit data
        ' shows zeros instead of failing. The key is the same in every month block, so each Find
        ' returns the same row or none.
        If Row Is Nothing Then
            ' Format(0, "###,###,##0") prints "0", because the last placeholder is a 0 digit.
            Fields("M_R_MEM_11").Value = Format(0, "###,###,##0")
            ' Adding 0 keeps this branch parallel to the Else branch; the sum does not change.
            lngSum_R_MEM += 0
        Else
            ' "###,###,##0" groups digits by three and keeps at least one digit: 1234567 prints
            ' "1,234,567" and 5 prints "5".
            Fields("M_R_MEM_11").Value = Format(Row.Item("M_R_MEM_11"), "###,###,##0")
            ' CDec fails if the column holds null.
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_11"))
        End If

        'M_URKEI
        Fields("M_URKEI_11").Value = Format(mRow_Main.Item("M_URKEI_11"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_11").Value = Format(mRow_Main.Item("M_KOSU_11"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        ' gdtbKyaku is searched here by (TENPO, TYPE) for the type row, and later by (TENPO,
        ' 99999) for the store total, so one table holds both kinds of row under one key.
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_11").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            ' Visit figures are read from the M_KYAKU_ columns and written to the M_KAI_ fields
            ' with the same suffix.
            Fields("M_KAI_11").Value = Format(Row.Item("M_KYAKU_11"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_11"))
        End If


        'M_T_MEM
        Fields("M_T_MEM_10").Value = Format(mRow_Main.Item("M_T_MEM_10"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        ' Month 10 repeats the month-11 pattern. Registered members, sales and items come from the
        ' main row; visiting members and visits come from the lookups.
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_10").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_10").Value = Format(Row.Item("M_R_MEM_10"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_10"))
        End If

        'M_URKEI
        Fields("M_URKEI_10").Value = Format(mRow_Main.Item("M_URKEI_10"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_10").Value = Format(mRow_Main.Item("M_KOSU_10"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        ' With the same key as the month-11 block, this Find returns the same gdtbKyaku row or
        ' none, so the visit months of one record are either all found or all 0.
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_10").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_10").Value = Format(Row.Item("M_KYAKU_10"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_10"))
        End If

        'M_T_MEM
        Fields("M_T_MEM_9").Value = Format(mRow_Main.Item("M_T_MEM_9"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        ' Each month block runs a new Find instead of reusing the earlier result. The outcome is
        ' the same because the key never changes within one record.
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_9").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_9").Value = Format(Row.Item("M_R_MEM_9"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_9"))
        End If

        'M_URKEI
        Fields("M_URKEI_9").Value = Format(mRow_Main.Item("M_URKEI_9"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_9").Value = Format(mRow_Main.Item("M_KOSU_9"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_9").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_9").Value = Format(Row.Item("M_KYAKU_9"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_9"))
        End If

        'M_T_MEM
        Fields("M_T_MEM_8").Value = Format(mRow_Main.Item("M_T_MEM_8"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        ' As in every block, a missing row prints "0" and leaves lngSum_R_MEM unchanged, so one
        ' absent lookup row zeros all twelve visiting-member months of this type.
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_8").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_8").Value = Format(Row.Item("M_R_MEM_8"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_8"))
        End If

        'M_URKEI
        Fields("M_URKEI_8").Value = Format(mRow_Main.Item("M_URKEI_8"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_8").Value = Format(mRow_Main.Item("M_KOSU_8"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_8").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_8").Value = Format(Row.Item("M_KYAKU_8"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_8"))
        End If


        'M_T_MEM
        Fields("M_T_MEM_7").Value = Format(mRow_Main.Item("M_T_MEM_7"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        ' Months 7 down to 1 follow the same four steps: main columns for three measures, and a
        ' lookup each for visiting members and visits.
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_7").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_7").Value = Format(Row.Item("M_R_MEM_7"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_7"))
        End If

        'M_URKEI
        Fields("M_URKEI_7").Value = Format(mRow_Main.Item("M_URKEI_7"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_7").Value = Format(mRow_Main.Item("M_KOSU_7"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_7").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_7").Value = Format(Row.Item("M_KYAKU_7"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_7"))
        End If

        'M_T_MEM
        Fields("M_T_MEM_6").Value = Format(mRow_Main.Item("M_T_MEM_6"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_6").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_6").Value = Format(Row.Item("M_R_MEM_6"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_6"))
        End If

        'M_URKEI
        Fields("M_URKEI_6").Value = Format(mRow_Main.Item("M_URKEI_6"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_6").Value = Format(mRow_Main.Item("M_KOSU_6"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_6").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_6").Value = Format(Row.Item("M_KYAKU_6"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_6"))
        End If


        'M_T_MEM
        Fields("M_T_MEM_5").Value = Format(mRow_Main.Item("M_T_MEM_5"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_5").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_5").Value = Format(Row.Item("M_R_MEM_5"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_5"))
        End If

        'M_URKEI
        Fields("M_URKEI_5").Value = Format(mRow_Main.Item("M_URKEI_5"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_5").Value = Format(mRow_Main.Item("M_KOSU_5"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_5").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_5").Value = Format(Row.Item("M_KYAKU_5"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_5"))
        End If

        'M_T_MEM
        Fields("M_T_MEM_4").Value = Format(mRow_Main.Item("M_T_MEM_4"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_4").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_4").Value = Format(Row.Item("M_R_MEM_4"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_4"))
        End If

        'M_URKEI
        Fields("M_URKEI_4").Value = Format(mRow_Main.Item("M_URKEI_4"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_4").Value = Format(mRow_Main.Item("M_KOSU_4"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_4").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_4").Value = Format(Row.Item("M_KYAKU_4"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_4"))
        End If
        'M_T_MEM
        Fields("M_T_MEM_3").Value = Format(mRow_Main.Item("M_T_MEM_3"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_3").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_3").Value = Format(Row.Item("M_R_MEM_3"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_3"))
        End If

        'M_URKEI
        Fields("M_URKEI_3").Value = Format(mRow_Main.Item("M_URKEI_3"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_3").Value = Format(mRow_Main.Item("M_KOSU_3"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_3").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_3").Value = Format(Row.Item("M_KYAKU_3"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_3"))
        End If

        'M_T_MEM
        Fields("M_T_MEM_2").Value = Format(mRow_Main.Item("M_T_MEM_2"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_2").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_2").Value = Format(Row.Item("M_R_MEM_2"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_2"))
        End If

        'M_URKEI
        Fields("M_URKEI_2").Value = Format(mRow_Main.Item("M_URKEI_2"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_2").Value = Format(mRow_Main.Item("M_KOSU_2"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_2").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_2").Value = Format(Row.Item("M_KYAKU_2"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_2"))
        End If

        'M_T_MEM
        Fields("M_T_MEM_1").Value = Format(mRow_Main.Item("M_T_MEM_1"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM_1").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            Fields("M_R_MEM_1").Value = Format(Row.Item("M_R_MEM_1"), "###,###,##0")
            ' After this block only the unsuffixed month is left to add to lngSum_R_MEM.
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM_1"))
        End If

        'M_URKEI
        Fields("M_URKEI_1").Value = Format(mRow_Main.Item("M_URKEI_1"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU_1").Value = Format(mRow_Main.Item("M_KOSU_1"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI_1").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI_1").Value = Format(Row.Item("M_KYAKU_1"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_1"))
        End If

        'M_T_MEM
        Fields("M_T_MEM").Value = Format(mRow_Main.Item("M_T_MEM"), "###,###,##0")
        'M_R_MEM
        objRow(0) = mRow_Main.Item("TENPO")
        objRow(1) = mRow_Main.Item("TYPE")
        Row = gdtbR_Kyaku.Rows.Find(objRow)
        If Row Is Nothing Then
            Fields("M_R_MEM").Value = Format(0, "###,###,##0")
            lngSum_R_MEM += 0
        Else
            ' M_R_MEM, the unsuffixed column, is the twelfth month. After it, lngSum_R_MEM holds
            ' the full twelve-month total used for M_R_MEM_SUM.
            Fields("M_R_MEM").Value = Format(Row.Item("M_R_MEM"), "###,###,##0")
            lngSum_R_MEM += CDec(Row.Item("M_R_MEM"))
        End If

        'M_URKEI
        Fields("M_URKEI").Value = Format(mRow_Main.Item("M_URKEI"), "###,###,##0")
        'M_KOSU
        Fields("M_KOSU").Value = Format(mRow_Main.Item("M_KOSU"), "###,###,##0")
        'M_KAI
        key(0) = mRow_Main.Item("TENPO")
        key(1) = mRow_Main.Item("TYPE")
        Row = gdtbKyaku.Rows.Find(key)
        If Row Is Nothing Then
            Fields("M_KAI").Value = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            Fields("M_KAI").Value = Format(Row.Item("M_KYAKU"), "###,###,##0")
            ' After M_KYAKU, lngInpCnt holds the twelve-month visit total used for M_KAI_SUM.
            lngInpCnt += CDec(Row.Item("M_KYAKU"))
        End If

        '月間計会員数 
        Fields("M_T_MEM_SUM").Value = Format(CDec(mRow_Main.Item("M_T_MEM_11")) + CDec(mRow_Main.Item("M_T_MEM_10")) + CDec(mRow_Main.Item("M_T_MEM_9")) _
                                            + CDec(mRow_Main.Item("M_T_MEM_8")) + CDec(mRow_Main.Item("M_T_MEM_7")) + CDec(mRow_Main.Item("M_T_MEM_6")) _
                                            + CDec(mRow_Main.Item("M_T_MEM_5")) + CDec(mRow_Main.Item("M_T_MEM_4")) _
                                            + CDec(mRow_Main.Item("M_T_MEM_3")) + CDec(mRow_Main.Item("M_T_MEM_2")) + CDec(mRow_Main.Item("M_T_MEM_1")) _
                                            + CDec(mRow_Main.Item("M_T_MEM")), "###,###,##0")

        ' The same total is also written to the textbox because the share calculation below reads
        ' it back from txtM_T_MEM_SUM.Text rather than from a variable.
        txtM_T_MEM_SUM.Text = Format(CDec(mRow_Main.Item("M_T_MEM_11")) + CDec(mRow_Main.Item("M_T_MEM_10")) + CDec(mRow_Main.Item("M_T_MEM_9")) _
                                    + CDec(mRow_Main.Item("M_T_MEM_8")) + CDec(mRow_Main.Item("M_T_MEM_7")) + CDec(mRow_Main.Item("M_T_MEM_6")) _
                                            + CDec(mRow_Main.Item("M_T_MEM_5")) + CDec(mRow_Main.Item("M_T_MEM_4")) _
                                            + CDec(mRow_Main.Item("M_T_MEM_3")) + CDec(mRow_Main.Item("M_T_MEM_2")) + CDec(mRow_Main.Item("M_T_MEM_1")) _
                                            + CDec(mRow_Main.Item("M_T_MEM")), "###,###,##0")

        '月間計来店会員数
        Fields("M_R_MEM_SUM").Value = Format(lngSum_R_MEM, "###,###,##0")
        ' Unlike the other totals, visiting members and visits are summed from the lookup rows, so
        ' a type missing from the lookup table totals 0.
        txtM_R_MEM_SUM.Text = Format(lngSum_R_MEM, "###,###,##0")
        '月間計売上計画売上金額
        Fields("M_URKEI_SUM").Value = Format(CDec(mRow_Main.Item("M_URKEI_11")) + CDec(mRow_Main.Item("M_URKEI_10")) + CDec(mRow_Main.Item("M_URKEI_9")) _
                                            + CDec(mRow_Main.Item("M_URKEI_8")) + CDec(mRow_Main.Item("M_URKEI_7")) + CDec(mRow_Main.Item("M_URKEI_6")) _
                                            + CDec(mRow_Main.Item("M_URKEI_5")) + CDec(mRow_Main.Item("M_URKEI_4")) _
                                            + CDec(mRow_Main.Item("M_URKEI_3")) + CDec(mRow_Main.Item("M_URKEI_2")) + CDec(mRow_Main.Item("M_URKEI_1")) _
                                            + CDec(mRow_Main.Item("M_URKEI")), "###,###,##0")

        ' "###,###,##0" rounds to whole units, and the share below divides this rounded text. A
        ' sum of 1234.6 prints as "1,235" and is read back as 1235.
        txtM_URKEI_SUM.Text = Format(CDec(mRow_Main.Item("M_URKEI_11")) + CDec(mRow_Main.Item("M_URKEI_10")) + CDec(mRow_Main.Item("M_URKEI_9")) _
                                    + CDec(mRow_Main.Item("M_URKEI_8")) + CDec(mRow_Main.Item("M_URKEI_7")) + CDec(mRow_Main.Item("M_URKEI_6")) _
                                            + CDec(mRow_Main.Item("M_URKEI_5")) + CDec(mRow_Main.Item("M_URKEI_4")) _
                                            + CDec(mRow_Main.Item("M_URKEI_3")) + CDec(mRow_Main.Item("M_URKEI_2")) + CDec(mRow_Main.Item("M_URKEI_1")) _
                                            + CDec(mRow_Main.Item("M_URKEI")), "###,###,##0")

        '月間計売上数
        Fields("M_KOSU_SUM").Value = Format(CDec(mRow_Main.Item("M_KOSU_11")) + CDec(mRow_Main.Item("M_KOSU_10")) + CDec(mRow_Main.Item("M_KOSU_9")) _
                                            + CDec(mRow_Main.Item("M_KOSU_8")) + CDec(mRow_Main.Item("M_KOSU_7")) + CDec(mRow_Main.Item("M_KOSU_6")) _
                                            + CDec(mRow_Main.Item("M_KOSU_5")) + CDec(mRow_Main.Item("M_KOSU_4")) _
                                            + CDec(mRow_Main.Item("M_KOSU_3")) + CDec(mRow_Main.Item("M_KOSU_2")) + CDec(mRow_Main.Item("M_KOSU_1")) _
                                            + CDec(mRow_Main.Item("M_KOSU")), "###,###,##0")

        ' Items sold: twelve-month total, also kept in the textbox for the share calculation.
        txtM_KOSU_SUM.Text = Format(CDec(mRow_Main.Item("M_KOSU_11")) + CDec(mRow_Main.Item("M_KOSU_10")) + CDec(mRow_Main.Item("M_KOSU_9")) _
                                    + CDec(mRow_Main.Item("M_KOSU_8")) + CDec(mRow_Main.Item("M_KOSU_7")) + CDec(mRow_Main.Item("M_KOSU_6")) _
                                            + CDec(mRow_Main.Item("M_KOSU_5")) + CDec(mRow_Main.Item("M_KOSU_4")) _
                                            + CDec(mRow_Main.Item("M_KOSU_3")) + CDec(mRow_Main.Item("M_KOSU_2")) + CDec(mRow_Main.Item("M_KOSU_1")) _
                                            + CDec(mRow_Main.Item("M_KOSU")), "###,###,##0")

        '月間計来店回数
        Fields("M_KAI_SUM").Value = Format(lngInpCnt, "###,###,##0")
        ' Visit total taken from the twelve gdtbKyaku lookups above.
        txtM_KAI_SUM.Text = Format(lngInpCnt, "###,###,##0")

        '会員数構成比() = (対象データ) / (該当月の店舗ごとの全体)
        Dim objKey(1) As Object
        ' Share = this row's twelve-month sum / the twelve-month sum of the store's total row
        ' (same TENPO, TYPE 99999) × 100, with two decimals. Example: 250 of 1,000 prints
        ' "25.00%". The total row itself gives "100.00%" when its sum is not zero. For the
        ' all-store row the key becomes (99999, 99999).
        Dim decTotal As Decimal = 0
        ' The key is built from CInt of TENPO and the fixed type 99999. For the all-store row this
        ' gives (99999, 99999), the total row of the all-store figures.
        objKey(0) = CInt(mRow_Main.Item("TENPO"))
        objKey(1) = 99999
        ' The registered-member and sales totals come from gdtbMain_Tenpo_Total, a separate table
        ' keyed like the lookups.
        Row = gdtbMain_Tenpo_Total.Rows.Find(objKey)
        ' If the store has no total row, the share prints "0.00%" instead of failing.
        If Row Is Nothing Then
            ' Format(0, "###0.00") gives "0.00", and "%" is appended, so the field reads "0.00%".
            Fields("M_T_MEM_KOUSEI").Value = Format(0, "###0.00") & "%"
        Else
            ' Denominator: twelve months of registered members from the store's total row. Each
            ' column goes through CDec, so DBNull in any month throws here.
            decTotal = CDec(Row.Item("M_T_MEM_11")) + CDec(Row.Item("M_T_MEM_10")) + CDec(Row.Item("M_T_MEM_9")) _
                                               + CDec(Row.Item("M_T_MEM_8")) + CDec(Row.Item("M_T_MEM_7")) + CDec(Row.Item("M_T_MEM_6")) _
                                               + CDec(Row.Item("M_T_MEM_5")) + CDec(Row.Item("M_T_MEM_4")) _
                                               + CDec(Row.Item("M_T_MEM_3")) + CDec(Row.Item("M_T_MEM_2")) + CDec(Row.Item("M_T_MEM_1")) _
                                               + CDec(Row.Item("M_T_MEM"))
            ' A zero numerator or a zero denominator prints "0.00%", which also keeps the division
            ' away from a zero divisor. CDec reads the grouped text back, so "1,234" gives 1234.
            If CDec(txtM_T_MEM_SUM.Text) = 0 Or decTotal = 0 Then
                ' Or evaluates both sides, so CDec of the text always runs. That text was produced
                ' by Format above, so it always parses.
                Fields("M_T_MEM_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                ' The division is done in Decimal, and the result is rounded to two places only
                ' when formatted: 2 of 3 gives 66.666… and prints "66.67%".
                Fields("M_T_MEM_KOUSEI").Value = Format(CDec(txtM_T_MEM_SUM.Text) / decTotal * 100, "###0.00") & "%"
            End If
        End If

        '来店会員数
        Dim decM_R_MEM_KOUSEI_Total As Decimal = 0
        ' objKey is filled with the same pair before each of the four total lookups, so each share
        ' block stands alone and can be moved or removed by itself.
        objKey(0) = CInt(mRow_Main.Item("TENPO"))
        objKey(1) = 99999
        ' The visiting-member total comes from gdtbR_Kyaku_Tenpo_Total, not from gdtbR_Kyaku.
        Row = gdtbR_Kyaku_Tenpo_Total.Rows.Find(objKey)
        If Row Is Nothing Then
            Fields("M_R_MEM_KOUSEI").Value = Format(0, "###0.00") & "%"
        Else
            ' Denominator: twelve M_R_MEM columns of the store's visiting-member total row, added
            ' in Decimal.
            decM_R_MEM_KOUSEI_Total = CDec(Row.Item("M_R_MEM_11")) + CDec(Row.Item("M_R_MEM_10")) + CDec(Row.Item("M_R_MEM_9")) _
                    + CDec(Row.Item("M_R_MEM_8")) + CDec(Row.Item("M_R_MEM_7")) + CDec(Row.Item("M_R_MEM_6")) _
                                                + CDec(Row.Item("M_R_MEM_5")) + CDec(Row.Item("M_R_MEM_4")) _
                                                + CDec(Row.Item("M_R_MEM_3")) + CDec(Row.Item("M_R_MEM_2")) + CDec(Row.Item("M_R_MEM_1")) _
                                                + CDec(Row.Item("M_R_MEM"))
            ' Same zero guard as for registered members: a 0 on either side prints "0.00%" and
            ' skips the division.
            If CDec(txtM_R_MEM_SUM.Text) = 0 Or decM_R_MEM_KOUSEI_Total = 0 Then
                Fields("M_R_MEM_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                ' The numerator is summed from gdtbR_Kyaku rows of this type, and the denominator
                ' from gdtbR_Kyaku_Tenpo_Total. The type shares of a store only add up to 100%
                ' when the two tables agree.
                Fields("M_R_MEM_KOUSEI").Value = Format(CDec(txtM_R_MEM_SUM.Text) / decM_R_MEM_KOUSEI_Total * 100, "###0.00") & "%"
            End If
        End If

        '売上計画売上金額構成比() = (対象データ) / (該当月の店舗ごとの全体)
        Dim decM_URKEI_KOUSEI_Total As Decimal = 0
        ' Sales-amount share: this type's twelve-month sales over the store's twelve-month sales,
        ' times 100.
        objKey(0) = CInt(mRow_Main.Item("TENPO"))
        objKey(1) = 99999
        ' The sales-amount share uses the same gdtbMain_Tenpo_Total row as registered members.
        Row = gdtbMain_Tenpo_Total.Rows.Find(objKey)
        If Row Is Nothing Then
            Fields("M_URKEI_KOUSEI").Value = Format(0, "###0.00") & "%"
        Else
            ' The sales denominator stays unrounded in Decimal, while the numerator is the rounded
            ' text read back. A type total of 500.4 reads back as 500, and against a store total
            ' of 1000 the share prints "50.00%".
            decM_URKEI_KOUSEI_Total = CDec(Row.Item("M_URKEI_11")) + CDec(Row.Item("M_URKEI_10")) + CDec(Row.Item("M_URKEI_9")) _
                                               + CDec(Row.Item("M_URKEI_8")) + CDec(Row.Item("M_URKEI_7")) + CDec(Row.Item("M_URKEI_6")) _
                                               + CDec(Row.Item("M_URKEI_5")) + CDec(Row.Item("M_URKEI_4")) _
                                               + CDec(Row.Item("M_URKEI_3")) + CDec(Row.Item("M_URKEI_2")) + CDec(Row.Item("M_URKEI_1")) _
                                               + CDec(Row.Item("M_URKEI"))
            ' A zero sales total on either side prints "0.00%".
            If CDec(txtM_URKEI_SUM.Text) = 0 Or decM_URKEI_KOUSEI_Total = 0 Then
                Fields("M_URKEI_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                ' Worked case: 750 of 3,000 gives 25, which prints "25.00%".
                Fields("M_URKEI_KOUSEI").Value = Format(CDec(txtM_URKEI_SUM.Text) / decM_URKEI_KOUSEI_Total * 100, "###0.00") & "%"
            End If
        End If

        '売上数構成比() = (対象データ) / (該当月の店舗ごとの全体)
        Dim decM_KOSU_KOUSEI_Total As Decimal = 0
        ' Items-sold share: this type's twelve-month items over the store's twelve-month items,
        ' times 100.
        objKey(0) = CInt(mRow_Main.Item("TENPO"))
        objKey(1) = 99999
        ' The items-sold share uses the same table and key.
        Row = gdtbMain_Tenpo_Total.Rows.Find(objKey)
        If Row Is Nothing Then
            Fields("M_KOSU_KOUSEI").Value = Format(0, "###0.00") & "%"
        Else
            ' Denominator: twelve M_KOSU columns of the store's total row in gdtbMain_Tenpo_Total.
            decM_KOSU_KOUSEI_Total = CDec(Row.Item("M_KOSU_11")) + CDec(Row.Item("M_KOSU_10")) + CDec(Row.Item("M_KOSU_9")) _
                                               + CDec(Row.Item("M_KOSU_8")) + CDec(Row.Item("M_KOSU_7")) + CDec(Row.Item("M_KOSU_6")) _
                                               + CDec(Row.Item("M_KOSU_5")) + CDec(Row.Item("M_KOSU_4")) _
                                               + CDec(Row.Item("M_KOSU_3")) + CDec(Row.Item("M_KOSU_2")) + CDec(Row.Item("M_KOSU_1")) _
                                               + CDec(Row.Item("M_KOSU"))
            If CDec(txtM_KOSU_SUM.Text) = 0 Or decM_KOSU_KOUSEI_Total = 0 Then
                Fields("M_KOSU_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                ' Worked case: 1 of 3 gives 33.333…, which prints "33.33%".
                Fields("M_KOSU_KOUSEI").Value = Format(CDec(txtM_KOSU_SUM.Text) / decM_KOSU_KOUSEI_Total * 100, "###0.00") & "%"
            End If
        End If

        '来店回数構成比() = (対象データ) / (該当月の店舗ごとの全体)
        Dim decM_KAI_KOUSEI_Total As Decimal = 0
        ' Visit share: this type's twelve-month visits over the store's, times 100.
        objKey(0) = CInt(mRow_Main.Item("TENPO"))
        objKey(1) = 99999
        ' The visit share reads the store total from gdtbKyaku itself. Type rows and the store
        ' total row live in one table, and this is the same row GrpFTENPO_Format prints in the
        ' footer.
        Row = gdtbKyaku.Rows.Find(objKey)
        If Row Is Nothing Then
            Fields("M_KAI_KOUSEI").Value = Format(0, "###0.00") & "%"
        Else
            ' Denominator: twelve M_KYAKU columns of the (TENPO, 99999) row of gdtbKyaku, the same
            ' row the footer prints month by month.
            decM_KAI_KOUSEI_Total = CDec(Row.Item("M_KYAKU_11")) + CDec(Row.Item("M_KYAKU_10")) + CDec(Row.Item("M_KYAKU_9")) _
                                               + CDec(Row.Item("M_KYAKU_8")) + CDec(Row.Item("M_KYAKU_7")) + CDec(Row.Item("M_KYAKU_6")) _
                                               + CDec(Row.Item("M_KYAKU_5")) + CDec(Row.Item("M_KYAKU_4")) _
                                               + CDec(Row.Item("M_KYAKU_3")) + CDec(Row.Item("M_KYAKU_2")) + CDec(Row.Item("M_KYAKU_1")) _
                                               + CDec(Row.Item("M_KYAKU"))
            ' A zero visit total on either side prints "0.00%".
            If CDec(txtM_KAI_SUM.Text) = 0 Or decM_KAI_KOUSEI_Total = 0 Then
                Fields("M_KAI_KOUSEI").Value = Format(0, "###0.00") & "%"
            Else
                ' Both the numerator and the denominator of the visit share come from gdtbKyaku.
                Fields("M_KAI_KOUSEI").Value = Format(CDec(txtM_KAI_SUM.Text) / decM_KAI_KOUSEI_Total * 100, "###0.00") & "%"
            End If
        End If

        ' mintI advances only after every field is set, so an exception above leaves mintI on this
        ' row.
        mintI = mintI + 1
        'バーカウント
        gcntFP.mcntFPintPbar(1) = mintI
        ' The display call runs once per record, right after the bar value is set.
        gcntFP.cntsubFP_Disp(6)

        ' EOF = False hands the fields set above to the engine as one record.
        eArgs.EOF = False
    End Sub

    ''' <summary>
    ''' Runs before each detail row prints. The backslash in the bookmark nests the age type under
    ''' the store in the document map. The store name is read from the header label lblH_TENPO_NM,
    ''' so the bookmark shows whatever that label holds at this point.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Worked case: with key text 123, the header label's text, and type name A, the bookmark
        ' reads (店舗：123), then the label text, then a backslash and (年齢：A).
        Me.Detail.AddBookmark("(店舗：" & Me.txtTENPO_KEY.Text & ")" & Me.lblH_TENPO_NM.Text & "\" & _
                                      "(年齢：" & Me.txtTYPE_NM.Text & ")")
        ' Rows alternate by mint明細行: 0 shaded, 1 plain, 2 shaded.
        If mint明細行 Mod 2 = 0 Then
            ' Counter values 0, 2 and 4 shade the row. Since the counter restarts at 0 for each
            ' store, that store's 1st, 3rd and 5th rows get Gainsboro.
            Me.Detail.BackColor = System.Drawing.Color.Gainsboro
        Else
            ' Nothing gives an empty color, so the row has no fill of its own.
            Me.Detail.BackColor = Nothing
        End If
        ' mint明細行 is incremented after use, so the next row gets the other shade.
        mint明細行 = mint明細行 + 1
    End Sub

    ''' <summary>
    ''' Returns the month number of dtmDate moved by intMonth months. The date is turned into text
    ''' under the current culture, the "/" are removed, and characters 5 and 6 are read. This only
    ''' gives the month when the short date pattern is yyyy/MM/dd with a zero-padded month, so the
    ''' text becomes yyyyMMdd and characters 5-6 are MM. Under any other pattern the two digits
    ''' taken are not the month.
    ''' </summary>
    Private Function fnc月取得(ByVal dtmDate As Date, ByVal intMonth As Integer) As Integer

        ' Holds the shifted date only while its month is read.
        Dim dtmToday As Date

        ' AddMonths keeps the day when it can and clamps it to the last day of a shorter month. A
        ' 31st moved back one month from month 3 lands on the last day of month 2. Clamping never
        ' moves into another month, so the month read stays right.
        dtmToday = dtmDate.AddMonths(intMonth)
        ' Worked case: a date whose text is yyyy/04/dd becomes yyyy04dd. Mid from position 5 for 2
        ' characters gives "04", and CInt turns that into 4. AddMonths crosses year ends, so an
        ' offset of -11 from month 3 lands on month 4 of the year before.
        fnc月取得 = CInt(Mid(Replace(dtmToday, "/", ""), 5, 2))

    End Function

    ''' <summary>
    ''' Fills the header captions. SubTxt年月作成 must run first because it rewrites txt年月From, which
    ''' the month labels read. lblH2 to lblH13 get month numbers running from eleven months before
    ''' the start month up to the start month itself, each followed by its configured caption. The
    ''' other labels take their caption as configured.
    ''' </summary>
    Private Sub subヘッダー項目設定処理()

        'ヘッダー項目値設定処理

        '「年月」＊３
        SubTxt年月作成()

        '帳票ヘッダー項目に元に項目名を設定します。
        '対象年月
        Dim intUpNum As Integer
        ' Entry 1 of the header caption table supplies every label in this report.
        intUpNum = 1


        ' lblH1 takes its caption alone, with no month number.
        lblH1.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm1
        ' CDate must accept the year/month text that SubTxt年月作成 wrote in "0000/00" form; if it
        ' does not, this line fails before any label is set.
        lblH2.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -11) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm2
        ' Worked case: with start month 4, offsets -11 to 0 give 5, 6, … 12, 1, 2, 3, 4 for lblH2
        ' to lblH13, so lblH3 starts with 6. The number is joined to the caption without zero
        ' padding.
        lblH3.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -10) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm3
        lblH4.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -9) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm4
        lblH5.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -8) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm5
        lblH6.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -7) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm6
        lblH7.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -6) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm7
        lblH8.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -5) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm8
        lblH9.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -4) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm9
        lblH10.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -3) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm10
        lblH11.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -2) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm11
        lblH12.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), -1) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm12
        ' Offset 0 is the start month itself: start month 4 gives "4" followed by caption 13.
        lblH13.Text = fnc月取得(CDate(gFrmプリント範囲.txt年月From.Text), 0) & gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm13
        ' lblH14 to lblH30 take their captions from entry 1 unchanged, with no month number.
        lblH14.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm14
        lblH15.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm15
        lblH16.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm16
        lblH17.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm17
        lblH18.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm18
        lblH19.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm19
        lblH20.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm20
        lblH21.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm21
        lblH22.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm22
        lblH23.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm23
        lblH24.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm24
        lblH25.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm25
        lblH26.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm26
        lblH27.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm27
        lblH28.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm28
        lblH29.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm29
        ' lblH30 is the last caption set. All thirty captions come from the same entry of
        ' gudt帳票ヘッダー項目Data.
        lblH30.Text = gudt帳票ヘッダー項目Data(intUpNum).mstrHeaderNm30


    End Sub

    ''' <summary>
    ''' Sets up the shared date helper and replaces txt年月From with the start year/month the helper
    ''' computes. The start and end are both taken from txt日付From, so the helper gets a range of a
    ''' single day.
    ''' </summary>
    Private Sub SubTxt年月作成()

        ' A local variable despite its m prefix. It lives only for this call.
        Dim mdtmSt As Date
        Dim mdtmEd As Date

        '週開始曜日、期首、締日の取得
        gobj日付管理.mint週開始 = gintIni週開始曜日
        ' The week start, period start and closing day are set on the shared helper before
        ' Fnc日付範囲取得 runs, so that call sees the current settings.
        gobj日付管理.mint期首 = gint期首
        gobj日付管理.mint締日 = gint締日

        ' CDate follows the current culture. Text that does not parse throws InvalidCastException
        ' here, after the three settings are written but before the start and end dates are.
        mdtmSt = CDate(gFrmプリント範囲.txt日付From.Text)
        ' The end date is taken from the From box as well, so it equals the start.
        mdtmEd = CDate(gFrmプリント範囲.txt日付From.Text)

        ' Turns the date text into a yyyyMMdd integer. Like fnc月取得, this relies on a yyyy/MM/dd
        ' short date pattern. An 8-digit value fits in Integer.
        gobj日付管理.mintStartDate = CInt(Replace(mdtmSt, "/", ""))
        ' The same date text gives the same integer, so mintEndDate equals mintStartDate: a date
        ' text of the form yyyy/MM/dd becomes the integer yyyyMMdd for both.
        gobj日付管理.mintEndDate = CInt(Replace(mdtmEd, "/", ""))
        ' mintStart年月度 is read only after this call, so this call must come before the textbox is
        ' overwritten.
        gobj日付管理.Fnc日付範囲取得()
        ' "0000/00" pads and splits a yyyyMM integer: 123456 prints as "1234/56". The result
        ' overwrites the form's textbox, and every later reader of txt年月From, including the header
        ' month labels, sees this value.
        gFrmプリント範囲.txt年月From.Text = Format(gobj日付管理.mintStart年月度, "0000/00")

    End Sub

    ''' <summary>
    ''' Builds the search-condition block of the header from the print range form. The first pass
    ''' collects the From/To texts of flagged items. The second pass shows them by each item's
    ''' mintIndex.
    ''' </summary>
    Private Sub sub検索条件設定処理()

        '印字指示書より
        Dim mintCntTo As Integer = 0              '検索条件の格納位置（項目番号）
        ' Slot 0 is never filled. Slot n holds item number n; slots of unflagged items stay empty.
        Dim gData(0) As FromToData

        ' The loop covers 15 items, so gudt項目Data must have entries 1 to 15.
        For j As Integer = 1 To 15    '08/11/07ロングテール・分類範囲対応
            '各項目のテキストの数分
            With gFrmプリント範囲
                mintCntTo = j - 1   '各ケースの += 1 で項目番号 j の位置へ格納する
                ' Worked case: with items 1 and 3 flagged, j = 1 sets mintCntTo to 1 and fills
                ' slot 1. j = 2 does nothing. j = 3 sets mintCntTo to 3, grows gData to 0..3 and
                ' fills slot 3, leaving slot 2 empty.
                Select Case j
                    Case 1
                        ' Only a flag value of exactly 1 counts; any other value leaves the item
                        ' out.
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ' ReDim Preserve keeps the slots already filled.
                            ReDim Preserve gData(mintCntTo)
                            ' The store range is copied as typed on the form, with no formatting.
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt店舗From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt店舗To.Text
                        End If
                    Case 2
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            ' The year/month range is captured here, before SubTxt年月作成 rewrites
                            ' txt年月From. The printed condition therefore shows what was entered on
                            ' the form.
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt年月From.Text
                            ' The To side of the year/month range is copied here as well.
                            ' SubTxt年月作成 does not touch it.
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt年月To.Text
                        End If
                    Case 3
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            ' The date range is copied as the two texts typed on the form.
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt日付From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt日付To.Text
                        End If
                    Case 4
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            ' Cases 4 to 15 each copy the From/To pair of their own box pair into
                            ' slot j.
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt大分類From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt大分類To.Text
                        End If
                    Case 5
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt分類From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt分類To.Text
                        End If
                    Case 6
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt部門From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt部門To.Text
                        End If
                    Case 7
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt仕入先From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt仕入先To.Text
                        End If
                    Case 8
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txtメーカーFrom.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txtメーカーTo.Text
                        End If
                    Case 9
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt商品From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt商品To.Text
                        End If
                    Case 10
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt得意先From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt得意先To.Text
                        End If
                    Case 11
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt担当者From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt担当者To.Text
                        End If
                    Case 12
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txtクラスFrom.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txtクラスTo.Text
                        End If
                    Case 13
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txt委託From.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txt委託To.Text
                        End If
                    Case 14
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txtレポートFrom.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txtレポートTo.Text
                        End If

                    ' After the loop, gData's upper bound equals the highest flagged item number.
                    ' When nothing is flagged, it stays at 0.
                    Case 15
                        If .gudt項目Data(j).mintFlag = 1 Then
                            mintCntTo += 1
                            ReDim Preserve gData(mintCntTo)
                            gData(mintCntTo).strFrom = gFrmプリント範囲.txtレジFrom.Text
                            gData(mintCntTo).strTo = gFrmプリント範囲.txtレジTo.Text
                        End If

                End Select
            End With
        Next

        '検索条件の設定
        lbl5.Visible = True
        ' Fixed text naming the five measures printed. Case 6 below overwrites lbl5 when that item
        ' is flagged, so this text only stays when item index 6 is off.
        lbl5.Text = "登録会員数／来店会員数／売上金額／売上点数／来店回数"    '印字（※※別途共通処理　03/11/18）

        ' Declared here and then reused as the loop variable of the second pass.
        Dim mUpCount As Integer = 0
        ' The loop walks positions 1 to 15 again, but the case is chosen by each item's mintIndex.
        ' Indexes 2 and 12 to 15 have no case here, so those items never appear in the printed
        ' conditions even when flagged.
        For mUpCount = 1 To 15 '08/11/07ロングテール・分類範囲対応
            With gFrmプリント範囲
                ' The slot a flagged item lands in depends on its mintIndex, not on its position
                ' in gudt項目Data.
                Select Case .gudt項目Data(mUpCount).mintIndex
                    ' Index 1 uses the first slot (lbl1) and reads gData(1), the store range.
                    Case 1
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            ' With a To box, the range prints as From, the Kara label, then To.
                            ' Otherwise only From prints.
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                ' The To text and the Kara label between From and To become
                                ' visible only together.
                                lbl1Kara.Visible = True
                                lbl1To.Visible = True
                                ' The slot read here is fixed per case (slot 1 in this case),
                                ' whichever mintUpCount is current. In the first pass slot n holds
                                ' item number n.
                                lbl1To.Text = gData(1).strTo
                            End If
                            ' The item name and its From text are shown whether or not there is a
                            ' To box.
                            lbl1.Visible = True
                            lbl1From.Visible = True
                            ' Any "*" is removed from the configured item name before it prints.
                            lbl1.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl1From.Text = gData(1).strFrom
                        End If
                    ' From index 3 upward, the label slot is one lower than the index: 3 goes to
                    ' lbl2, 4 to lbl3, and so on up to 11 to lbl10. Each case reads gData at its
                    ' own index.
                    Case 3
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl2Kara.Visible = True
                                lbl2To.Visible = True
                                lbl2To.Text = gData(3).strTo
                            End If
                            lbl2.Visible = True
                            lbl2From.Visible = True
                            lbl2.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl2From.Text = gData(3).strFrom
                        End If
                    Case 4
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl3Kara.Visible = True
                                lbl3To.Visible = True
                                lbl3To.Text = gData(4).strTo
                            End If
                            lbl3.Visible = True
                            lbl3From.Visible = True
                            lbl3.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl3From.Text = gData(4).strFrom
                        End If
                    Case 5
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl4Kara.Visible = True
                                lbl4To.Visible = True
                                lbl4To.Text = gData(5).strTo
                            End If
                            lbl4.Visible = True
                            lbl4From.Visible = True
                            lbl4.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl4From.Text = gData(5).strFrom
                        End If
                    ' Index 6 uses lbl5, so when it is flagged the fixed list of measures is
                    ' replaced by the item's name.
                    Case 6
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl5Kara.Visible = True
                                lbl5To.Visible = True
                                lbl5To.Text = gData(6).strTo
                            End If
                            lbl5.Visible = True
                            lbl5From.Visible = True
                            lbl5.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl5From.Text = gData(6).strFrom
                        End If
                    Case 7
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl6Kara.Visible = True
                                lbl6To.Visible = True
                                lbl6To.Text = gData(7).strTo
                            End If
                            lbl6.Visible = True
                            lbl6From.Visible = True
                            lbl6.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl6From.Text = gData(7).strFrom
                        End If
                    Case 8
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl7Kara.Visible = True
                                lbl7To.Visible = True
                                lbl7To.Text = gData(8).strTo
                            End If
                            lbl7.Visible = True
                            lbl7From.Visible = True
                            lbl7.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl7From.Text = gData(8).strFrom
                        End If
                    Case 9
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl8Kara.Visible = True
                                lbl8To.Visible = True
                                lbl8To.Text = gData(9).strTo
                            End If
                            lbl8.Visible = True
                            lbl8From.Visible = True
                            lbl8.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl8From.Text = gData(9).strFrom
                        End If
                    Case 10
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl9Kara.Visible = True
                                lbl9To.Visible = True
                                lbl9To.Text = gData(10).strTo
                            End If
                            lbl9.Visible = True
                            lbl9From.Visible = True
                            lbl9.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl9From.Text = gData(10).strFrom
                        End If
                    ' Index 11 fills lbl10, the last of the ten slots.
                    Case 11
                        If .gudt項目Data(mUpCount).mintFlag = 1 Then
                            If .gudt項目Data(mUpCount).mintToTxtFlag = 1 Then
                                lbl10Kara.Visible = True
                                lbl10To.Visible = True
                                lbl10To.Text = gData(11).strTo
                            End If
                            lbl10.Visible = True
                            lbl10From.Visible = True
                            lbl10.Text = Replace(.gudt項目Data(mUpCount).mstrName, "*", "")
                            lbl10From.Text = gData(11).strFrom
                        End If
                End Select
            End With
        Next

        'ラジオボックスの設定
        Dim intRbn As Integer
        ' Only radio group 1 is printed; group 2 produces no output.
        For intRbn = 1 To 2  'ラジオボックス数

            ' Only group 1 has any code inside its case.
            Select Case intRbn
                Case 1

                    With gudtラジオボックス項目Data(intRbn)
                        ' The group label is shown only when the group's mintFlag is 1.
                        If .mintFlag = 1 Then
                            ' The label is shown before the option check, so it stays visible even
                            ' when no option value matches.
                            lbl11.Visible = True                'ラジオボックス名称

                            ' gintRbnFlag1 values 1 to 4 pick the caption of the chosen option.
                            ' Any other value leaves lbl11 visible with its layout text.
                            If gintRbnFlag1 = 1 Then
                                ' Space(2) puts two spaces between the group name and the option
                                ' caption: name G and caption C print as "G  C".
                                lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                            ElseIf gintRbnFlag1 = 2 Then
                                lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                            ElseIf gintRbnFlag1 = 3 Then
                                lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                            ElseIf gintRbnFlag1 = 4 Then
                                lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                            End If
                        End If
                    End With

                ' Group 2 opens a With block that contains nothing.
                Case 2
                    With gudtラジオボックス項目Data(intRbn)
                    End With
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Store footer. It prints the store's visit counts month by month from gdtbKyaku's row keyed
    ''' (TENPO, 99999), then their twelve-month total, summed in lngInpCnt as in FetchData. Every
    ''' month block repeats the same Find with the same key, so all of them see the same row or all
    ''' see none.
    ''' </summary>
    Private Sub GrpFTENPO_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpFTENPO.Format
        '店舗合計の来店回数
        Dim lngInpCnt As Decimal = 0
        'M_KAI
        Dim obj(1) As Object
        ' Row is reused by all twelve lookups below, and each block reads it right after its own
        ' Find.
        Dim Row As DataRow
        ' The store code comes from txtTENPO_KEY, the key of the last detail row printed, which is
        ' the store this footer closes (mRow_Main already holds the next store's row when the
        ' engine fetches ahead). The total row of that store, with type 99999, is the one read.
        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        ' Worked case: for the all-store group, txtTENPO_KEY holds 99999, so the key becomes
        ' (99999, 99999), the same total row FetchData used for that group's visit share.
        obj(1) = 99999

        ' Find matches the pair against gdtbKyaku's two-column primary key, as the detail lookups
        ' do.
        Row = gdtbKyaku.Rows.Find(obj)
        ' With no total row the month prints 0 and adds nothing, so a store without visit data
        ' shows zeros.
        If Row Is Nothing Then
            ' A missing total row prints "0" for this month and leaves lngInpCnt unchanged.
            txtTENPO_M_KAI_11.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            ' M_KYAKU_11 of the total row goes to txtTENPO_M_KAI_11. The other months pair their
            ' suffixes the same way.
            txtTENPO_M_KAI_11.Text = Format(Row.Item("M_KYAKU_11"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_11"))
        End If

        ' The key is rebuilt with the same values before each Find, so each month block stands
        ' alone.
        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_10.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_10.Text = Format(Row.Item("M_KYAKU_10"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_10"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_9.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_9.Text = Format(Row.Item("M_KYAKU_9"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_9"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_8.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_8.Text = Format(Row.Item("M_KYAKU_8"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_8"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_7.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_7.Text = Format(Row.Item("M_KYAKU_7"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_7"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_6.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_6.Text = Format(Row.Item("M_KYAKU_6"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_6"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_5.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_5.Text = Format(Row.Item("M_KYAKU_5"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_5"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_4.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_4.Text = Format(Row.Item("M_KYAKU_4"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_4"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_3.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_3.Text = Format(Row.Item("M_KYAKU_3"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_3"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_2.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_2.Text = Format(Row.Item("M_KYAKU_2"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_2"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI_1.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            txtTENPO_M_KAI_1.Text = Format(Row.Item("M_KYAKU_1"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU_1"))
        End If

        obj(0) = CInt(Me.txtTENPO_KEY.Text)
        obj(1) = 99999

        Row = gdtbKyaku.Rows.Find(obj)
        If Row Is Nothing Then
            txtTENPO_M_KAI.Text = Format(0, "###,###,##0")
            lngInpCnt += 0
        Else
            ' The unsuffixed month is the twelfth value. After it, lngInpCnt holds the total
            ' written to txtTENPO_M_KAI_SUM.
            txtTENPO_M_KAI.Text = Format(Row.Item("M_KYAKU"), "###,###,##0")
            lngInpCnt += CDec(Row.Item("M_KYAKU"))
        End If

        ' Twelve-month total of the footer months. mint明細行 is set back to 0 right after, so the
        ' next store's first detail row is shaded.
        txtTENPO_M_KAI_SUM.Text = Format(lngInpCnt, "###,###,##0")
        '明細行カウンタを初期化
        mint明細行 = 0

    End Sub

End Class
