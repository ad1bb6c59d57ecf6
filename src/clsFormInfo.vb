'-----------------------------------------------------------------------+
'  機能  : ウィンドウサイズ、位置の保存と復元(フォーム名.pos)          |
'-----------------------------------------------------------------------+
Public Class clsFormInfo

    ''' <summary>
    ''' Writes the bounds and window state as one comma-separated line in aName.pos; for example
    ''' (120, 80, 900, 420, Normal) becomes "120,80,900,420,0".
    ''' </summary>
    Public Shared Sub SaveFormSize(ByVal aName As String, ByVal aLeft As Integer, ByVal aTop As Integer, _
                                   ByVal aWidth As Integer, ByVal aHeight As Integer, ByVal aWState As FormWindowState)
        Dim aPath As String = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, aName & ".pos")
        System.IO.File.WriteAllText(aPath, String.Join(",", aLeft, aTop, aWidth, aHeight, CInt(aWState)))
    End Sub

    ''' <summary>
    ''' Reverses SaveFormSize, so the fields must stay in the order left, top, width, height, state.
    ''' </summary>
    Public Shared Sub ReadFormSize(ByVal aName As String, ByRef aLeft As Integer, ByRef aTop As Integer, _
                                   ByRef aWidth As Integer, ByRef aHeight As Integer, ByRef aWState As FormWindowState)
        Dim aPath As String = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, aName & ".pos")
        If Not System.IO.File.Exists(aPath) Then
            '未保存時はデザイナのサイズ
            aLeft = 50
            aTop = 50
            aWidth = 1026
            aHeight = 388
            aWState = FormWindowState.Normal
            Exit Sub
        End If
        ' Five fields are read without checks; a short or non-numeric file makes the indexing or
        ' CInt throw.
        Dim aValue() As String = System.IO.File.ReadAllText(aPath).Split(","c)
        aLeft = CInt(aValue(0))
        aTop = CInt(aValue(1))
        aWidth = CInt(aValue(2))
        aHeight = CInt(aValue(3))
        ' The stored integer is cast back to FormWindowState without a range check.
        aWState = CType(CInt(aValue(4)), FormWindowState)
    End Sub

End Class
