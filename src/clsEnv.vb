'-----------------------------------------------------------------------+
'  機能  : 環境設定の保存と復元(FenleTix.xml)                          |
'-----------------------------------------------------------------------+
Public Class clsEnv

    ''' <summary>
    ''' Holds the settings that serialize writes and deserialize reads; its field initializers are
    ''' the defaults, used whenever no settings file exists.
    ''' </summary>
    Public Class clsFields
        Public Method As String = "URLエンコード"
        Public ChrCode As String = "SHIFT-JIS"
        Public ChkGet As Boolean = False
        Public ChkUni As Boolean = False
    End Class

    ''' <summary>
    ''' Shared by the whole program; deserialize replaces this instance rather than updating it, so
    ''' code must read clsEnv.Fields again after loading.
    ''' </summary>
    Public Shared Fields As New clsFields

    Private Shared Function FilePath() As String
        ' The settings file sits in the application base directory next to the executable.
        Return System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "FenleTix.xml")
    End Function

    '環境設定の書込み
    Public Shared Sub serialize()
        Dim aSerializer As New System.Xml.Serialization.XmlSerializer(GetType(clsFields))
        ' False overwrites any existing file instead of appending to it.
        Using aWriter As New System.IO.StreamWriter(FilePath(), False, System.Text.Encoding.UTF8)
            aSerializer.Serialize(aWriter, Fields)
        End Using
    End Sub

    '環境設定の読込み(ファイルが無い時は初期値)
    Public Shared Sub deserialize()
        ' A missing file resets everything to defaults; an unreadable file is not handled here, so
        ' Deserialize's exception reaches the caller.
        If Not System.IO.File.Exists(FilePath()) Then
            Fields = New clsFields
            Exit Sub
        End If
        Dim aSerializer As New System.Xml.Serialization.XmlSerializer(GetType(clsFields))
        Using aReader As New System.IO.StreamReader(FilePath(), System.Text.Encoding.UTF8)
            Fields = CType(aSerializer.Deserialize(aReader), clsFields)
        End Using
    End Sub

End Class
