' ActiveReports エンジンの代替（スタブ）です。本物のエンジンは入手できないため、帳票が呼ぶメンバーだけを持ち、
' 埋込レイアウトの読込、DataInitialize / FetchData の呼出し、グループの開閉と各セクションの印字（テキスト）を行います。

''' <summary>帳票の基底クラス</summary>
Public Class ActiveReport

    Public Event DataInitialize As EventHandler
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public ReadOnly Property Sections As New SectionCollection
    Public ReadOnly Property Fields As New FieldCollection
    Public ReadOnly Property Document As New Document.Document

    Private mobjPage As Document.Page               '印字中のページ

    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean
    End Class

    ''' <summary>
    ''' 型のアセンブリに埋め込まれたレイアウトを読み、セクションとコントロールをファイル順に作ります。
    ''' 要素名が型名、属性名がプロパティ名です。
    ''' </summary>
    Public Sub LoadLayout(ByVal objType As Type, ByVal strName As String)
        Dim xmlLayout As New XmlDocument
        Using objStream = objType.Assembly.GetManifestResourceStream(strName)
            If objStream Is Nothing Then Throw New ArgumentException("レイアウトが埋め込まれていません: " & strName)
            xmlLayout.Load(objStream)
        End Using
        For Each xmlSection As XmlElement In xmlLayout.DocumentElement.SelectNodes("*")
            Dim objSection = CType(fncCreate(xmlSection), Section)
            objSection.mobjDocument = Document
            For Each xmlControl As XmlElement In xmlSection.SelectNodes("*")
                objSection.Controls.Add(CType(fncCreate(xmlControl), ReportControl))
            Next
            Sections.Add(objSection)
        Next
    End Sub

    Private Function fncCreate(ByVal xmlNode As XmlElement) As Object
        Dim obj = Activator.CreateInstance(GetType(ActiveReport).Assembly.GetType("DataDynamics.ActiveReports." & xmlNode.Name, True))
        For Each xmlAttr As XmlAttribute In xmlNode.Attributes
            Dim objProperty = obj.GetType.GetProperty(xmlAttr.Name)
            objProperty.SetValue(obj, Convert.ChangeType(xmlAttr.Value, objProperty.PropertyType, CultureInfo.InvariantCulture))
        Next
        Return obj
    End Function

    ''' <summary>
    ''' DataInitialize の後、EOF まで FetchData を呼びます。DataField を持つ GroupHeader がグループを開き、
    ''' その値が前のレコードと変わると、そのレベルから内側のグループを閉じて（フッターは内側から）開き直します。
    ''' EOF で開いているグループをすべて閉じ、最後に ReportFooter を印字します。
    ''' </summary>
    Public Sub Run()
        Dim lstHeader = Sections.OfType(Of GroupHeader).Where(Function(s) s.DataField <> "").ToList
        ' ヘッダーとフッターは位置で対になる（一番外側のヘッダーと一番外側のフッター）
        Dim lstFooter = Sections.OfType(Of GroupFooter).Reverse.ToList
        Dim objDetail = Sections.OfType(Of Detail).First
        Dim dicBefore As Dictionary(Of String, Object) = Nothing

        mobjPage = New Document.Page
        Document.Pages.Add(mobjPage)
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            If eArgs.EOF Then Exit Do
            Dim dicValue = Fields.ToDictionary(Function(f) f.Name, Function(f) f.Value)
            Dim intLevel = lstHeader.FindIndex(Function(h) dicBefore Is Nothing OrElse Not Equals(dicValue(h.DataField), dicBefore(h.DataField)))
            If intLevel < 0 Then intLevel = lstHeader.Count
            If dicBefore IsNot Nothing Then subClose(lstFooter, intLevel, dicBefore)
            For intIdx = intLevel To lstHeader.Count - 1
                If lstHeader(intIdx).NewPage AndAlso mobjPage.Lines.Count > 0 Then
                    mobjPage = New Document.Page
                    Document.Pages.Add(mobjPage)
                End If
                lstHeader(intIdx).mintGroupStartPage = Document.Pages.Count
                subPrint(lstHeader(intIdx), dicValue)
            Next
            subPrint(objDetail, dicValue)
            dicBefore = dicValue
        Loop
        If dicBefore IsNot Nothing Then subClose(lstFooter, 0, dicBefore)
        subPrint(Sections.OfType(Of ReportFooter).First, If(dicBefore, New Dictionary(Of String, Object)))
    End Sub

    ''' <summary>intLevel から内側のグループのフッターを、内側から順に、そのグループ最後のレコードの値で印字します</summary>
    Private Sub subClose(ByVal lstFooter As List(Of GroupFooter), ByVal intLevel As Integer, ByVal dicValue As Dictionary(Of String, Object))
        For intIdx = lstFooter.Count - 1 To intLevel Step -1
            subPrint(lstFooter(intIdx), dicValue)
        Next
    End Sub

    ''' <summary>
    ''' コントロールに値を入れて Format を起こし、表示中なら印字します。
    ''' Top ごとに 1 行、表示中のコントロールのテキストを Left の順にタブで区切ります。
    ''' </summary>
    Private Sub subPrint(ByVal objSection As Section, ByVal dicValue As Dictionary(Of String, Object))
        For Each objControl In objSection.Controls
            If objControl.DataField <> "" AndAlso dicValue.ContainsKey(objControl.DataField) Then
                objControl.Text = Convert.ToString(dicValue(objControl.DataField))
            End If
            Dim txtPage = TryCast(objControl, TextBox)
            If txtPage IsNot Nothing AndAlso txtPage.PageCount Then
                ' ページ番号（SummaryRunning.All は全ページ通し、それ以外はグループ内）
                txtPage.Text = CStr(Document.Pages.Count - If(txtPage.SummaryRunning = SummaryRunning.All, 0, objSection.mintGroupStartPage - 1))
            End If
        Next
        objSection.subFormat()
        If Not objSection.Visible Then Exit Sub

        If Not objSection.BackColor.IsEmpty Then mobjPage.Lines.Add("BackColor=" & objSection.BackColor.Name)
        For Each grpLine In objSection.Controls.Where(Function(c) c.Visible AndAlso c.Text <> "").GroupBy(Function(c) c.Top).OrderBy(Function(g) g.Key)
            mobjPage.Lines.Add(String.Join(vbTab, grpLine.OrderBy(Function(c) c.Left).Select(Function(c) c.Text)))
        Next
    End Sub

End Class

Public Class Field
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class FieldCollection
    Inherits KeyedCollection(Of String, Field)

    Public Overloads Sub Add(ByVal strName As String)
        Add(New Field With {.Name = strName})
    End Sub

    Protected Overrides Function GetKeyForItem(ByVal objItem As Field) As String
        Return objItem.Name
    End Function
End Class

Public Class SectionCollection
    Inherits KeyedCollection(Of String, Section)

    Protected Overrides Function GetKeyForItem(ByVal objItem As Section) As String
        Return objItem.Name
    End Function
End Class

''' <summary>セクション。Controls(n) はレイアウトで n 番目のコントロールです</summary>
Public Class Section
    Public Event Format As EventHandler
    Public Property Name As String
    Public Property Visible As Boolean = True
    Public Property BackColor As Color
    Public ReadOnly Property Controls As New List(Of ReportControl)
    Friend mobjDocument As Document.Document
    Friend mintGroupStartPage As Integer = 1        'グループの開始ページ

    Friend Sub subFormat()
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub
End Class

Public Class ReportHeader
    Inherits Section
End Class

Public Class PageHeader
    Inherits Section
End Class

Public Class GroupHeader
    Inherits Section
    Public Property DataField As String = ""
    Public Property NewPage As Boolean              '改ページしてから印字
End Class

Public Class Detail
    Inherits Section

    Public Sub AddBookmark(ByVal strText As String)
        mobjDocument.Bookmarks.Add(strText)
    End Sub
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

Public Class ReportFooter
    Inherits Section
End Class

Public MustInherit Class ReportControl
    Public Property Name As String
    Public Property Left As Single
    Public Property Top As Single
    Public Property Visible As Boolean = True
    Public Property Text As String = ""
    Public Property DataField As String = ""
End Class

Public Class Label
    Inherits ReportControl
End Class

Public Class TextBox
    Inherits ReportControl
    Public Property SummaryRunning As SummaryRunning
    Public Property PageCount As Boolean            'ページ番号を表示する
End Class

Public Class Line
    Inherits ReportControl
End Class

Public Enum SummaryRunning
    None
    All
End Enum

Namespace Document

    ''' <summary>印字結果：ページごとの行と、しおり</summary>
    Public Class Document
        Public ReadOnly Property Pages As New List(Of Page)
        Public ReadOnly Property Bookmarks As New List(Of String)
    End Class

    Public Class Page
        Public ReadOnly Property Lines As New List(Of String)
    End Class

End Namespace
