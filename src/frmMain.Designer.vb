<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.txtIn = New System.Windows.Forms.TextBox
        Me.txtOut = New System.Windows.Forms.TextBox
        Me.btnChange = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbChrCode = New System.Windows.Forms.ComboBox
        Me.cmbMethod = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblIn = New System.Windows.Forms.Label
        Me.lblOut = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.stsLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.chkGet = New System.Windows.Forms.CheckBox
        Me.chkUni = New System.Windows.Forms.CheckBox
        Me.btnOutToIn = New System.Windows.Forms.Button
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtIn
        '
        Me.txtIn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtIn.Location = New System.Drawing.Point(30, 60)
        Me.txtIn.MaxLength = 0
        Me.txtIn.Multiline = True
        Me.txtIn.Name = "txtIn"
        Me.txtIn.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtIn.Size = New System.Drawing.Size(564, 123)
        Me.txtIn.TabIndex = 7
        Me.txtIn.WordWrap = False
        '
        'txtOut
        '
        Me.txtOut.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtOut.Location = New System.Drawing.Point(30, 189)
        Me.txtOut.MaxLength = 0
        Me.txtOut.Multiline = True
        Me.txtOut.Name = "txtOut"
        Me.txtOut.ReadOnly = True
        Me.txtOut.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtOut.Size = New System.Drawing.Size(564, 140)
        Me.txtOut.TabIndex = 8
        Me.txtOut.WordWrap = False
        '
        'btnChange
        '
        Me.btnChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChange.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnChange.Location = New System.Drawing.Point(746, 22)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(80, 22)
        Me.btnChange.TabIndex = 4
        Me.btnChange.Text = "変　換"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(227, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "文字コード"
        '
        'cmbChrCode
        '
        Me.cmbChrCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChrCode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbChrCode.FormattingEnabled = True
        Me.cmbChrCode.Items.AddRange(New Object() {"SHIFT-JIS", "ISO-2022-JP", "EUC-JP", "UNICODE", "UTF-7", "UTF-8"})
        Me.cmbChrCode.Location = New System.Drawing.Point(226, 24)
        Me.cmbChrCode.Name = "cmbChrCode"
        Me.cmbChrCode.Size = New System.Drawing.Size(105, 20)
        Me.cmbChrCode.TabIndex = 1
        '
        'cmbMethod
        '
        Me.cmbMethod.DropDownHeight = 200
        Me.cmbMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMethod.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbMethod.IntegralHeight = False
        Me.cmbMethod.Items.AddRange(New Object() {"URLエンコード", "URLデコード", "HTMLエンコード", "HTMLデコード", "BASE64エンコード", "BASE64デコード", "QuotedPrintableエンコード", "QuotedPrintableデコード", "文字→コード(HEX)", "コード(HEX)→文字", "文字→コード(DEC)", "コード(DEC)→文字"})
        Me.cmbMethod.Location = New System.Drawing.Point(30, 24)
        Me.cmbMethod.Name = "cmbMethod"
        Me.cmbMethod.Size = New System.Drawing.Size(190, 20)
        Me.cmbMethod.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(31, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "変換方法"
        '
        'lblIn
        '
        Me.lblIn.AutoSize = True
        Me.lblIn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblIn.Location = New System.Drawing.Point(13, 60)
        Me.lblIn.Name = "lblIn"
        Me.lblIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIn.Size = New System.Drawing.Size(17, 24)
        Me.lblIn.TabIndex = 17
        Me.lblIn.Text = "入" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "力"
        '
        'lblOut
        '
        Me.lblOut.AutoSize = True
        Me.lblOut.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOut.Location = New System.Drawing.Point(13, 192)
        Me.lblOut.Name = "lblOut"
        Me.lblOut.Size = New System.Drawing.Size(17, 24)
        Me.lblOut.TabIndex = 18
        Me.lblOut.Text = "出" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "力"
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClear.Location = New System.Drawing.Point(832, 22)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(80, 22)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 327)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1010, 22)
        Me.StatusStrip1.TabIndex = 20
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stsLabel
        '
        Me.stsLabel.Name = "stsLabel"
        Me.stsLabel.Size = New System.Drawing.Size(0, 17)
        '
        'chkGet
        '
        Me.chkGet.AutoSize = True
        Me.chkGet.Location = New System.Drawing.Point(341, 26)
        Me.chkGet.Name = "chkGet"
        Me.chkGet.Size = New System.Drawing.Size(162, 16)
        Me.chkGet.TabIndex = 2
        Me.chkGet.Text = "GETパラメタ(？以降)のみ"
        Me.chkGet.UseVisualStyleBackColor = True
        '
        'chkUni
        '
        Me.chkUni.AutoSize = True
        Me.chkUni.Location = New System.Drawing.Point(509, 26)
        Me.chkUni.Name = "chkUni"
        Me.chkUni.Size = New System.Drawing.Size(120, 16)
        Me.chkUni.TabIndex = 3
        Me.chkUni.Text = "%u9999形式で変換"
        Me.chkUni.UseVisualStyleBackColor = True
        '
        'btnOutToIn
        '
        Me.btnOutToIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutToIn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutToIn.Location = New System.Drawing.Point(918, 22)
        Me.btnOutToIn.Name = "btnOutToIn"
        Me.btnOutToIn.Size = New System.Drawing.Size(80, 22)
        Me.btnOutToIn.TabIndex = 6
        Me.btnOutToIn.Text = "出力→入力"
        Me.btnOutToIn.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1010, 349)
        Me.Controls.Add(Me.btnOutToIn)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.chkGet)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmbMethod)
        Me.Controls.Add(Me.cmbChrCode)
        Me.Controls.Add(Me.txtOut)
        Me.Controls.Add(Me.txtIn)
        Me.Controls.Add(Me.lblOut)
        Me.Controls.Add(Me.lblIn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkUni)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "WEBエンコード/デコード"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtIn As System.Windows.Forms.TextBox
    Friend WithEvents txtOut As System.Windows.Forms.TextBox
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbChrCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblIn As System.Windows.Forms.Label
    Friend WithEvents lblOut As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chkGet As System.Windows.Forms.CheckBox
    Friend WithEvents chkUni As System.Windows.Forms.CheckBox
    Friend WithEvents btnOutToIn As System.Windows.Forms.Button
End Class
