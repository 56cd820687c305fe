''' <summary>
''' Holds the user's window and button settings as one shared instance, persisted as indented UTF-8
''' XML through DataContractSerializer under the roaming application-data folder. データ is Nothing
''' until ロードする runs, and any failure while loading leaves a fresh default instance instead. A
''' separate default instance supplies values for elements the file lacks.
''' </summary>
Public Class 設定クラス
    ''' <summary>
    ''' The empty namespace and the name 設定 make the root element &lt;設定&gt;. Members are written in
    ''' ascending Order, and the reader expects elements in that same order.
    ''' </summary>
    <Runtime.Serialization.DataContract(Namespace:="", Name:="設定")>
    Public Class データクラス
        ' 作業フォーム
        <Runtime.Serialization.DataMember(Order:=101)> Public 作業フォーム_Size As System.Drawing.Size = New System.Drawing.Size(-1, -1)
        <Runtime.Serialization.DataMember(Order:=102)> Public 作業フォーム_Location As System.Drawing.Point = New System.Drawing.Point(-1, -1)
        <Runtime.Serialization.DataMember(Order:=103)> Public 作業フォーム_WindowState As FormWindowState = FormWindowState.Normal

        ' 環境設定ダイアログ
        <Runtime.Serialization.DataMember(Order:=161)> Public 環境設定ダイアログ_Size As New System.Drawing.Size(-1, -1)
        <Runtime.Serialization.DataMember(Order:=162)> Public 環境設定ダイアログ_Location As New System.Drawing.Point(-1, -1)
        <Runtime.Serialization.DataMember(Order:=163)> Public 環境設定ダイアログ_WindowState As FormWindowState = FormWindowState.Normal

        ' バージョン情報
        <Runtime.Serialization.DataMember(Order:=191)> Public バージョン情報ダイアログ_Size As New System.Drawing.Size(-1, -1)
        <Runtime.Serialization.DataMember(Order:=192)> Public バージョン情報ダイアログ_Location As New System.Drawing.Point(-1, -1)
        <Runtime.Serialization.DataMember(Order:=193)> Public バージョン情報ダイアログ_WindowState As FormWindowState = FormWindowState.Normal

        ' -----
        <Runtime.Serialization.DataMember(Order:=601)> Public 暗号化ボタンの切替区分 As 実行ボタン.切替区分型 = 実行ボタン.切替区分型.自動
        <Runtime.Serialization.DataMember(Order:=602)> Public 復号化ボタンの切替区分 As 実行ボタン.切替区分型 = 実行ボタン.切替区分型.自動

        ' -----
        <Runtime.Serialization.OnDeserializing()>
        Private Sub データクラス_OnDeserializing(ByVal sc As Runtime.Serialization.StreamingContext)
            ' The serializer does not run field initializers, so each public field is first copied
            ' from the defaults, and elements missing from the file keep their default values.
            For Each fi In GetType(設定クラス.データクラス).GetFields()
                fi.SetValue(Me, fi.GetValue(設定クラス.既定のデータの控え))
            Next
        End Sub
    End Class

    Private Shared データの控え As データクラス = Nothing
    ''' <summary>
    ''' Created when the type initializes, so the defaults exist before any deserialization reads
    ''' them.
    ''' </summary>
    Private Shared 既定のデータの控え As データクラス = New データクラス

    Public Shared ReadOnly Property データ As データクラス
        Get
            Return データの控え
        End Get
    End Property

    Public Shared ReadOnly Property 既定のデータ As データクラス
        Get
            Return 既定のデータの控え
        End Get
    End Property

    Public Shared Sub ロードする()
        ' Any failure here, including the missing file on a first run, replaces the whole settings
        ' object with defaults.
        Try
            Using xr As Xml.XmlReader = Xml.XmlReader.Create(データファイル名)
                Dim xs As New Runtime.Serialization.DataContractSerializer(GetType(データクラス))
                データの控え = CType(xs.ReadObject(xr), データクラス)
            End Using

            ' XML reading turns line breaks into a bare LF. This pattern puts CR back only where
            ' it is missing, so "a\nb" becomes "a\r\nb" and an existing CRLF stays as it is.
            Dim re As New Text.RegularExpressions.Regex("(?<!\r)\n")
            For Each fi In GetType(データクラス).GetFields()
                If fi.FieldType Is GetType(String) Then
                    Dim s = CType(fi.GetValue(データの控え), String)
                    s = re.Replace(s, vbCrLf)
                    fi.SetValue(データの控え, s)
                End If
            Next

        Catch ex As Exception
            データの控え = New データクラス
        End Try
    End Sub

    Public Shared Sub セーブする()
        If Not IO.Directory.Exists(データフォルダー名) Then
            IO.Directory.CreateDirectory(データフォルダー名)
        End If

        Dim xws As New Xml.XmlWriterSettings()
        xws.Indent = True
        xws.IndentChars = vbTab
        ' False means no byte-order mark is written.
        xws.Encoding = New Text.UTF8Encoding(False)

        Using xw As Xml.XmlWriter = Xml.XmlWriter.Create(データファイル名, xws)
            Try
                Dim xs As New Runtime.Serialization.DataContractSerializer(GetType(データクラス))
                xs.WriteObject(xw, データの控え)
            Catch ex As Exception
                Throw New Exception(データファイル名 & "に設定値を書き込めません。" & ex.Message)
            End Try
        End Using
    End Sub

    Private Shared ReadOnly Property データフォルダー名 As String
        Get
            ' Resolves to the roaming application-data folder followed by the company and product
            ' names. CreateDirectory above builds both levels.
            Return System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), My.Application.Info.CompanyName, My.Application.Info.ProductName)
        End Get
    End Property

    Private Shared ReadOnly Property データファイル名 As String
        Get
            Return System.IO.Path.Combine(データフォルダー名, My.Application.Info.Title & ".xml")
        End Get
    End Property
End Class
