''' <summary>
''' 出納簿入力(Formm02)の明細グリッド。Enter キーで Tab と同じく右のセルへ進む
''' （標準の DataGridView は下の行へ進む）。Formm02 の KeyDown / CellEndEdit が送る
''' 追加の {TAB} は、この「Enter で右へ一つ」を前提に列を飛ばしている。
''' </summary>
Public Class DataGridViewEx
    Inherits DataGridView

    ' 編集中（セルのテキストボックス内）の Enter
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If (keyData And Keys.KeyCode) = Keys.Enter Then
            Return Me.ProcessTabKey(keyData)
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ' 編集していない時の Enter（KeyDown イベントの後に呼ばれる）
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
        If e.KeyCode = Keys.Enter Then
            Return Me.ProcessTabKey(e.KeyData)
        End If
        Return MyBase.ProcessDataGridViewKey(e)
    End Function

End Class
