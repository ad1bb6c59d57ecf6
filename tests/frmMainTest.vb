'-----------------------------------------------------------------------+
'  機能  : frmMainの各機能のテスト(プログラムと同じくfrmMainを表示)    |
'-----------------------------------------------------------------------+
Public Class frmMainTest
    Implements IDisposable

    ''' <summary>
    ''' Form driven by most tests; xUnit builds a new test instance per test, so each gets a fresh
    ''' form that Dispose closes.
    ''' </summary>
    Private mForm As frmMain

    Public Sub New()
        mForm = New frmMain
        ' Showing the form runs its Load handler and makes its buttons clickable for PerformClick.
        mForm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mForm.Close()
    End Sub

    Private Shared Function Ctl(ByVal aForm As Form, ByVal aName As String) As Control
        ' Finds only direct children of the form by Name and returns Nothing for a missing or
        ' nested control.
        Return aForm.Controls(aName)
    End Function

    Private Shared Function Status(ByVal aForm As Form) As String
        ' Reads the label named stsLabel inside StatusStrip1, where the form shows its hint text.
        Return CType(Ctl(aForm, "StatusStrip1"), StatusStrip).Items("stsLabel").Text
    End Function

    Private Shared Function FilePath(ByVal aName As String) As String
        Return System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, aName)
    End Function

    '変換方法、文字コード、チェックを設定して変換し、出力を返す
    Private Function Change(ByVal aMethod As String, ByVal aChrCode As String, ByVal aIn As String, _
                            Optional ByVal aChkGet As Boolean = False, Optional ByVal aChkUni As Boolean = False) As String
        ' Every value goes through the controls, so the form's own change handlers run as they
        ' would for a user.
        Ctl(mForm, "cmbMethod").Text = aMethod
        Ctl(mForm, "cmbChrCode").Text = aChrCode
        CType(Ctl(mForm, "chkGet"), CheckBox).Checked = aChkGet
        CType(Ctl(mForm, "chkUni"), CheckBox).Checked = aChkUni
        Ctl(mForm, "txtIn").Text = aIn
        ' PerformClick raises Click synchronously, so txtOut is already filled when read on the
        ' next line.
        CType(Ctl(mForm, "btnChange"), Button).PerformClick()
        Return Ctl(mForm, "txtOut").Text
    End Function

    <Fact>
    Public Sub UrlEncodeWhole()
        ' Without chkGet the whole string is encoded, including ? and =; the space becomes + and あ
        ' becomes its Shift-JIS bytes 82 A0.
        Assert.Equal("a.php%3Fx%3D%82%A0+b", Change("URLエンコード", "SHIFT-JIS", "a.php?x=あ b"))
    End Sub

    <Fact>
    Public Sub UrlEncodeGetParameters()
        ' With chkGet only parameter values are encoded and ?, = and & stay; あ is two bytes in
        ' Shift-JIS but three (E3 81 82) in UTF-8.
        Assert.Equal("a.php?x=%82%A0&y=1+2", Change("URLエンコード", "SHIFT-JIS", "a.php?x=あ&y=1 2", True))
        Assert.Equal("a.php?x=%E3%81%82&y=1+2", Change("URLエンコード", "UTF-8", "a.php?x=あ&y=1 2", True))
    End Sub

    <Fact>
    Public Sub UrlDecode()
        Assert.Equal("あ b", Change("URLデコード", "SHIFT-JIS", "%82%A0+b"))
    End Sub

    <Fact>
    Public Sub HtmlEncodeDecode()
        ' The single quote becomes the numeric entity &#39;, and the next line checks the round
        ' trip.
        Assert.Equal("&lt;a href=&#39;x&#39;&gt;&amp;", Change("HTMLエンコード", "SHIFT-JIS", "<a href='x'>&"))
        Assert.Equal("<a href='x'>&", Change("HTMLデコード", "SHIFT-JIS", "&lt;a href=&#39;x&#39;&gt;&amp;"))
    End Sub

    <Fact>
    Public Sub Base64EncodeDecode()
        ' Nine UTF-8 bytes, three per character, give exactly twelve Base64 characters with no
        ' padding; the decode case shows embedded line breaks are ignored.
        Assert.Equal("44GC44GE44GG", Change("BASE64エンコード", "UTF-8", "あいう"))
        Assert.Equal("あいう", Change("BASE64デコード", "UTF-8", "44GC44G" & vbCrLf & "E44GG"))
    End Sub

    <Fact>
    Public Sub QuotedPrintableEncodeDecode()
        ' The = sign is escaped as =3D and non-ASCII bytes become =XX, while the space stays
        ' literal.
        Assert.Equal("a=3Db =82=A0", Change("QuotedPrintableエンコード", "SHIFT-JIS", "a=b あ"))
        Assert.Equal("a=b あ", Change("QuotedPrintableデコード", "SHIFT-JIS", "a=3Db =82=A0"))
        ' A trailing = before CRLF is a soft line break and is removed on decode.
        Assert.Equal("abcd", Change("QuotedPrintableデコード", "SHIFT-JIS", "ab=" & vbCrLf & "cd"))
        ' 「+」と「%」付きの文字はそのまま残る
        Assert.Equal("1+1=2 %41", Change("QuotedPrintableデコード", "SHIFT-JIS", "1+1=3D2 %41"))
        ' システムのコードページにない文字もエンコードされる
        Assert.Equal("=ED=95=9C=C3=A9=F0=9F=98=80", Change("QuotedPrintableエンコード", "UTF-8", "한é😀"))
    End Sub

    <Fact>
    Public Sub HexCodes()
        ' Each byte becomes two hex digits separated by spaces, and after the CR LF bytes 0D 0A a
        ' new output line starts; with UNICODE and chkUni each character becomes %u plus four hex
        ' digits.
        Assert.Equal("82 A0 61 0D 0A" & vbCrLf & "62", Change("文字→コード(HEX)", "SHIFT-JIS", "あa" & vbCrLf & "b"))
        Assert.Equal("あa" & vbCrLf & "b", Change("コード(HEX)→文字", "SHIFT-JIS", "82 A0 61 0D 0A" & vbCrLf & "62"))
        Assert.Equal("%u3042%u3044", Change("文字→コード(HEX)", "UNICODE", "あい", False, True))
        Assert.Equal("あい", Change("コード(HEX)→文字", "UNICODE", "%u3042%u3044", False, True))
    End Sub

    <Fact>
    Public Sub DecCodes()
        ' Decimal codes are zero-padded to three digits, so A is 065 and the Shift-JIS bytes of あ
        ' are 130 160.
        Assert.Equal("065 130 160", Change("文字→コード(DEC)", "SHIFT-JIS", "Aあ"))
        Assert.Equal("Aあ", Change("コード(DEC)→文字", "SHIFT-JIS", "065 130 160"))
    End Sub

    <Fact>
    Public Sub ClearAndOutputToInput()
        Change("URLエンコード", "SHIFT-JIS", "あ")
        ' Moving output to input also empties the output, switches to the matching decode method
        ' and updates the hint; the clear that follows must empty both boxes.
        CType(Ctl(mForm, "btnOutToIn"), Button).PerformClick()
        Assert.Equal("%82%A0", Ctl(mForm, "txtIn").Text)
        Assert.Equal("", Ctl(mForm, "txtOut").Text)
        Assert.Equal("URLデコード", Ctl(mForm, "cmbMethod").Text)
        Assert.Equal("入力テキストボックスにデコードしたいテキスト(URL)を入力してください", Status(mForm))

        CType(Ctl(mForm, "btnChange"), Button).PerformClick()
        CType(Ctl(mForm, "btnClear"), Button).PerformClick()
        Assert.Equal("", Ctl(mForm, "txtIn").Text)
        Assert.Equal("", Ctl(mForm, "txtOut").Text)
    End Sub

    <Fact>
    Public Sub MethodAndCharacterSetRules()
        ' Setting the combo text fires the form's handlers: an HTML method disables the character
        ' code choice, and with HEX-to-character chkUni is enabled only once UNICODE is chosen.
        Ctl(mForm, "cmbMethod").Text = "HTMLエンコード"
        Assert.False(Ctl(mForm, "cmbChrCode").Enabled)
        Assert.Equal("入力テキストボックスにエンコードしたいテキスト(HTML)を入力してください", Status(mForm))

        Ctl(mForm, "cmbMethod").Text = "コード(HEX)→文字"
        Ctl(mForm, "cmbChrCode").Text = "SHIFT-JIS"
        Assert.True(Ctl(mForm, "cmbChrCode").Enabled)
        Assert.False(Ctl(mForm, "chkUni").Enabled)
        Ctl(mForm, "cmbChrCode").Text = "UNICODE"
        Assert.True(Ctl(mForm, "chkUni").Enabled)
        CType(Ctl(mForm, "chkUni"), CheckBox).Checked = True
        Assert.Equal("入力テキストボックスに文字表示したいテキスト(文字コード2Byte[16進4桁:%u9999形式]の繰り返し)を入力してください", Status(mForm))
    End Sub

    <Fact>
    Public Sub CtrlASelectsAll()
        Dim aBox As TextBox = CType(Ctl(mForm, "txtIn"), TextBox)
        aBox.Text = "abcdef"
        aBox.Select(0, 0)
        ' KeyDownイベントを発生させる
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(aBox, New Object() {New KeyEventArgs(Keys.Control Or Keys.A)})
        Assert.Equal(aBox.Text.Length, aBox.SelectionLength)
    End Sub

    <Fact>
    Public Sub SettingsAndBoundsComeBack()
        ' Deleting both files starts from defaults; the settings chosen next must then come back
        ' through deserialize into a second form.
        System.IO.File.Delete(FilePath("FenleTix.xml"))
        System.IO.File.Delete(FilePath("frmMain.pos"))
        Assert.Equal("%u3042%u3044", Change("文字→コード(HEX)", "UNICODE", "あい", False, True))

        clsEnv.deserialize()
        Dim aForm As New frmMain
        aForm.Show()
        Assert.Equal("WEBエンコード/デコード (Ver.1.0.0)", aForm.Text)
        Assert.Equal("文字→コード(HEX)", Ctl(aForm, "cmbMethod").Text)
        Assert.Equal("UNICODE", Ctl(aForm, "cmbChrCode").Text)
        Assert.True(CType(Ctl(aForm, "chkUni"), CheckBox).Checked)
        Assert.True(Ctl(aForm, "chkUni").Enabled)
        Assert.Equal("入力テキストボックスに文字コード(HEX)表示したいテキスト(文字列)を入力してください", Status(aForm))
        ' These bounds must survive closing and reopening the form, which goes through
        ' frmMain.pos.
        aForm.SetBounds(120, 80, 900, 420)
        aForm.Close()

        aForm = New frmMain
        aForm.Show()
        Assert.Equal(New Drawing.Rectangle(120, 80, 900, 420), aForm.Bounds)
        aForm.Close()
    End Sub

    <Fact>
    Public Sub TraceLogGetsStartEndAndErrors()
        System.IO.File.Delete(FilePath("TraceLog.txt"))
        Dim aForm As New frmMain
        aForm.Show()
        aForm.Close()

        ' システムエラーのメッセージボックスをタイマーで閉じる
        Dim aTimer As New Timer With {.Interval = 200}
        ' The error box is modal and would block Change; this Tick runs on the UI thread
        ' meanwhile, closes the first open form other than mForm and stops the timer.
        AddHandler aTimer.Tick, Sub()
                                    For Each aOpen As Form In Application.OpenForms
                                        If aOpen IsNot mForm Then aOpen.Close() : aTimer.Stop() : Exit For
                                    Next
                                End Sub
        aTimer.Start()
        ' "@@@" is not valid Base64, so the conversion fails and the form logs the exception.
        Change("BASE64デコード", "SHIFT-JIS", "@@@")

        ' The log must hold the Load and FormClosed entries of the separate form plus the failing
        ' handler's name and stack-trace line.
        Dim aLog As String = System.IO.File.ReadAllText(FilePath("TraceLog.txt"))
        Assert.Contains("FenleTix.frmMain.frmMain_Load-----開始-----", aLog)
        Assert.Contains("FenleTix.frmMain.frmMain_FormClosed-----終了-----", aLog)
        Assert.Contains("FenleTix.frmMain.btnChange_Click", aLog)
        Assert.Contains("at FenleTix.frmMain.btnChange_Click", aLog)
    End Sub

End Class
