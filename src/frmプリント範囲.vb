''' プリント範囲画面：印字する範囲の入力
Public Class frmプリント範囲
    Inherits Form

    Public gudt項目Data(15) As 項目Data            '項目の設定（1～15）

    Public txt店舗From As New TextBox
    Public txt店舗To As New TextBox
    Public txt年月From As New TextBox
    Public txt年月To As New TextBox
    Public txt日付From As New TextBox
    Public txt日付To As New TextBox
    Public txt大分類From As New TextBox
    Public txt大分類To As New TextBox
    Public txt分類From As New TextBox
    Public txt分類To As New TextBox
    Public txt部門From As New TextBox
    Public txt部門To As New TextBox
    Public txt仕入先From As New TextBox
    Public txt仕入先To As New TextBox
    Public txtメーカーFrom As New TextBox
    Public txtメーカーTo As New TextBox
    Public txt商品From As New TextBox
    Public txt商品To As New TextBox
    Public txt得意先From As New TextBox
    Public txt得意先To As New TextBox
    Public txt担当者From As New TextBox
    Public txt担当者To As New TextBox
    Public txtクラスFrom As New TextBox
    Public txtクラスTo As New TextBox
    Public txt委託From As New TextBox
    Public txt委託To As New TextBox
    Public txtレポートFrom As New TextBox
    Public txtレポートTo As New TextBox
    Public txtレジFrom As New TextBox
    Public txtレジTo As New TextBox

End Class
