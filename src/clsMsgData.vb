' Keeps the program's fixed user messages in a SortedList keyed by integer number: Init builds the
' list, GetMsg looks up a text by its number, and Final empties the list and drops it.
Option Strict On
Option Explicit On

Public Class clsMsgData

    Private slMsgData As SortedList

    'メッセージの取得


    Public Sub Init()
        Call subMakeMSG()
    End Sub

    Public Function GetMsg(pintNo As Integer) As String
        ' Only keys 0 to 23 exist. A missing key makes Item return Nothing and ToString then
        ' throws, as does any call before Init or after Final.
        Return slMsgData.Item(pintNo).ToString
    End Function

    Public Sub Final()
        slMsgData.Clear()
        slMsgData = Nothing
    End Sub

    Private Sub subMakeMSG()
        Dim sl As SortedList

        ' A fresh list on each Init means that calling Init twice replaces the messages instead of
        ' failing on duplicate keys from Add.
        slMsgData = New SortedList
        sl = slMsgData

        sl.Clear()
        ' Message 0 is padded with two line breaks on each side.
        sl.Add(0, System.Environment.NewLine + System.Environment.NewLine + "異常が発生しました" + System.Environment.NewLine + System.Environment.NewLine)

        sl.Add(1, "お気に入り取込を開始します。よろしいですか？")
        sl.Add(2, "１件も選択されていません")
        sl.Add(3, "設定を保存して終了しますか？")

        sl.Add(4, "お気に入りHTMLを作成します。よろしいですか？")
        sl.Add(5, "お気に入りHTML作成しました")

        sl.Add(6, "設定の変更を保存しますか？")

        sl.Add(7, "設定の変更をしました")

        sl.Add(8, "一覧が複数選択されています")
        sl.Add(9, "区分は空白で登録できません")
        sl.Add(10, "URLは空白で登録できません")

        sl.Add(11, "区分は空白で修正できません")
        sl.Add(12, "一覧が選択されていません")
        sl.Add(13, "URLは空白で修正できません")
        sl.Add(14, "URLを削除します。よろしいですか？")
        sl.Add(15, "区分を削除します。よろしいですか？")
        sl.Add(16, "出力先が存在しません")
        sl.Add(17, "リンク切チェックをキャンセルしました")
        sl.Add(18, "リンク切チェックをキャンセルしますか？")

        sl.Add(19, "現在の設定情報はすべて無くなります。よろしいですか？") '新規

        sl.Add(20, "タイムアウトの入力が不正です。")  '設定
        sl.Add(21, "PORTの入力が不正です。")  '設定
        sl.Add(22, "アドレスの入力が不正です。")  '設定
        sl.Add(23, "お気に入りHTML作成に失敗しました")

        sl = Nothing
    End Sub


End Class
