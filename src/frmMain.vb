''' <summary>
''' Main window of a text conversion tool that turns the input box text into the output box text by
''' URL, HTML, Base64, quoted-printable, or hexadecimal or decimal byte-code conversion. The method
''' combo chooses the conversion and the character-code combo names the encoding. Load restores
''' window geometry from clsFormInfo and the last settings from clsEnv, then calls
''' cmbMethod_SelectedIndexChanged so the enabled controls and status text match. Each conversion
''' saves the settings back through clsEnv.serialize, and closing saves the geometry. Every handler
''' reads its own class and method name from the stack and passes any exception to SystemError,
''' which logs it and shows a message box.
''' </summary>
Public Class frmMain

#Region "フォームイベント"

    ''' <summary>
    ''' Runs once at startup: sets the title, restores size, position and window state, then
    ''' restores the four settings and refreshes the dependent controls.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim aClassName As String
        Dim aMethodName As String
        ' Frame 0 is the running method itself, so the logged name always follows the method
        ' without being typed in by hand; every handler in this class uses the same pattern.
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Dim aWidth As Integer, aHeight As Integer
        Dim aTop As Integer, aLeft As Integer
        Dim aWState As System.Windows.Forms.FormWindowState

        Try
            'タイトル表示
            Dim fv As System.Diagnostics.FileVersionInfo
            fv = System.Diagnostics.FileVersionInfo.GetVersionInfo( _
                    System.Reflection.Assembly.GetExecutingAssembly.Location)
            ' The version shown in the title is the product version of the executing assembly's
            ' file on disk.
            Me.Text = clsMain.ProgTitle & " (Ver." & fv.ProductVersion & ")"

            WriteTraceLog(aClassName & "." & aMethodName & "-----開始-----")

            'ウィンドウサイズ、位置の復元
            clsFormInfo.ReadFormSize(Me.Name, aLeft, aTop, aWidth, aHeight, aWState)
            ' The bounds are set first and the window state last, so the restored values become
            ' the normal-state bounds even when the form then opens maximized or minimized.
            Me.Left = aLeft
            Me.Top = aTop
            Me.Width = aWidth
            Me.Height = aHeight
            Me.WindowState = aWState

            '環境設定の復元
            cmbMethod.Text = clsEnv.Fields.Method
            cmbChrCode.Text = clsEnv.Fields.ChrCode
            chkGet.Checked = clsEnv.Fields.ChkGet
            chkUni.Checked = clsEnv.Fields.ChkUni

            ' Called directly with Nothing because the handler ignores sender and e; this keeps
            ' the enabled states and status text in step with the restored method and character
            ' code whether or not setting the combo text raised the event.
            cmbMethod_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            ' Any failure here, such as unreadable saved settings, is logged and reported, and the
            ' form still opens.
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

    '-----------------------------------------------------------------------+
    '  機能  : フォームが閉じた直後に発生するイベント                      |
    '  返値  : なし                                                        |
    '  機能説明  :                                                         |
    '-----------------------------------------------------------------------+
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            'ウィンドウサイズ、位置の保存(最小化・最大化中は通常時のサイズ、位置)
            Dim aBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            clsFormInfo.SaveFormSize(Me.Name, aBounds.Left, aBounds.Top, aBounds.Width, aBounds.Height, Me.WindowState)

            WriteTraceLog(aClassName & "." & aMethodName & "-----終了-----")
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            ' Both text boxes are laid out under the method combo with a 10-pixel gap, and their
            ' labels sit 3 pixels lower than the boxes.
            txtIn.Top = cmbMethod.Top + cmbMethod.Height + 10
            lblIn.Top = txtIn.Top + 3
            txtIn.Width = Me.Width - txtIn.Left - 20
            ' The remaining height, less a 10-pixel gap and 65 pixels kept at the bottom, is split
            ' equally. For example, a height of 600 with txtIn.Top at 50 gives (600-50-10-65)/2 =
            ' 237.5, which becomes 238 when stored as an Integer.
            txtIn.Height = (Me.Height - txtIn.Top - 10 - 65) / 2
            txtOut.Top = txtIn.Top + txtIn.Height + 10
            lblOut.Top = txtOut.Top + 3
            txtOut.Width = Me.Width - txtOut.Left - 20
            ' This uses txtIn.Top rather than txtOut.Top, so that both boxes get the same height.
            txtOut.Height = (Me.Height - txtIn.Top - 10 - 65) / 2
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

#End Region

#Region "イベントメソッド"

    ''' <summary>
    ''' Converts txtIn into txtOut using the conversion named by cmbMethod.Text, with the encoding
    ''' named by cmbChrCode.Text where one applies. Settings are saved in Finally even when the
    ''' conversion throws.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            'マウスカーソル待機
            Me.Cursor = Cursors.WaitCursor

            '出力テキストボックスをクリア
            txtOut.Text = ""

            ' Methods are chosen by comparing the combo's display text. These strings must stay
            ' identical to the designer items and to the ones in btnOutToIn_Click and
            ' cmbMethod_SelectedIndexChanged.
            If cmbMethod.Text = "URLエンコード" Then
                'URLエンコード

                Dim aText As String = txtIn.Text
                ' In GET mode only the parameter values after "?" are encoded, while keys, "?",
                ' "=" and "&" are kept. For "a.cgi?x=あ&y=b c", the pass at "?" encodes "あ", the
                ' pass at "&" encodes "b c" to "b+c", and a segment without "=" is encoded whole.
                If chkGet.Checked Then
                    '("?")以降のみ対象とする

                    Dim aStartPos As Integer = aText.IndexOf("?")
                    Do While 0 <= aStartPos
                        ' aPart is everything up to and including the delimiter, and aPost is the
                        ' rest from the next "&". Only the text between them, after its "=", is
                        ' replaced.
                        Dim aPart As String = aText.Substring(0, aStartPos + 1)
                        Dim aValue As String = aText.Substring(aStartPos + 1)
                        Dim aPost As String = ""
                        Dim aPos As Integer = aValue.IndexOf("&")
                        If 0 <= aPos Then
                            aPost = aValue.Substring(aPos)
                            aValue = aValue.Substring(0, aPos)
                        End If
                        aPos = aValue.IndexOf("=")
                        If 0 <= aPos Then
                            aPart += aValue.Substring(0, aPos + 1)
                            aValue = aValue.Substring(aPos + 1)
                        End If
                        aValue = System.Web.HttpUtility.UrlEncode(aValue, System.Text.Encoding.GetEncoding(cmbChrCode.Text))
                        aText = aPart + aValue + aPost
                        ' The search restarts after the newly encoded value, so it finds the "&"
                        ' that begins aPost. UrlEncode turns any "&" inside the value into %26, so
                        ' the encoded value itself yields no false match.
                        aStartPos = aText.IndexOf("&", aPart.Length + aValue.Length)
                    Loop
                Else
                    '全体を対象とする
                    aText = System.Web.HttpUtility.UrlEncode(aText, System.Text.Encoding.GetEncoding(cmbChrCode.Text))
                End If

                '[%a5]→[%A5]　(エンコード後の16進表記を大文字にする)
                Dim aStartPos2 As Integer = aText.IndexOf("%")
                ' UrlEncode writes lowercase hex digits, which this loop uppercases, so
                ' "%e3%81%82" becomes "%E3%81%82". Each "%" it finds comes from UrlEncode with two
                ' hex digits after it, because a literal "%" is encoded as %25, so taking 3
                ' characters stays in range.
                Do While 0 <= aStartPos2
                    Dim aPart As String = aText.Substring(aStartPos2, 3)
                    aPart = aPart.ToUpper
                    aText = aText.Substring(0, aStartPos2) + aPart + aText.Substring(aStartPos2 + 3)
                    ' The search resumes after the three characters just rewritten. Those
                    ' characters keep their length, so positions further on do not shift.
                    aStartPos2 = aText.IndexOf("%", aStartPos2 + 3)
                Loop

                '出力テキストボックスに変換後文字列を代入
                txtOut.Text = aText

            ElseIf cmbMethod.Text = "URLデコード" Then
                'URLデコード

                '出力テキストボックスに変換後文字列を代入
                txtOut.Text = System.Web.HttpUtility.UrlDecode(txtIn.Text, System.Text.Encoding.GetEncoding(cmbChrCode.Text))

            ElseIf cmbMethod.Text = "HTMLエンコード" Then
                'HTMLエンコード

                '出力テキストボックスに変換後文字列を代入
                txtOut.Text = System.Web.HttpUtility.HtmlEncode(txtIn.Text)

            ElseIf cmbMethod.Text = "HTMLデコード" Then
                'HTMLデコード

                '出力テキストボックスに変換後文字列を代入
                txtOut.Text = System.Web.HttpUtility.HtmlDecode(txtIn.Text)

            ElseIf cmbMethod.Text = "BASE64エンコード" Then
                'BASE64エンコード

                ' 文字列を指定した文字コードのバイト配列へ変換する
                Dim aByteArray() As Byte = System.Text.Encoding.GetEncoding(cmbChrCode.Text).GetBytes(txtIn.Text)

                ' Base-64 でエンコード
                ' エンコードされた結果は必ず文字列となるため、文字列が返される
                txtOut.Text = System.Convert.ToBase64String(aByteArray)

            ElseIf cmbMethod.Text = "BASE64デコード" Then
                'BASE64デコード

                ' エンコードされた文字列を Base-64 でデコード
                ' デコードされた結果は必ずバイト配列となるため、それが返される

                Dim aByteArray() As Byte = System.Convert.FromBase64String(txtIn.Text.Replace(vbCrLf, ""))

                ' デコードされたバイト配列をもとの文字コードによる文字列へと変換する
                txtOut.Text = System.Text.Encoding.GetEncoding(cmbChrCode.Text).GetString(aByteArray)

            ElseIf cmbMethod.Text = "文字→コード(HEX)" Then
                '文字→コード(HEX)

                Dim sb As New System.Text.StringBuilder("")
                ' Each CRLF-separated line is encoded separately. Output lines are separated by
                ' CRLF again, and every line except the last gets its own line break appended
                ' first, so the break bytes appear in the dump. With shift_jis, "A" CRLF "B" gives
                ' "41 0D 0A" then a new line with "42".
                Dim aIn() As String = Split(txtIn.Text, vbCrLf)
                For aCnt As Integer = 0 To UBound(aIn)
                    If 0 < aCnt Then
                        sb.Append(vbCrLf)
                    End If
                    If aCnt < UBound(aIn) Then
                        ' For EUC-JP only LF is appended, so such a line ends in 0A rather than 0D
                        ' 0A.
                        If cmbChrCode.Text = "EUC-JP" Then
                            '単一改行コードへの変換（EUC-JPのみの不具合対応）
                            aIn(aCnt) = aIn(aCnt) + vbLf
                        Else
                            aIn(aCnt) = aIn(aCnt) + vbCrLf
                        End If
                    End If
                    '文字列を指定した文字コードのバイト配列へ変換する
                    Dim aByteArray() As Byte = System.Text.Encoding.GetEncoding(cmbChrCode.Text).GetBytes(aIn(aCnt))

                    'HEX表示
                    If cmbChrCode.Text = "UNICODE" And chkUni.Checked = True Then
                        For aCnt2 As Integer = 0 To UBound(aByteArray) Step 2
                            ' Stops when only a single final byte remains, because it has no
                            ' partner to make a pair.
                            If aCnt2 >= UBound(aByteArray) Then
                                Exit For
                            End If
                            ' Prefixing "00" and keeping the last two characters pads a one-digit
                            ' value, so 0x0A gives "000A" and then "0A".
                            Dim aLoByte As String = "00" & Hex(aByteArray(aCnt2)).ToUpper
                            Dim aHiByte As String = "00" & Hex(aByteArray(aCnt2 + 1)).ToUpper
                            aLoByte = aLoByte.Substring(aLoByte.Length - 2, 2)
                            aHiByte = aHiByte.Substring(aHiByte.Length - 2, 2)
                            sb.Append("%u" & aHiByte & aLoByte)
                        Next
                    Else
                        ' Otherwise each byte is printed as two hex digits separated by spaces,
                        ' and the spacing restarts on each output line.
                        For aCnt2 As Integer = 0 To UBound(aByteArray)
                            Dim aOut As String = "00" & Hex(aByteArray(aCnt2)).ToUpper
                            aOut = aOut.Substring(aOut.Length - 2, 2)
                            If 0 < aCnt2 Then
                                sb.Append(" ")
                            End If
                            sb.Append(aOut)
                        Next
                    End If
                Next

                txtOut.Text = sb.ToString

            ElseIf cmbMethod.Text = "コード(HEX)→文字" Then
                'コード(HEX)→文字

                Dim aTxt As String = txtIn.Text
                ' All spaces and line breaks are removed, repeating until a pass no longer
                ' shortens the text, which leaves a continuous run of hex digits.
                Dim aPrevLength As Integer
                Do
                    aPrevLength = aTxt.Length
                    aTxt = aTxt.Replace(" ", "")
                    aTxt = aTxt.Replace(vbCrLf, "")
                    aTxt = aTxt.Replace(vbCr, "")
                    aTxt = aTxt.Replace(vbLf, "")
                Loop While aTxt.Length <> aPrevLength

                Dim aByteArray() As Byte = New Byte() {}
                If cmbChrCode.Text = "UNICODE" And chkUni.Checked = True Then
                    ' In %u mode, "%%" is collapsed and every "%u" marker is removed, leaving
                    ' groups of four hex digits in high-low order.
                    aTxt = aTxt.Replace("%%", "%")
                    aTxt = aTxt.Replace("%u", "")
                    For aPos As Integer = 0 To aTxt.Length - 1 Step 2
                        ' The array grows by one byte for each two-character step. If a pair fails
                        ' to parse, its slot stays 0 and still goes into the decoded text.
                        ReDim Preserve aByteArray(UBound(aByteArray) + 1)
                        Try
                            ' The pair is parsed as a VB "&H" literal. aPos is always even, so
                            ' aPos / 2 is an exact index. A trailing single digit makes Substring
                            ' throw, and that is ignored like any other invalid pair.
                            aByteArray(aPos / 2) = CType("&H" + aTxt.Substring(aPos, 2), Byte)
                            ' A position of 2 mod 4 is the second pair of a four-digit group.
                            ' Swapping it with the previous byte stores the group low byte first,
                            ' so "3042" becomes bytes 42 30, which is "あ" in UNICODE.
                            If aPos Mod 4 = 2 Then
                                Dim wk As Byte = aByteArray(aPos / 2)
                                aByteArray(aPos / 2) = aByteArray((aPos / 2) - 1)
                                aByteArray((aPos / 2) - 1) = wk
                            End If
                        Catch ex As Exception
                            '無視
                        End Try
                    Next
                Else
                    For aPos As Integer = 0 To aTxt.Length - 1 Step 2
                        ReDim Preserve aByteArray(UBound(aByteArray) + 1)
                        Try
                            aByteArray(aPos / 2) = CType("&H" + aTxt.Substring(aPos, 2), Byte)
                        Catch ex As Exception
                            '無視
                        End Try
                    Next
                End If

                ' CRLF is reduced to LF first, then lone CR, then everything is expanded back to
                ' CRLF, so every kind of line break shows correctly in the text box. For example,
                ' "a" CRLF "b" CR "c" becomes "a" CRLF "b" CRLF "c". Doing CR before CRLF would
                ' double the breaks.
                Dim aText As String = System.Text.Encoding.GetEncoding(cmbChrCode.Text).GetString(aByteArray)
                aText = aText.Replace(vbCrLf, vbLf)
                aText = aText.Replace(vbCr, vbLf)
                aText = aText.Replace(vbLf, vbCrLf)

                '出力テキストボックスに変換後文字列を代入
                txtOut.Text = aText

            ElseIf cmbMethod.Text = "文字→コード(DEC)" Then
                '文字→コード(DEC)

                Dim sb As New System.Text.StringBuilder("")
                ' Uses the same per-line splitting and line-break handling as the HEX dump, but
                ' each byte is written in decimal.
                Dim aIn() As String = Split(txtIn.Text, vbCrLf)
                For aCnt As Integer = 0 To UBound(aIn)
                    If 0 < aCnt Then
                        sb.Append(vbCrLf)
                    End If
                    If aCnt < UBound(aIn) Then
                        If cmbChrCode.Text = "EUC-JP" Then
                            '単一改行コードへの変換（EUC-JPのみの不具合対応）
                            aIn(aCnt) = aIn(aCnt) + vbLf
                        Else
                            aIn(aCnt) = aIn(aCnt) + vbCrLf
                        End If
                    End If
                    '文字列を指定した文字コードのバイト配列へ変換する
                    Dim aByteArray() As Byte = System.Text.Encoding.GetEncoding(cmbChrCode.Text).GetBytes(aIn(aCnt))
                    For aCnt2 As Integer = 0 To UBound(aByteArray)
                        ' Prefixing "000" and keeping the last three characters pads each byte to
                        ' three digits, so 65 gives "00065" and then "065".
                        Dim aOut As String = "000" & aByteArray(aCnt2)
                        aOut = aOut.Substring(aOut.Length - 3, 3)
                        If 0 < aCnt2 Then
                            sb.Append(" ")
                        End If
                        sb.Append(aOut)
                    Next
                Next

                txtOut.Text = sb.ToString

            ElseIf cmbMethod.Text = "コード(DEC)→文字" Then
                'コード→文字

                Dim aTxt As String = txtIn.Text
                Dim aPrevLength As Integer
                Do
                    aPrevLength = aTxt.Length
                    aTxt = aTxt.Replace(" ", "")
                    aTxt = aTxt.Replace(vbCrLf, "")
                    aTxt = aTxt.Replace(vbCr, "")
                    aTxt = aTxt.Replace(vbLf, "")
                Loop While aTxt.Length <> aPrevLength

                Dim aByteArray() As Byte = New Byte() {}
                ' The input is read three digits at a time. A group that is not a number from 0 to
                ' 255 throws and leaves a 0 byte, as in the HEX path.
                For aPos As Integer = 0 To aTxt.Length - 1 Step 3
                    ReDim Preserve aByteArray(UBound(aByteArray) + 1)
                    Try
                        aByteArray(aPos / 3) = CType(aTxt.Substring(aPos, 3), Byte)
                    Catch ex As Exception
                        '無視
                    End Try
                Next

                Dim aText As String = System.Text.Encoding.GetEncoding(cmbChrCode.Text).GetString(aByteArray)
                aText = aText.Replace(vbCrLf, vbLf)
                aText = aText.Replace(vbCr, vbLf)
                aText = aText.Replace(vbLf, vbCrLf)

                '出力テキストボックスに変換後文字列を代入
                txtOut.Text = aText

            ElseIf cmbMethod.Text = "QuotedPrintableエンコード" Then
                'QuotedPrintableエンコード

                Dim aText As String = txtIn.Text
                Dim aOutput As String = ""
                ' Tab, CR, LF, space and printable ASCII from 33 to 126 pass through unchanged,
                ' except "=", which becomes "=3D". Every other character is percent-encoded in the
                ' chosen encoding, and "%" is then turned into "=". With UTF-8, "あ" gives
                ' "%e3%81%82" and then "=E3=81=82".
                For aCnt As Integer = 0 To aText.Length - 1
                    If aText.Substring(aCnt, 1) = "=" Then
                        aOutput += "=3D"
                    ElseIf AscW(aText.Substring(aCnt, 1)) = 9 Then
                        aOutput += aText.Substring(aCnt, 1)
                    ElseIf AscW(aText.Substring(aCnt, 1)) = 10 Then
                        aOutput += aText.Substring(aCnt, 1)
                    ElseIf AscW(aText.Substring(aCnt, 1)) = 13 Then
                        aOutput += aText.Substring(aCnt, 1)
                    ElseIf AscW(aText.Substring(aCnt, 1)) = 32 Then
                        aOutput += aText.Substring(aCnt, 1)
                    ElseIf AscW(aText.Substring(aCnt, 1)) >= 33 And AscW(aText.Substring(aCnt, 1)) <= 126 Then
                        aOutput += aText.Substring(aCnt, 1)
                    Else
                        Dim aChar As String = aText.Substring(aCnt, 1)
                        ' A surrogate pair is one character and is encoded together.
                        If Char.IsSurrogatePair(aText, aCnt) Then
                            aChar = aText.Substring(aCnt, 2)
                            aCnt += 1
                        End If
                        aChar = System.Web.HttpUtility.UrlEncode(aChar, System.Text.Encoding.GetEncoding(cmbChrCode.Text))
                        aChar = aChar.Replace("%", "=").ToUpper
                        aOutput += aChar
                    End If
                Next

                '出力テキストボックスに変換後文字列を代入
                txtOut.Text = aOutput

            ElseIf cmbMethod.Text = "QuotedPrintableデコード" Then
                'QuotedPrintableデコード

                Dim aText As String = txtIn.Text
                ' Soft line breaks, meaning "=" before CRLF, CR or LF, are removed first, so that
                ' wrapped lines join back together.
                Dim aChkTxt As String = aText
                aChkTxt = aChkTxt.Replace("=" & vbCrLf, "")
                aChkTxt = aChkTxt.Replace("=" & vbCr, "")
                aChkTxt = aChkTxt.Replace("=" & vbLf, "")
                ' A literal "%" or "+" is escaped, so that UrlDecode below keeps it as it is.
                aChkTxt = aChkTxt.Replace("%", "%25").Replace("+", "%2B")
                Dim aCnt As Integer = 0
                Dim aPos As Integer = 0
                ' Each "=" followed by two valid hex digits is rewritten as "%", and
                ' Convert.ToInt32 serves only to reject non-hex digits. An invalid or truncated
                ' "=" is left as it is. The rewrite keeps the length, so aPos + 1 stays correct as
                ' the next search start.
                Do While aCnt <= aChkTxt.Length - 1
                    aPos = aChkTxt.IndexOf("=", aCnt)
                    If aPos < 0 Then
                        Exit Do
                    End If
                    If aPos + 3 <= aChkTxt.Length Then
                        Try
                            Dim aByte As Byte = Convert.ToInt32(aChkTxt.Substring(aPos + 1, 2), 16)
                            Dim aDecode As String = ""
                            aDecode += aChkTxt.Substring(0, aPos)
                            aDecode += aChkTxt.Substring(aPos, 3).Replace("=", "%")
                            aDecode += aChkTxt.Substring(aPos + 3)
                            aChkTxt = aDecode
                        Catch ex As Exception
                            '無視
                        End Try
                    End If
                    aCnt = aPos + 1
                Loop
                ' UrlDecode joins the %XX bytes into characters in the chosen encoding and
                ' restores the escaped "%" and "+". For example, "a+b=3D1" becomes "a%2Bb%3D1" and
                ' then "a+b=1".
                aChkTxt = System.Web.HttpUtility.UrlDecode(aChkTxt, System.Text.Encoding.GetEncoding(cmbChrCode.Text))

                '出力テキストボックスに変換後文字列を代入
                txtOut.Text = aChkTxt
            End If
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        Finally
            ' Settings are written here, whether or not the conversion succeeded, and this is the
            ' only place in this class where they are saved.
            clsEnv.Fields.Method = cmbMethod.Text
            clsEnv.Fields.ChrCode = cmbChrCode.Text
            clsEnv.Fields.ChkGet = chkGet.Checked
            clsEnv.Fields.ChkUni = chkUni.Checked
            clsEnv.serialize()
            'マウスカーソルデフォルト
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Empties both text boxes and leaves the settings untouched.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            '入力・出力テキストボックスをクリア
            txtIn.Text = ""
            txtOut.Text = ""
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

    Private Sub btnOutToIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutToIn.Click
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            ' The last output becomes the next input, so pressing the convert button again after
            ' this switch runs the reverse conversion.
            txtIn.Text = txtOut.Text
            txtOut.Text = ""
            ' Every conversion maps to its inverse, and a text that matches none of these names
            ' leaves the method unchanged.
            If cmbMethod.Text = "URLエンコード" Then
                cmbMethod.Text = "URLデコード"
            ElseIf cmbMethod.Text = "URLデコード" Then
                cmbMethod.Text = "URLエンコード"
            ElseIf cmbMethod.Text = "HTMLエンコード" Then
                cmbMethod.Text = "HTMLデコード"
            ElseIf cmbMethod.Text = "HTMLデコード" Then
                cmbMethod.Text = "HTMLエンコード"
            ElseIf cmbMethod.Text = "BASE64エンコード" Then
                cmbMethod.Text = "BASE64デコード"
            ElseIf cmbMethod.Text = "BASE64デコード" Then
                cmbMethod.Text = "BASE64エンコード"
            ElseIf cmbMethod.Text = "文字→コード(HEX)" Then
                cmbMethod.Text = "コード(HEX)→文字"
            ElseIf cmbMethod.Text = "コード(HEX)→文字" Then
                cmbMethod.Text = "文字→コード(HEX)"
            ElseIf cmbMethod.Text = "文字→コード(DEC)" Then
                cmbMethod.Text = "コード(DEC)→文字"
            ElseIf cmbMethod.Text = "コード(DEC)→文字" Then
                cmbMethod.Text = "文字→コード(DEC)"
            ElseIf cmbMethod.Text = "QuotedPrintableエンコード" Then
                cmbMethod.Text = "QuotedPrintableデコード"
            ElseIf cmbMethod.Text = "QuotedPrintableデコード" Then
                cmbMethod.Text = "QuotedPrintableエンコード"
            End If
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the controls the chosen method uses and shows the matching hint in the status bar.
    ''' The character-code combo is disabled only for the two HTML methods, chkGet is enabled only
    ''' for URL encoding, and chkUni is enabled only for the two HEX methods when UNICODE is
    ''' selected.
    ''' </summary>
    Private Sub cmbMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMethod.SelectedIndexChanged
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            If cmbMethod.Text = "URLエンコード" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = True
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスにエンコードしたいテキスト(URL)を入力してください"
            ElseIf cmbMethod.Text = "URLデコード" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスにデコードしたいテキスト(URL)を入力してください"
            ElseIf cmbMethod.Text = "HTMLエンコード" Then
                cmbChrCode.Enabled = False
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスにエンコードしたいテキスト(HTML)を入力してください"
            ElseIf cmbMethod.Text = "HTMLデコード" Then
                cmbChrCode.Enabled = False
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスにデコードしたいテキスト(HTML)を入力してください"
            ElseIf cmbMethod.Text = "BASE64エンコード" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスにエンコード(BASE64)したいテキストを入力してください"
            ElseIf cmbMethod.Text = "BASE64デコード" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスにデコード(BASE64)したいテキストを入力してください"
            ElseIf cmbMethod.Text = "文字→コード(HEX)" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                If cmbChrCode.Text = "UNICODE" Then
                    chkUni.Enabled = True
                Else
                    chkUni.Enabled = False
                End If
                stsLabel.Text = "入力テキストボックスに文字コード(HEX)表示したいテキスト(文字列)を入力してください"
            ElseIf cmbMethod.Text = "コード(HEX)→文字" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                If cmbChrCode.Text = "UNICODE" Then
                    chkUni.Enabled = True
                Else
                    chkUni.Enabled = False
                End If
                ' The hint depends on chkUni.Checked even when the box is disabled, whereas the
                ' conversion itself applies %u mode only when UNICODE is also selected.
                If chkUni.Checked = True Then
                    stsLabel.Text = "入力テキストボックスに文字表示したいテキスト(文字コード2Byte[16進4桁:%u9999形式]の繰り返し)を入力してください"
                Else
                    stsLabel.Text = "入力テキストボックスに文字表示したいテキスト(文字コード1Byte[16進2桁]の繰り返し)を入力してください"
                End If
            ElseIf cmbMethod.Text = "文字→コード(DEC)" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスに文字コード(DEC)表示したいテキスト(文字列)を入力してください"
            ElseIf cmbMethod.Text = "コード(DEC)→文字" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスに文字表示したいテキスト(文字コード1Byte[10進3桁]の繰り返し)を入力してください"
            ElseIf cmbMethod.Text = "QuotedPrintableエンコード" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスにエンコード(QuotedPrintable)したいテキストを入力してください"
            ElseIf cmbMethod.Text = "QuotedPrintableデコード" Then
                cmbChrCode.Enabled = True
                chkGet.Enabled = False
                chkUni.Enabled = False
                stsLabel.Text = "入力テキストボックスにデコード(QuotedPrintable)したいテキストを入力してください"
            End If
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

    Private Sub cmbChrCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChrCode.SelectedIndexChanged
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            ' Changing the character code can enable or disable chkUni, so the method handler is
            ' rerun to refresh the controls.
            cmbMethod_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

    Private Sub chkUni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUni.CheckedChanged
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            ' Rerun so that the hex-to-text hint switches between the %u form and the one-byte
            ' form.
            cmbMethod_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both text boxes, and sender tells which one received the key.
    ''' </summary>
    Private Sub txtIn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIn.KeyDown, txtOut.KeyDown
        Dim aClassName As String
        Dim aMethodName As String
        With New System.Diagnostics.StackTrace(False)
            aClassName = .GetFrame(0).GetMethod.ReflectedType.FullName
            aMethodName = .GetFrame(0).GetMethod.Name
        End With

        Try
            Dim ctl As TextBox = CType(sender, TextBox)

            ' Ctrl+A selects all the text in whichever box has the focus.
            If e.KeyCode = Keys.A And e.Control Then
                'テキストボックスで[Ctrl]+[A]は全選択を行う
                ctl.SelectAll()
            End If
        Catch ex As Exception
            SystemError(aClassName & "." & aMethodName, ex)
        End Try
    End Sub

#End Region

#Region "共通メソッド"

    ''' <summary>
    ''' Shortcut that always shows the error dialog as well as logging.
    ''' </summary>
    Private Overloads Sub SystemError(ByVal funcnm As String, ByVal ex As Exception)
        Call SystemError(funcnm, ex, True)
    End Sub
    ''' <summary>
    ''' Writes funcnm and the exception to the trace log, then shows a dialog if dsp is True. Any
    ''' exception raised while reporting is swallowed, so the error handler never throws back into
    ''' the handler that called it.
    ''' </summary>
    Private Overloads Sub SystemError(ByVal funcnm As String, ByVal ex As Exception, ByVal dsp As Boolean)
        Try
            'ログ書込み
            WriteTraceLog(funcnm, ex)
            If dsp = True Then
                System.Windows.Forms.MessageBox.Show("＜システムエラー＞" & vbCrLf & _
                                                     funcnm & "  " & vbCrLf & vbCrLf & _
                                                     ex.Message, _
                                                     clsMain.ProgTitle, _
                                                     System.Windows.Forms.MessageBoxButtons.OK, _
                                                     System.Windows.Forms.MessageBoxIcon.Error)
            End If
        Catch ex2 As Exception
            '無視
        End Try
    End Sub

#End Region

End Class
