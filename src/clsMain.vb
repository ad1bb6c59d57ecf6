'-----------------------------------------------------------------------+
'  機能  : プログラムの開始                                            |
'-----------------------------------------------------------------------+
Public Class clsMain

    'プログラムのタイトル
    Public Const ProgTitle As String = "WEBエンコード/デコード"

    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        '環境設定の読込み
        clsEnv.deserialize()
        ' Settings are loaded first, so clsEnv.Fields already holds saved values when frmMain is
        ' created.
        Application.Run(New frmMain)
    End Sub

End Class
