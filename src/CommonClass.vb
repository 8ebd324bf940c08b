Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports System.Data
Imports System.Windows.Forms
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Printing

Public Class CommonClass

    '特殊文字チェック、データベース,CSV共通,SQLServer,Oracle,Access
    Public Function CheckSpecialChar(ByVal strString As String, ByVal strDatabase As String) As Boolean

        ' Returns True as soon as one character of strString is on the blocked list for the
        ' database named by strDatabase, and False otherwise; the list differs per branch, so a
        ' character can pass for one target and fail for another.
        Dim intCount As Integer
        Dim intLoop As Integer

        ' The Shift_JIS byte count is used only by the Oracle branch below.
        Dim encSJis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        'チェック対象文字列の長さを取得
        intCount = Len(strString)

        '各データベース毎のチェック
        Select Case strDatabase

            ' Oracle also rejects any text containing a character that takes other than one
            ' Shift_JIS byte. A full-width character, for example, makes the byte count exceed the
            ' character count, so the method returns True before the symbol loop runs.
            Case PublicModule.clsDb.STR_ORACLE

                'バイト数の違う文字がある場合は、特殊文字と判定
                If encSJis.GetByteCount(strString) <> intCount Then
                    Return True
                End If

                ' Mid is 1-based, so the loop runs from 1 to the character count, checking one
                ' character per step.
                For intLoop = 1 To intCount

                    Select Case Mid(strString, intLoop, 1)
                        '特殊文字
                        Case "!", """", "%", "&", "'", "(", ")", "=", "-", "~", "^", "|", "\", _
                             "@", "`", "{", "[", "+", ";", "*", ":", "}", "]", "<", ",", ">", ".", "?", "/", " "
                            Return True

                        Case Else

                    End Select

                Next

            ' The SQL Server list is the Oracle list without "@", and there is no byte-count test,
            ' so full-width characters are accepted here.
            Case PublicModule.clsDb.STR_SQLSERVER

                For intLoop = 1 To intCount

                    Select Case Mid(strString, intLoop, 1)
                        '特殊文字
                        Case "!", """", "%", "&", "'", "(", ")", "=", "-", "~", "^", "|", "\", _
                             "`", "{", "[", "+", ";", "*", ":", "}", "]", "<", ",", ">", ".", "?", "/", " "
                            Return True

                        Case Else

                    End Select

                Next

            ' The Access list adds "#" and "$" and leaves out "!", "`", "[", "]" and ".", compared
            ' with the Oracle list.
            Case PublicModule.clsDb.STR_ACCESS

                For intLoop = 1 To intCount

                    Select Case Mid(strString, intLoop, 1)
                        '特殊文字
                        Case """", "#", "$", "%", "&", "'", "(" _
                           , ")", "=", "-", "~", "^", "|", "\", "@", "{", "+", ";", "*", ":" _
                           , "}", "<", ",", ">", "?", "/", " "
                            Return True

                        Case Else

                    End Select

                Next

            ' The CSV list holds the same characters as the Access list.
            Case PublicModule.clsDb.STR_CSV

                For intLoop = 1 To intCount

                    Select Case Mid(strString, intLoop, 1)
                        '特殊文字
                        Case """", "#", "$", "%", "&", "'", "(", ")", "=", "-", "~", "^", "|", "\", "@", "{", "+", ";", "*", ":", "}", "<", ",", ">", "?", "/", " "
                            Return True

                        Case Else

                    End Select

                Next

        End Select

        ' An empty string, or a strDatabase value matching none of the four constants, also ends
        ' here as "no special character".
        Return False

    End Function

    'INIファイルから読み込みする際に使用
    Declare Auto Function GetPrivateProfileString _
            Lib "KERNEL32.DLL" _
            (ByVal lpAppName As String, _
             ByVal lpKeyName As String, _
             ByVal lpDefault As String, _
             ByVal lpReturnedString As System.Text.StringBuilder, _
             ByVal nSize As Integer, _
             ByVal lpFileName As String) As Integer

    'INIファイルに書き込みする際に使用
    Declare Function WritePrivateProfileString _
                     Lib "KERNEL32.DLL" _
                     (ByVal lpAppName As String, _
                      ByVal lpKeyName As String, _
                      <MarshalAs(UnmanagedType.LPTStr)> ByVal lpString As String, _
                      ByVal lpFileName As String) As Integer

    '"KERNEL32.DLL"の中にある"GetPrivateProfileInt"という関数を定義
    Declare Auto Function GetPrivateProfileInt Lib "KERNEL32.DLL" ( _
        ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal nDefault As Integer, _
        ByVal lpFileName As String) As Integer

    'InputMode
    Public Enum InputType

        All                       ' 制限なし
        AlphaNum                  ' 数字英字
        AlphaNumHyphen            ' 数字英字ハイフン
        Number                    ' 数値
        NumberHyphen              ' 数字ﾊｲﾌﾝ
        Numeric                   ' 数値(カンマ)
        NumericMinus              ' 数値(カンマ、マイナス記号)
        NumericPoint              ' 数値(カンマ、小数点)
        NumericPointMinus         ' 数値(カンマ、小数点、マイナス記号)

    End Enum

    ''' <summary>
    ''' Decides whether a typed key is allowed for the given input mode, for use in a key-press
    ''' handler. The single quote is tested first, so it is refused even for InputType.All.
    ''' </summary>
    Public Function CheckInputKey(ByVal chrKey As Char _
                                , ByVal intInputType As InputType) As Boolean

        'シングルクォーテーション
        If chrKey = "'" Then
            Return False
        End If

        'コピー・貼付・切取は入力許可
        If Asc(chrKey) = 3 _
        Or Asc(chrKey) = 22 _
        Or Asc(chrKey) = 24 Then
            Return True
        End If

        Select Case intInputType

            Case InputType.All                       ' 制限なし

                Return True


            Case InputType.AlphaNum                  ' 数字英字

                Select Case chrKey

                    ' Cases with no body mean "allowed": control falls out of the inner Select to
                    ' the Return True below it. Only Case Else refuses the key.
                    Case "A" To "Z"         '半角英大文字
                    Case "a" To "z"         '半角英小文字
                    Case "0" To "9"         '半角数字
                    ' Backspace is listed in every restricted mode; without it the user could not
                    ' delete characters in those fields.
                    Case Chr(Keys.Back)     'バックスペース

                    Case Else
                        Return False

                End Select

                Return True

            Case InputType.AlphaNumHyphen            ' 数字英字ハイフン

                Select Case chrKey

                    Case "A" To "Z"         '半角英大文字
                    Case "a" To "z"         '半角英小文字
                    Case "0" To "9"         '半角数字
                    Case Chr(Keys.Back)     'バックスペース
                    Case "-"                 'ハイフン

                    Case Else
                        Return False

                End Select

                Return True

            Case InputType.Number                    ' 数値

                Select Case chrKey

                    Case "0" To "9"         '半角数字
                    Case Chr(Keys.Back)     'バックスペース

                    Case Else
                        Return False

                End Select

                Return True

            Case InputType.NumberHyphen              ' 数字ﾊｲﾌﾝ

                Select Case chrKey

                    Case "0" To "9"         '半角数字
                    Case Chr(Keys.Back)     'バックスペース
                    Case "-"                 'ハイフン

                    Case Else
                        Return False

                End Select

                Return True

            Case InputType.Numeric                   ' 数値(カンマ)

                Select Case chrKey

                    Case "0" To "9"         '半角数字
                    Case Chr(Keys.Back)     'バックスペース
                    Case ","                 'コンマ

                    Case Else
                        Return False

                End Select

                Return True

            Case InputType.NumericMinus              ' 数値(カンマ、マイナス記号)

                Select Case chrKey

                    Case "0" To "9"         '半角数字
                    Case Chr(Keys.Back)     'バックスペース
                    Case ","                 'コンマ
                    Case "-"                 'マイナス記号

                    Case Else
                        Return False

                End Select

                Return True

            Case InputType.NumericPoint              ' 数値(カンマ、小数点)

                Select Case chrKey

                    Case "0" To "9"         '半角数字
                    Case Chr(Keys.Back)     'バックスペース
                    Case ","                 'コンマ
                    Case "."                 '小数点

                    Case Else
                        Return False

                End Select

                Return True

            Case InputType.NumericPointMinus         ' 数値(カンマ、小数点、マイナス記号)

                Select Case chrKey

                    Case "0" To "9"         '半角数字
                    Case Chr(Keys.Back)     'バックスペース
                    Case ","                 'コンマ
                    Case "."                 '小数点
                    Case "-"                 'マイナス記号
                    Case Else
                        Return False

                End Select

                Return True

        End Select

        ' Reached only when intInputType is not one of the enum's defined values, so such a value
        ' refuses every key except the clipboard shortcuts.
        Return False

    End Function

    ''' <summary>
    ''' Accepts a key of exactly 14 characters, or a longer key whose text from position 15 on is
    ''' "ADMIN" in any letter case. It then builds a four-character string from the hex codes of the
    ''' characters at positions 3, 6, 9 and 12 and compares it with a fixed value.
    ''' </summary>
    Public Function CheckLicense(ByVal strLicenseKey As String) As Boolean

        Dim intLoop As Integer
        Dim strKeyString As String

        'ライセンスキーの文字数チェック
        If Len(strLicenseKey) <> 14 Then
            'ライセンスキーの文字数チェック(admin対応)
            If Len(strLicenseKey) < 14 Then
                Return False
            End If
            ' StrConv to upper case makes the suffix test case-insensitive, so "admin" and "Admin"
            ' both pass this check.
            If StrConv(Mid(strLicenseKey, 15), vbUpperCase) <> "ADMIN" Then
                Return False
            End If
        End If

        '文字列を変換
        strKeyString = ""
        ' For steps 0 and 3 the first hex digit of the character code is taken; for steps 1 and 2,
        ' the second. Position is (step + 1) * 3, which gives 3, 6, 9 and 12.
        For intLoop = 0 To 3
            Select Case intLoop
                Case 0, 3
                    strKeyString = strKeyString & Mid(Hex(Asc(Mid(strLicenseKey, (intLoop + 1) * 3, 1))), 1, 1)
                Case 1, 2
                    strKeyString = strKeyString & Mid(Hex(Asc(Mid(strLicenseKey, (intLoop + 1) * 3, 1))), 2, 1)
            End Select
        Next

        'キーをチェック
        If strKeyString = "5963" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns True for an empty key, or for a key longer than 14 characters ending in "ADMIN" from
    ''' position 15 (any case). An exactly 14-character key gives False. This method does not run
    ''' the checksum test in CheckLicense.
    ''' </summary>
    Public Function CheckLicenseAdmin(ByVal strLicenseKey As String) As Boolean

        If Len(strLicenseKey) = 0 Then
            Return True
        End If

        'ライセンスキーの文字数チェック
        If Len(strLicenseKey) > 14 Then
            If StrConv(Mid(strLicenseKey, 15), vbUpperCase) = "ADMIN" Then
                Return True
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Makes sure the output folder exists, creating it if needed. If the target file already
    ''' exists, it checks that the file can be touched before anything writes to it.
    ''' </summary>
    Public Function CheckOutputFile(ByVal strPath As String _
                                  , ByVal strFileName As String) As Boolean

        'フォルダが存在しない場合は、フォルダを作成
        If Directory.Exists(strPath) = False Then
            Directory.CreateDirectory(strPath)
        End If

        '既にファイルが存在する場合は、オープンできるかどうかチェック
        If File.Exists(strPath & "\" & strFileName) Then

            Try

                ' The file is renamed to its own path as a probe. Any exception from Rename, such
                ' as a lock held by another process, makes the method return False. When the file
                ' does not exist, the result is always True.
                Rename(strPath & "\" & strFileName, strPath & "\" & strFileName)

            Catch ex As Exception
                Return False
            End Try

        End If

        Return True

    End Function

    Public Function CheckPrinter() As Boolean

        ' True when at least one printer is installed on the machine.
        Return PrinterSettings.InstalledPrinters.Count() <> 0

    End Function

    ''' <summary>
    ''' Follows the Windows file association for the extension of strPath. The default value of
    ''' HKEY_CLASSES_ROOT\&lt;extension&gt; names a file type, and the method then looks for that
    ''' type's shell\open\command key.
    ''' </summary>
    Public Function CheckProgramFile(ByVal strPath As String) As Boolean

        '指定したパスのファイルを開くのに使用するアプリケーションの有無をチェック
        Dim rKey0 As Microsoft.Win32.RegistryKey
        Dim appPath As String

        ''キー HKEY_CLASSES_ROOT\.xls を開く
        rKey0 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(System.IO.Path.GetExtension(strPath))
        If rKey0 Is Nothing Then
            ' Returns False for an extension with no registry key, including a path with no
            ' extension that finds no key.
            Return False
        End If

        'その既定値を取得
        Dim fileType As String = CType(rKey0.GetValue(""), String)
        rKey0.Close()

        'キー HKEY_CLASSES_ROOT\(fileType)\shell\open\command を開く
        Dim afterFileType As String
        ' Example: if the .xls key's default value is "X", this builds the path
        ' "X\shell\open\command".
        afterFileType = String.Format("{0}\shell\{1}\command", _
            fileType, "open")
        rKey0 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(afterFileType)

        If rKey0 Is Nothing Then
            Return False
        End If


        ''openコマンドに設定されているコマンドラインを取得
        appPath = CType(rKey0.GetValue(""), String)
        rKey0.Close()

        ' Only the existence of the open command key decides the result; the command line read
        ' above does not affect it.
        Return True

    End Function

    Public Function CheckTemplateFile(ByVal strPath As String _
                                    , ByVal strFileName As String) As Boolean
        'フォルダが存在しない場合
        If Directory.Exists(strPath) = False Then
            ' Unlike CheckOutputFile, this check never creates the folder; a missing folder or
            ' file just returns False.
            Return False
        End If

        'テンプレートファイルが存在しない場合
        If Not File.Exists(strPath & "\" & strFileName) Then
            Return False
        End If

        Return True

    End Function

    'レジストリ日付のチェック
    Public Function CheckRegDate() As Boolean

        ' Reads an encrypted date from the application's registry settings and returns True only
        ' while the current date lies between that date and 14 days after it, inclusive.
        Dim strRegDate As String
        Dim strRegEndDate As String
        Dim strDate As String

        strRegDate = GetSetting(My.Application.Info.AssemblyName, "RegInfo", "Date", "")
        If strRegDate = "" Then
            Return False
        End If
        ' GetDecryptString returns an empty string on any decryption failure, which the IsDate
        ' check below then rejects.
        strRegDate = GetDecryptString(strRegDate, "5225")

        If Not IsDate(strRegDate) Then
            Return False
        End If

        'レジストリ日付＋14日後の日付

        strRegEndDate = Format(DateAdd(DateInterval.Day, 14, CDate(strRegDate)), "yyyy/MM/dd")

        ' The current date comes from GetDateTimeNow on a shared instance, which uses network time
        ' when it can. Both sides are then compared as yyyy/MM/dd strings. The test is a plain
        ' text comparison, so the stored date orders correctly only if it decrypts to the same
        ' zero-padded yyyy/MM/dd layout.
        strDate = PublicModule.clsCommon.GetDateTimeNow.ToString("yyyy/MM/dd")

        'レジストリ日付　＜＝　現在日付　＜＝　レジストリ日付＋14日
        If strRegDate <= strDate And _
           strDate <= strRegEndDate Then

            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Asks a public NTP server over UDP port 123 for the time and converts the answer to Japan
    ''' time (UTC+9). On any failure, short reply or timeout, it falls back to the local clock
    ''' DateTime.Now.
    ''' </summary>
    Public Function GetDateTimeNow() As DateTime

        Dim intReceiveCount As Integer
        ' The request is a 48-byte packet, the NTP header size. Only its first byte is set; the
        ' rest stay zero.
        Dim bytSend() As Byte = New Byte(47) {}
        Dim bytReceive() As Byte = New Byte(50) {}
        Dim decSecond0 As Decimal
        Dim decDay As Decimal
        Dim decHour As Decimal
        Dim decMinute As Decimal
        Dim decSecond As Decimal

        Try

            'IPアドレスの取得
            Dim host As System.Net.IPAddress
            ' Only the first address the DNS lookup returns is tried. The socket is created for
            ' IPv4, so an IPv6 first address would fail to connect and fall back to the local
            ' clock through the Catch.
            host = System.Net.Dns.GetHostEntry("ntp.nict.jp").AddressList(0)

            'リモートホストのエンドポイントを作成
            Dim ep As System.Net.IPEndPoint
            ep = New System.Net.IPEndPoint(host, 123)

            'ソケットの作成 
            Dim udp As New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, _
                                        System.Net.Sockets.SocketType.Dgram, _
                                        System.Net.Sockets.ProtocolType.Udp)

            '2秒でタイムアウト
            udp.SetSocketOption( _
                    System.Net.Sockets.SocketOptionLevel.Socket, _
                    System.Net.Sockets.SocketOptionName.ReceiveTimeout, _
                    2000)

            'リモートホストと通信が可能なように、ソケットに接続する
            udp.Connect(ep)

            ' Connect on a UDP socket only fixes the default peer and sends no packet, so this
            ' check does not prove the server is reachable. The 2-second receive timeout below is
            ' what bounds the wait.
            If udp.Connected = False Then
                Return DateTime.Now
            End If

            '送信データの設定
            bytSend(0) = CType(11, Byte)

            'リモートホストにデータを送信する
            udp.Send(bytSend)

            'リモートホストからのデータを受信する
            intReceiveCount = udp.Receive(bytReceive)

            'サーバーは1回のみ送信であるため、ソケットの情報を開放
            udp.Close()

            ' A reply shorter than 48 bytes cannot contain bytes 40 to 43, the transmit-timestamp
            ' seconds read next, so the local clock is used instead.
            If intReceiveCount < 48 Then
                Return DateTime.Now
            End If

            ' 受信データから日時部分を抽出します。
            decSecond0 = CDec((System.Convert.ToDecimal(bytReceive(40)) * (2 ^ 24)) + _
                                (System.Convert.ToDecimal(bytReceive(41)) * (2 ^ 16)) + _
                                (System.Convert.ToDecimal(bytReceive(42)) * (2 ^ 8)) + _
                                 System.Convert.ToDecimal(bytReceive(43)))

            ' 1970/1/1 からの通算秒数に変換します。
            decSecond0 = decSecond0 - 2208988800

            ' 個別の桁を抽出します。
            decDay = decSecond0 \ 86400
            ' The seconds since 1970 are split into whole days and time of day. For example,
            ' 90,061 seconds give 1 day, 1 hour, 1 minute and 1 second.
            decSecond = decSecond0 Mod 86400
            decHour = decSecond \ 3600
            decSecond = decSecond Mod 3600
            decMinute = decSecond \ 60
            decSecond = decSecond Mod 60

            ' UTC での日時を算出します。
            Dim dtDay As Date
            ' The date is rebuilt by adding the day count to 1970/01/01 and parsing the result
            ' together with the "h:m:s" text through CDate. This relies on the current culture
            ' accepting that layout; a parse failure ends in the Catch.
            dtDay = CDate(DateAdd("d", CType(decDay, Double), "1970/01/01") & " " & _
                             decHour & ":" & _
                             decMinute & ":" & _
                             decSecond)
            '日本時刻に変換
            dtDay = DateAdd("h", 9, dtDay)

            Return dtDay

        Catch ex As Exception
            ' Any exception, including DNS failure or a receive timeout, returns the local clock,
            ' so callers always get a value.
            Return DateTime.Now
        End Try

    End Function

    ''' <summary>
    ''' 文字列を暗号化する
    ''' </summary>
    ''' <param name="strString">暗号化する文字列</param>
    ''' <param name="strKey">暗号化に使うキー</param>
    ''' <returns>暗号化された文字列</returns>
    Public Function GetEncryptString(ByVal strString As String _
                                     , ByVal strKey As String) As String

        ' The plaintext is read as UTF-8, encrypted with DES, and returned as Base64.
        ' GetDecryptString reverses this only when it is given the same strKey.
        Dim bytDesKey As Byte()
        Dim bytSourceString As Byte() = System.Text.Encoding.UTF8.GetBytes(strString)

        'キーを文字列からバイト配列に変える
        bytDesKey = System.Text.Encoding.UTF8.GetBytes(strKey)

        '暗号化オブジェクトの作成
        Dim objDescrypt As New System.Security.Cryptography.DESCryptoServiceProvider()

        '共有鍵と初期化ベクタを設定する
        '.NETの実装では、鍵は8バイト、ベクタは鍵と同じ長さでないといけないため、
        '適当に生成する
        objDescrypt.Key = GetResizeBytesArray(bytDesKey, objDescrypt.Key.Length)
        ' Key and IV both come from the same key bytes, folded or zero-padded by
        ' GetResizeBytesArray to the provider's sizes. Encrypting the same text with the same key
        ' therefore always gives the same output.
        objDescrypt.IV = GetResizeBytesArray(bytDesKey, objDescrypt.IV.Length)

        Dim mstEncrypt As New System.IO.MemoryStream()

        ' 暗号化オブジェクトの作成
        Dim objEncrypt As System.Security.Cryptography.ICryptoTransform
        objEncrypt = objDescrypt.CreateEncryptor()
        Dim csEncrypt As New System.Security.Cryptography.CryptoStream( _
            mstEncrypt, objEncrypt, System.Security.Cryptography.CryptoStreamMode.Write)
        csEncrypt.Write(bytSourceString, 0, bytSourceString.Length)
        ' FlushFinalBlock writes the padded last block. Calling ToArray before it would lose the
        ' tail of the ciphertext.
        csEncrypt.FlushFinalBlock()

        Dim bytResult As Byte() = mstEncrypt.ToArray

        csEncrypt.Close()
        mstEncrypt.Close()

        'Base64で文字列に変換
        Return Convert.ToBase64String(bytResult)

    End Function

    ''' <summary>
    ''' 文字列を複合化する
    ''' </summary>
    ''' <param name="strString">複合化する文字列</param>
    ''' <param name="strKey">複合化に使うキー</param>
    ''' <returns>複合化された文字列</returns>
    Public Function GetDecryptString(ByVal strString As String _
                                     , ByVal strKey As String) As String

        ' Reverses GetEncryptString: Base64 to bytes, DES decryption with the key and IV derived
        ' the same way, then UTF-8 text. Any failure, such as invalid Base64, a wrong key or bad
        ' padding, returns an empty string instead of throwing.
        Dim bytDesKey As Byte()
        Try
            'Base64で文字列をバイト配列に戻す
            Dim bytEncSource As Byte() = Convert.FromBase64String(strString)

            'キーを文字列からバイト配列に変える
            bytDesKey = System.Text.Encoding.UTF8.GetBytes(strKey)

            '複号化オブジェクトの作成
            Dim objDescrypt As New System.Security.Cryptography.DESCryptoServiceProvider()

            '共有鍵と初期化ベクタを設定する
            '.NETの実装では、鍵は8バイト、ベクタは鍵と同じ長さでないといけないため、
            '適当に生成する
            objDescrypt.Key = GetResizeBytesArray(bytDesKey, objDescrypt.Key.Length)
            objDescrypt.IV = GetResizeBytesArray(bytDesKey, objDescrypt.IV.Length)
            'オブジェクトの作成

            Dim strDecString As String
            Dim mstEncrypt As New System.IO.MemoryStream(bytEncSource)

            Dim objDecrypt As System.Security.Cryptography.ICryptoTransform
            objDecrypt = objDescrypt.CreateDecryptor()

            Dim csDecrypt As New System.Security.Cryptography.CryptoStream( _
                mstEncrypt, objDecrypt, System.Security.Cryptography.CryptoStreamMode.Read)

            ' The reader decodes as UTF-8 to match the encoding used in GetEncryptString.
            Dim srReader As New System.IO.StreamReader(csDecrypt, System.Text.Encoding.UTF8)
            strDecString = srReader.ReadToEnd()


            srReader.Close()
            csDecrypt.Close()
            mstEncrypt.Close()

            Return strDecString
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' 元の配列の長さを指定した長さに変更する
    ''' </summary>
    ''' <param name="bytArray">元の配列</param>
    ''' <param name="intSize">変更後の長さ</param>
    ''' <returns>変更された配列</returns>
    Public Function GetResizeBytesArray(ByVal bytArray As Byte() _
                                        , ByVal intSize As Integer) As Byte()
        ' Produces an array of exactly intSize bytes. A shorter input is copied and the remaining
        ' bytes stay zero. A longer input is XOR-folded around the result: for 10 bytes into 8,
        ' input bytes 8 and 9 are XORed into result bytes 0 and 1.
        Dim bytResult As Byte() = New Byte(intSize - 1) {}
        Dim intResCount As Integer
        Dim intCount As Integer
        ' An input exactly intSize long is copied unchanged.
        If bytArray.Length <= intSize Then
            For intCount = 0 To bytArray.Length - 1
                bytResult(intCount) = bytArray(intCount)
            Next
        Else
            intResCount = 0
            For intCount = 0 To bytArray.Length - 1
                ' intResCount wraps to 0 after the last result slot, so any input length folds
                ' cyclically.
                bytResult(intResCount) = bytResult(intResCount) Xor bytArray(intCount)
                intResCount += 1
                If intResCount >= bytResult.Length Then
                    intResCount = 0
                End If
            Next
        End If
        Return bytResult

    End Function

    'カンマ区切りデータの中から指定番号の文字列を取得
    Public Function GetWord(ByVal strValue As String _
                          , ByVal strPoint As String _
                          , ByVal intGetCount As Integer) As String

        ' Returns the intGetCount-th field (1-based) of strValue split on strPoint, which may be
        ' longer than one character. Example: "a,b,c" with "," and 2 returns "b"; with 3 it
        ' returns "c"; with 0 or 4 it returns "".
        Dim intStartPos As Integer
        Dim intPointPos As Integer
        Dim intPointLen As Integer
        Dim intCount As Integer


        '文字列に指定された文字が含まれていない場合
        If InStr(strValue, strPoint) = 0 Then
            ' With no delimiter present, the whole string counts as field 1.
            If intGetCount = 1 Then
                Return strValue
            Else
                Return ""
            End If
        End If

        '変数の初期値設定
        intStartPos = 1
        intCount = 1

        '指定された区切り文字の長さを取得
        intPointLen = Len(strPoint)

        '指定された文字が含まれている場合
        Do While InStr(intStartPos, strValue, strPoint)
            '区切り文字があるポジションを取得
            intPointPos = InStr(intStartPos, strValue, strPoint)

            '取得すべき文字列の場合
            If intCount = intGetCount Then
                ' The field runs from intStartPos up to, but not including, the delimiter. Two
                ' adjacent delimiters give an empty field.
                Return (Mid(strValue, intStartPos, intPointPos - intStartPos))
            End If

            intCount = intCount + 1
            ' Skipping the full delimiter length keeps multi-character delimiters from being
            ' matched inside themselves.
            intStartPos = intPointPos + intPointLen

        Loop

        '最後の区切り文字以降の文字列を返す

        If intCount = intGetCount And Len(strValue) > 1 Then
            ' After the loop, intCount is the number of the last field, which starts at
            ' intStartPos. Example: "a,b,c" ends with intStartPos 5, and Right returns 5 - 5 + 1 =
            ' 1 character, "c". The Len > 1 test means a one-character strValue never reaches this
            ' return.
            Dim i As Integer
            i = Len(strValue)
            Return Microsoft.VisualBasic.Right(strValue, i - intStartPos + 1)
        End If

        Return ""

    End Function

    '文字列から末日を取得
    Public Function GetMonthEndDay(ByVal strDate As String) As String

        ' strDate is expected to start with yyyyMM. Characters 5 and 6 give the month, and for
        ' February, characters 1 to 4 give the year used for the leap-year test.
        Select Case Mid(strDate, 5, 2)

            Case "01", "03", "05", "07", "08", "10", "12"   '１，３，５，７，８，１０，１２月の場合
                Return "31"

            Case "04", "06", "09", "11"                     '４，６，９，１１月の場合
                Return "30"

            Case "02"                                       '2月の場合

                ' CInt throws if the first four characters are not numeric, but only when the
                ' month part is "02".
                If Date.IsLeapYear(CInt(Mid(strDate, 1, 4))) Then  '閏年の場合
                    Return "29"
                Else                                        '閏年でない場合
                    Return "28"
                End If

            Case Else
                ' An unrecognized month part returns "31" rather than failing.
                Return "31"

        End Select

    End Function

    'OSバージョンのチェック
    Public Function GetOsVersion() As Boolean

        ' True on Windows XP and later: major version 5 with a minor version other than 0, or
        ' major 6 and above. Major 4 and below, and 5.0, give False. The three cases cover every
        ' integer, so some branch always returns.
        Select Case System.Environment.OSVersion.Version.Major

            Case Is <= 4                           'ME,98,95,4.0,3.1等

                Return False

            Case Is = 5                            'XP,2000等

                If System.Environment.OSVersion.Version.Minor = 0 Then  '2000の場合
                    Return False
                Else

                    Return True

                End If

            Case Is >= 6                           'Vista,7

                Return True

        End Select

    End Function

    'レジストリ日付の取得
    Public Function GetRegEndDate() As String

        ' Reads and decrypts the same registry date as CheckRegDate and returns that date plus 14
        ' days as yyyy/MM/dd. If the setting is missing or does not decrypt to a date, it returns
        ' "".
        Dim strRegDate As String

        strRegDate = GetSetting(My.Application.Info.AssemblyName, "RegInfo", "Date", "")

        strRegDate = GetDecryptString(strRegDate, "5225")

        If Not IsDate(strRegDate) Then
            Return ""
        End If

        GetRegEndDate = Format(DateAdd(DateInterval.Day, 14, CDate(strRegDate)), "yyyy/MM/dd")

    End Function

    '丸め処理
    Public Function GetRound(ByVal decValue As Decimal _
                           , ByVal intPosition As Integer _
                           , ByVal intRoundKbn As Integer) As Decimal

        ' Rounds decValue to intPosition decimal places. Mode 0 truncates toward zero, mode 1
        ' rounds halves away from zero, and mode 2 rounds away from zero. Any other mode leaves
        ' the result at the Decimal default of zero.
        Dim decKeta As Decimal

        ' 10 ^ n is computed as a Double and then stored as a Decimal. For example, position 2
        ' gives 100 and position -1 gives 0.1, which rounds to the tens place.
        decKeta = 10 ^ intPosition

        ' Each mode splits on the sign so that negative values mirror positive ones; zero takes
        ' the Else branch and stays zero.
        Select Case intRoundKbn

            Case 0    '切り捨て

                If decValue > 0 Then
                    GetRound = Math.Floor(decValue * decKeta) / decKeta
                Else
                    GetRound = Math.Ceiling(decValue * decKeta) / decKeta
                End If

            Case 1    '四捨五入

                If decValue > 0 Then
                    ' Example: 1.235 at position 2 gives 123.5 + 0.5 = 124, floored, which is
                    ' 1.24. For -1.235, the Else branch gives -123.5 - 0.5 = -124, ceilinged,
                    ' which is -1.24.
                    GetRound = Math.Floor(decValue * decKeta + 0.5) / decKeta
                Else
                    GetRound = Math.Ceiling(decValue * decKeta - 0.5) / decKeta
                End If

            Case 2    '切り上げ

                If decValue > 0 Then
                    GetRound = Math.Ceiling(decValue * decKeta) / decKeta
                Else
                    GetRound = Math.Floor(decValue * decKeta) / decKeta
                End If

        End Select

    End Function

    '西暦から和暦に変換する
    Public Function GetWareki(ByVal strDate As String _
                            , ByVal strFormat As String) As String

        ' Formats a yyyyMMdd string with the Japanese era calendar. strFormat decides the output;
        ' era patterns such as "gg" show the era name.
        Dim clsCalendar As System.Globalization.CultureInfo
        clsCalendar = New System.Globalization.CultureInfo("ja-JP", True)
        clsCalendar.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

        Dim dtmDate As DateTime
        ' The yyyyMMdd text is rearranged to yyyy/MM/dd before CDate. Input that does not form a
        ' valid date makes CDate throw, which this method does not catch.
        dtmDate = CDate(Mid(strDate, 1, 4) & "/" & Mid(strDate, 5, 2) & "/" & Mid(strDate, 7, 2))

        Return dtmDate.ToString(strFormat, clsCalendar)

    End Function

    'Excel列名称の取得
    Public Function GetExcelColumn(ByVal intColumnCount As Integer) As String

        ' Converts a 1-based column number to Excel letters by handling at most two letters. The
        ' prefix Select covers quotients 0 to 9 (none to "I"), so the supported range is columns 1
        ' to 260.
        Dim strColumnName As String
        Dim dubColumn As Double

        strColumnName = ""
        ' This gives the prefix index: (n + 25) / 26, floored, minus 1. Column 26 gives 0 (no
        ' prefix), column 27 gives 1 ("A"), and column 52 gives 1.
        dubColumn = Math.Floor((intColumnCount + 26 - 1) / 26) - 1

        Select Case dubColumn

            Case 0
                strColumnName = strColumnName & ""
            Case 1
                strColumnName = strColumnName & "A"
            Case 2
                strColumnName = strColumnName & "B"
            Case 3
                strColumnName = strColumnName & "C"
            Case 4
                strColumnName = strColumnName & "D"
            Case 5
                strColumnName = strColumnName & "E"
            Case 6
                strColumnName = strColumnName & "F"
            Case 7
                strColumnName = strColumnName & "G"
            Case 8
                strColumnName = strColumnName & "H"
            Case 9
                strColumnName = strColumnName & "I"

        End Select

        ' Adding 26 before Mod leaves the remainder unchanged for positive n. A remainder of 0
        ' maps to "Z". For example, column 26 gives "Z", column 27 gives "AA", and column 52 gives
        ' "AZ".
        Select Case (intColumnCount + 26) Mod 26

            Case 1
                strColumnName = strColumnName & "A"
            Case 2
                strColumnName = strColumnName & "B"
            Case 3
                strColumnName = strColumnName & "C"
            Case 4
                strColumnName = strColumnName & "D"
            Case 5
                strColumnName = strColumnName & "E"
            Case 6
                strColumnName = strColumnName & "F"
            Case 7
                strColumnName = strColumnName & "G"
            Case 8
                strColumnName = strColumnName & "H"
            Case 9
                strColumnName = strColumnName & "I"
            Case 10
                strColumnName = strColumnName & "J"
            Case 11
                strColumnName = strColumnName & "K"
            Case 12
                strColumnName = strColumnName & "L"
            Case 13
                strColumnName = strColumnName & "M"
            Case 14
                strColumnName = strColumnName & "N"
            Case 15
                strColumnName = strColumnName & "O"
            Case 16
                strColumnName = strColumnName & "P"
            Case 17
                strColumnName = strColumnName & "Q"
            Case 18
                strColumnName = strColumnName & "R"
            Case 19
                strColumnName = strColumnName & "S"
            Case 20
                strColumnName = strColumnName & "T"
            Case 21
                strColumnName = strColumnName & "U"
            Case 22
                strColumnName = strColumnName & "V"
            Case 23
                strColumnName = strColumnName & "W"
            Case 24
                strColumnName = strColumnName & "X"
            Case 25
                strColumnName = strColumnName & "Y"
            Case 0
                strColumnName = strColumnName & "Z"

        End Select

        Return strColumnName

    End Function

    'INIファイル読込用
    Public Function GetIniString(ByVal strAppName As String _
                               , ByVal strKeyName As String _
                               , ByVal strDefault As String _
                               , ByVal strPath As String) As String

        ' The API writes at most Capacity characters, so values longer than the 256-character
        ' buffer come back truncated. If the key or section is missing, strDefault is returned.
        Dim strValue As New System.Text.StringBuilder
        strValue.Capacity = 256
        GetPrivateProfileString(strAppName, strKeyName, strDefault, strValue, strValue.Capacity, strPath)

        Return strValue.ToString()

    End Function

    Public Sub SetIniString(ByVal strAppName As String _
                          , ByVal strKeyName As String _
                          , ByVal strString As String _
                          , ByVal strPath As String)

        ' The API's return value is ignored, so a failed write is not reported to the caller.
        WritePrivateProfileString(strAppName, strKeyName, strString, strPath)

    End Sub

    'Clipboardをセット
    Public Sub SetClipboardToGrid(ByVal grdList As System.Windows.Forms.DataGridView _
                                , ByRef intStartRowIndex As Integer _
                                , ByRef intStartColumnIndex As Integer _
                                , ByRef intEndRowIndex As Integer _
                                , ByRef intEndColumnIndex As Integer)

        ''' 読み取り専用の時やレコードが空の時は貼り付けを行わない
        If grdList.Rows.Count = 0 _
        Or grdList.ReadOnly Then
            ' When the grid is empty or read-only, or (further down) when the clipboard holds no
            ' text, the method returns early and leaves intEndRowIndex and intEndColumnIndex
            ' unchanged.
            Return
        End If

        '貼り付け先として選択されたセルの最上位置を取得
        Dim intRowIndex As Integer
        Dim intColumnIndex As Integer

        ' The start position is taken from the current cell, then moved up and left to the
        ' top-most row and left-most column among the selected cells in visible rows and columns.
        ' Row and column are found separately, so the start cell may not itself be selected.
        intStartRowIndex = grdList.CurrentCell.RowIndex
        intStartColumnIndex = grdList.CurrentCell.ColumnIndex

        'Clipboardの行列数が複数の場合は選択されているセルが複数の場合を考慮して
        '複数のセルを選択している場合は、その中の一番左上のセル位置を取得

        For Each selectedCell As DataGridViewCell In grdList.SelectedCells

            If intStartRowIndex > selectedCell.RowIndex And grdList.Rows(selectedCell.RowIndex).Visible Then
                intStartRowIndex = selectedCell.RowIndex
            End If

            If intStartColumnIndex > selectedCell.ColumnIndex And grdList.Columns(selectedCell.ColumnIndex).Visible Then
                intStartColumnIndex = selectedCell.ColumnIndex
            End If

        Next

        'Clipboardにコピーされている文字列が、複数セル分か１セル分かチェック
        Dim strClipValue As String
        strClipValue = System.Windows.Forms.Clipboard.GetText()

        If String.IsNullOrEmpty(strClipValue) Then
            Return
        End If
        ' Line endings are normalized to LF. Trailing LFs are then trimmed, so the line break that
        ' ends copied spreadsheet text does not create an extra empty row.
        strClipValue = strClipValue.Replace(vbCrLf, vbLf)
        strClipValue = strClipValue.Replace(vbCr, vbLf)
        strClipValue = strClipValue.TrimEnd(ControlChars.Lf)

        ' Each LF-separated line is one grid row, and each tab-separated value is one cell, pasted
        ' right of the start column.
        Dim strClipColumns1() As String = strClipValue.Split(ControlChars.Lf)

        '行のセット
        Dim strValue As String

        intRowIndex = intStartRowIndex
        For Each strClipRows As String In strClipColumns1

            '入力可能なレコードか調査
            If intRowIndex > grdList.Rows.Count - 1 Then
                ' Rows that would fall below the last grid row are dropped; no new rows are added.
                Exit For
            End If

            '列数の設定
            Dim strClipColumns2() As String = strClipRows.Split(ControlChars.Tab)

            '列のセット
            Dim strType As String

            intColumnIndex = intStartColumnIndex
            For Each strClipColumn As String In strClipColumns2

                '入力可能なカラムか調査
                If intColumnIndex > grdList.Columns.Count - 1 Then
                    ' Values past the last grid column are dropped. Hidden or read-only columns
                    ' inside the range are skipped but still use up a clipboard value.
                    Exit For
                End If

                strValue = strClipColumn

                'セル修正
                Try
                    ' Text and combo cells report an editing-control type here. Check box and
                    ' button cells report no EditType, so reading Name throws, and the Catch falls
                    ' back to the column's cell type name. That is why the Select below mixes
                    ' control names and cell names.
                    strType = grdList.Rows(intRowIndex).Cells(intColumnIndex).EditType.Name
                Catch ex As Exception
                    strType = grdList.Columns(intColumnIndex).CellType.Name
                End Try

                Select Case strType

                    Case "DataGridViewTextBoxEditingControl"

                        If grdList.Columns(intColumnIndex).Visible = True _
                        And grdList.Columns(intColumnIndex).ReadOnly = False _
                        AndAlso grdList.Rows(intRowIndex).Cells(intColumnIndex).ReadOnly = False Then

                            'Format
                            If grdList.Columns(intColumnIndex).DefaultCellStyle.Format <> "" _
                            And grdList.Columns(intColumnIndex).DefaultCellStyle.Format <> "d" Then

                                ' Text columns with a format other than "" or "d" get numeric
                                ' values reformatted: for example, "1234" with format "#,##0"
                                ' becomes "1,234". Non-numeric text clears the cell.
                                If IsNumeric(strValue) Then
                                    grdList.Rows(intRowIndex).Cells(intColumnIndex).Value = _
                                        Format(CDbl(strValue), grdList.Columns(intColumnIndex).DefaultCellStyle.Format)
                                Else
                                    grdList.Rows(intRowIndex).Cells(intColumnIndex).Value = ""
                                End If
                            Else
                                grdList.Rows(intRowIndex).Cells(intColumnIndex).Value = strValue
                            End If
                        End If

                    Case "DataGridViewComboBoxEditingControl"

                        If grdList.Columns(intColumnIndex).Visible = True _
                        And grdList.Columns(intColumnIndex).ReadOnly = False _
                        AndAlso grdList.Rows(intRowIndex).Cells(intColumnIndex).ReadOnly = False Then

                            ' 貼り付ける値のレコードをデータソースから検索
                            Dim cell As DataGridViewComboBoxCell = CType(grdList.Rows(intRowIndex).Cells(intColumnIndex), DataGridViewComboBoxCell)

                            ' Without a data source, the pasted text is added as a new item if it
                            ' is not already there. The column whose name matches the literal in
                            ' the next line adds it to the single cell's items; other columns add
                            ' it to the column's shared items.
                            If cell.DataSource Is Nothing Then
                                If grdList.Columns(intColumnIndex).Name = "直接入力可の列名を入力" Then
                                    If Not cell.Items.Contains(strValue) Then
                                        cell.Items.Add(strValue)
                                    End If
                                Else
                                    Dim column As DataGridViewComboBoxColumn = CType(grdList.Columns(intColumnIndex), DataGridViewComboBoxColumn)
                                    If Not column.Items.Contains(strValue) Then
                                        column.Items.Add(strValue)
                                    End If
                                End If
                                grdList.Rows(intRowIndex).Cells(intColumnIndex).Value = strValue

                            Else
                                ' With a data source, the source must be a DataTable, and the
                                ' first row whose DisplayMember equals the pasted text supplies
                                ' the ValueMember stored in the cell. If no row matches, the cell
                                ' is left unchanged.
                                Dim dt As DataTable = DirectCast(cell.DataSource, DataTable)
                                For intCount As Integer = 0 To dt.Rows.Count - 1
                                    If dt.Rows(intCount)(cell.DisplayMember) = strValue Then
                                        ' 値メンバがコードならそのレコードの値メンバをセットする
                                        grdList.Rows(intRowIndex).Cells(intColumnIndex).Value = dt.Rows(intCount)(cell.ValueMember)
                                        Exit For
                                    End If
                                Next intCount
                            End If
                        End If

                    Case "DataGridViewCheckBoxCell"

                        If grdList.Columns(intColumnIndex).Visible = True _
                        And grdList.Columns(intColumnIndex).ReadOnly = False _
                        AndAlso grdList.Rows(intRowIndex).Cells(intColumnIndex).ReadOnly = False Then

                            ' Only the exact text "True" checks the box. Any other text, including
                            ' "true" or "1", clears it.
                            If strValue = "True" Then
                                grdList.Rows(intRowIndex).Cells(intColumnIndex).Value = True
                            Else
                                grdList.Rows(intRowIndex).Cells(intColumnIndex).Value = False
                            End If
                            ' EndEdit commits the value so the change takes effect before the next
                            ' cell is processed.
                            grdList.EndEdit()
                        End If

                    Case "DataGridViewButtonCell"

                        'ボタンはスルー
                End Select

                intColumnIndex = intColumnIndex + 1

            Next
            intRowIndex = intRowIndex + 1

        Next
        ' The end row is the last row reached. The end column comes from the last clipboard row
        ' processed, so a shorter last line gives a smaller end column than earlier rows reached.
        intEndRowIndex = intRowIndex - 1
        intEndColumnIndex = intColumnIndex - 1

    End Sub

    Public Function GetKbnTable(ByVal strKbn As String _
                              , ByVal bolNoData As Boolean) As DataTable

        ' Builds a CODE/NAME lookup table for the category named by strKbn, for use as a list
        ' source. An unknown strKbn returns only the optional blank row.
        Dim tblRet As DataTable = New DataTable()

        tblRet.Columns.Add("CODE", System.Type.GetType("System.String"))
        tblRet.Columns.Add("NAME", System.Type.GetType("System.String"))

        If bolNoData = True Then
            ' The optional blank first row lets a list show "no selection". ROWSETUP also adds its
            ' own blank-code row, so with bolNoData it has two rows whose CODE is "".
            tblRet.Rows.Add("", "")
        End If

        Select Case strKbn

            Case "SORT"
                tblRet.Rows.Add("1", "昇順")
                tblRet.Rows.Add("2", "降順")

            Case "LINK"
                tblRet.Rows.Add("1", "外部")
                tblRet.Rows.Add("2", "内部")

            Case "ROWSETUP"
                ' For ROWSETUP, each code is a bracketed marker and its NAME repeats the marker
                ' with a label. The rows run from report header through group headers, detail and
                ' group footers to report footer.
                tblRet.Rows.Add("", "設定なし")
                tblRet.Rows.Add("[RH]", "[RH] :ﾚﾎﾟｰﾄﾍｯﾀﾞｰ")
                tblRet.Rows.Add("[PH]", "[PH] :ﾍﾟｰｼﾞﾍｯﾀﾞｰ")
                tblRet.Rows.Add("[GH1]", "[GH1]:ｸﾞﾙｰﾌﾟﾍｯﾀﾞｰ1")
                tblRet.Rows.Add("[GH2]", "[GH2]:ｸﾞﾙｰﾌﾟﾍｯﾀﾞｰ2")
                tblRet.Rows.Add("[GH3]", "[GH3]:ｸﾞﾙｰﾌﾟﾍｯﾀﾞｰ3")
                tblRet.Rows.Add("[DT]", "[DT] :ﾃﾞｨﾃｰﾙ")
                tblRet.Rows.Add("[GF3]", "[GF3]:ｸﾞﾙｰﾌﾟﾌｯﾀｰ3")
                tblRet.Rows.Add("[GF2]", "[GF2]:ｸﾞﾙｰﾌﾟﾌｯﾀｰ2")
                tblRet.Rows.Add("[GF1]", "[GF1]:ｸﾞﾙｰﾌﾟﾌｯﾀｰ1")
                tblRet.Rows.Add("[RF]", "[RF] :ﾚﾎﾟｰﾄﾌｯﾀｰ")

            Case "JOKENMARK"
                tblRet.Rows.Add("=", "=")
                tblRet.Rows.Add("<>", "<>")
                tblRet.Rows.Add("<=", "<=")
                tblRet.Rows.Add(">=", ">=")
                tblRet.Rows.Add("<", "<")
                tblRet.Rows.Add(">", ">")
                ' For JOKENMARK, each code is a comparison operator text, with LIKE and NOT LIKE
                ' as the last two. The NAME of every other row is the operator itself.
                tblRet.Rows.Add("LIKE", "含む")
                tblRet.Rows.Add("NOT LIKE", "含まない")

        End Select

        Return tblRet

    End Function

    Public Sub SetMainFormPosition(ByVal frmMainForm As Form)

        ' The main form is always placed at the origin with a fixed 1024 x 737 size.
        ' SetSubFormPosition falls back to the same size.
        frmMainForm.SetBounds(0, 0, 1024, 737, BoundsSpecified.All)

    End Sub

    'サブウィンドウのサイズ調整
    Public Sub SetSubFormPosition(ByVal frmSubForm As Form _
                                , ByVal intWidth As Integer _
                                , ByVal intHeight As Integer)

        ' Sizes a sub-window and positions it. The offsets come from the owner's size only, not
        ' the owner's location, and are passed straight to SetBounds as left and top.
        Dim frmOwner As Form
        Dim intLeft As Integer
        Dim intTop As Integer

        'オーナーが存在する場合
        If Not frmSubForm.Owner Is Nothing Then
            frmOwner = frmSubForm.Owner

            '画面サイズがサブウィンドウより大きい場合
            If frmOwner.Width > intWidth And _
               frmOwner.Height > intHeight Then
                ' Assigning the Double result of "/" to an Integer rounds to the nearest even
                ' number on halves. For example, (1024 - 801) / 2 = 111.5, which becomes 112.
                intLeft = (frmOwner.Width - intWidth) / 2
                intTop = (frmOwner.Height - intHeight) / 2

            Else
                ' When the sub-window is not smaller than its owner in both dimensions, it is
                ' centered against the fixed 1024 x 737 main-form size. A sub-window wider or
                ' taller than that gets a negative offset.
                intLeft = (1024 - intWidth) / 2
                intTop = (737 - intHeight) / 2

            End If

            frmSubForm.SetBounds(intLeft, intTop, intWidth, intHeight, BoundsSpecified.All)

        Else
            ' A form with no owner is placed at the origin with the requested size.
            frmSubForm.SetBounds(0, 0, intWidth, intHeight, BoundsSpecified.All)

        End If

    End Sub

    Public Sub OwnerFormVisible(ByVal frmMainForm As Form _
                              , ByVal bolVisible As Boolean)

        ' Shows or hides the owner of frmMainForm according to bolVisible, and does nothing when
        ' there is no owner.
        Dim frmOwner As Form

        '存在するオーナーフォームを非表示にする
        If Not frmMainForm.Owner Is Nothing Then
            frmOwner = frmMainForm.Owner
            frmOwner.Visible = bolVisible
        End If


    End Sub

End Class
