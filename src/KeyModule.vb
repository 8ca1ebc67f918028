''' <summary>
''' Builds and verifies a license-style ID and key pair kept in Settings, for either the user ("U")
''' or an expanded ("S") entry. A generated ID holds two characters for the software number, one for
''' the type letter and ten for the creation time, each encoded through PUBLICKEY_TOID. A key
''' encodes the same three values through PUBLICKEY_TOKEY. Every encoder has a decoder partner, and
''' KeyCheck decodes both strings and compares the results. Decoders catch exceptions and return an
''' empty string, so a missing key fails the comparison instead of throwing.
''' </summary>
Module KeyModule

    ''' <summary>
    ''' ID alphabet of 36 characters: encoders pick the character at a position and decoders take
    ''' IndexOf back, so each position from 0 to 35 stands for one number and the characters must
    ''' stay distinct.
    ''' </summary>
    Private Const PUBLICKEY_TOID As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"     '公開鍵（作成用）;
    ''' <summary>
    ''' The same 36 characters reordered, used for keys; both tables are 36 long, so the
    ''' quotient/remainder and two-digit index encodings below fit either one.
    ''' </summary>
    Private Const PUBLICKEY_TOKEY As String = "UDFEI4KOPQ56WGJ3HXV10RN27BCY8STLM9AZ"     '公開鍵（チェック用）;

    ''' <summary>
    ''' Returns True only when the stored ID carries the current SoftwareID and the stored key
    ''' decodes to the same software number, type and creation time as the ID; every False after the
    ''' first checks has cleared the key and saved settings, so the old key is gone afterwards.
    ''' </summary>
    Public Function KeyCheck(ByVal strType As String) As Boolean

        Dim strID As String
        Dim strDate As String
        Dim strCode As String
        Dim strTarget As String
        Dim strKey As String
        Dim strKeyID As String
        Dim strKeyDate As String
        Dim strKeyCode As String

        ' IDがないときは作成
        If strType = "U" AndAlso Settings.Instance.UserID = "" Then Settings.Instance.UserID = GetID(strType)
        ' An empty expanded ID is not created here as the user ID is; the check fails without
        ' touching settings.
        If strType = "S" AndAlso Settings.Instance.ExpandedID = "" Then Return False

        ' キー
        strKey = ""
        strKeyID = ""
        If strType = "U" Then
            strKey = Settings.Instance.UserID                           ' ID
            strKeyID = Settings.Instance.UserKey                        ' キー
        Else
            strKey = Settings.Instance.ExpandedID                       ' ID
            strKeyID = Settings.Instance.ExpandedKey                    ' キー
        End If
        ' Split by the layout GetID produces: characters 0–1 the software code, 2 the type code, 3
        ' onward the ten-character date code.
        strID = strKey.Substring(0, 2)                                  ' ソフトウェアコード
        strCode = strKey.Substring(2, 1)                                ' ユーザーコード
        strDate = strKey.Substring(3)                                   ' ID作成日時

        strKeyDate = ""
        ' With no key all three key fields stay empty, and decoding them gives empty or
        ' mismatching values, so the comparison below fails.
        If strKeyID <> "" Then strKeyDate = strKeyID.Substring(0, 2)    ' キーのソフトウェアコード

        strKeyCode = ""
        If strKeyID <> "" Then strKeyCode = strKeyID.Substring(2, 1)    ' キー作成コード

        strTarget = ""
        If strKeyID <> "" Then strTarget = strKeyID.Substring(3)        ' キー使用開始日時

        ' ソフトウェアコード
        If strID <> ConvertSoftwaretoID(Settings.Instance.SoftwareID.ToString()) Then
            ' The ID belongs to another SoftwareID, so a fresh ID is issued for this software and
            ' its key emptied before saving.
            If strType = "U" Then
                Settings.Instance.UserID = GetID(strType)
                Settings.Instance.UserKey = ""
            Else
                Settings.Instance.ExpandedID = GetID(strType)
                Settings.Instance.ExpandedKey = ""
            End If
            Settings.SaveToBinaryFile()
            Return False

        ElseIf ConvertIDtoSoftware(strID) <> ConvertKeytoSoftware(strKeyDate) Or _
               ConvertIDtoType(strCode) <> ConvertKeytoType(strKeyCode) Or _
               ConvertIDtoDate(strDate) <> ConvertKeytoDate(strTarget) Then
            ' The ID fits this software but the key does not decode to the same three values; only
            ' the key is cleared, keeping the ID so a new key can be matched to it.
            If strType = "U" Then
                Settings.Instance.UserKey = ""
            Else
                Settings.Instance.ExpandedKey = ""
            End If
            Settings.SaveToBinaryFile()
            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Now is turned into text with the current culture and parsed back by CDate in
    ''' ConvertFromDate; seconds are kept, so two IDs for the same type made in the same second are
    ''' equal.
    ''' </summary>
    Public Function GetID(ByVal strType As String) As String

        Dim strBuf As String
        strBuf = Now.ToString()
        Return ConvertSoftwaretoID(Settings.Instance.SoftwareID.ToString()) & ConvertTypetoID(strType) & ConvertDatetoID(strBuf)

    End Function

#Region "DateCode Change"

    Public Function ConvertDatetoID(ByVal strDate As String) As String

		Return ConvertFromDate(strDate, PUBLICKEY_TOID)

	End Function

    Public Function ConvertDatetoKey(ByVal strDate As String) As String

        Return ConvertFromDate(strDate, PUBLICKEY_TOKEY)

    End Function

    ''' <summary>
    ''' Normalises the date to the fourteen digits yyyyMMddHHmmss and scatters them into ten
    ''' characters; pairs of digits read as one number index the table (hour tens with the second
    ''' year digit, first year digit with minute units, month tens with day units, day tens with
    ''' minute tens), which stays within 0–35 for years below 3000.
    ''' </summary>
    Private Function ConvertFromDate(ByVal strDate As String, ByVal PublicKey As String) As String

        Dim buf As String

        Try
            Dim d As Date = CDate(strDate)
            strDate = Format(d.Year, "0000") & Format(d.Month, "00") & Format(d.Day, "00") & Format(d.Hour, "00") & Format(d.Minute, "00") & Format(d.Second, "00")

            buf = ""
            ' Example: 2024/05/07 13:45:09 becomes 20240507134509 and yields table positions 10,
            ' 25, 5, the literal digit 9, then positions 2, 7, 4, 4, the digit 9 (9 minus 0) and
            ' position 3.
            buf &= PublicKey(CStr(strDate(8)) & CStr(strDate(1)))
            buf &= PublicKey(CStr(strDate(0)) & CStr(strDate(11)))
            buf &= PublicKey(CStr(strDate(5)))
            buf &= strDate(13)
            buf &= PublicKey(CStr(strDate(2)))
            buf &= PublicKey(CStr(strDate(4)) & CStr(strDate(7)))
            buf &= PublicKey(CStr(strDate(6)) & CStr(strDate(10)))
            buf &= PublicKey(CStr(strDate(3)))
            buf &= 9 - CInt(CStr(strDate(12)))
            buf &= PublicKey(CStr(strDate(9)))

            Return buf

        Catch ex As Exception
            ' Unparseable dates and out-of-range indices end here, giving an empty code that fails
            ' any comparison.
            Return ""

        End Try

    End Function

    Public Function ConvertIDtoDate(ByVal strID As String) As String

		Return ConvertToDate(strID, PUBLICKEY_TOID)

	End Function

    Public Function ConvertKeytoDate(ByVal strKey As String) As String

        Return ConvertToDate(strKey, PUBLICKEY_TOKEY)

    End Function

    ''' <summary>
    ''' Inverts ConvertFromDate: each character's position is formatted as two digits and one digit
    ''' is taken back out, rebuilding yyyy/MM/dd HH:mm:ss; in the example, positions 25 and 10 give
    ''' 2 and 0 as the first two year digits.
    ''' </summary>
    Private Function ConvertToDate(ByVal buf As String, ByVal PublicKey As String) As String

        Try
            Dim strbuf As String

            strbuf = ""
            strbuf &= Format(PublicKey.IndexOf(buf(1)), "00")(0)
            strbuf &= Format(PublicKey.IndexOf(buf(0)), "00")(1)
            strbuf &= PublicKey.IndexOf(buf(4))
            strbuf &= PublicKey.IndexOf(buf(7)) & "/"
            strbuf &= Format(PublicKey.IndexOf(buf(5)), "00")(0)
            strbuf &= PublicKey.IndexOf(buf(2)) & "/"
            strbuf &= Format(PublicKey.IndexOf(buf(6)), "00")(0)
            strbuf &= Format(PublicKey.IndexOf(buf(5)), "00")(1) & " "
            strbuf &= Format(PublicKey.IndexOf(buf(0)), "00")(0)
            strbuf &= PublicKey.IndexOf(buf(9)) & ":"
            strbuf &= Format(PublicKey.IndexOf(buf(6)), "00")(1)
            strbuf &= Format(PublicKey.IndexOf(buf(1)), "00")(1) & ":"
            strbuf &= 9 - CInt(CStr(buf(8)))
            strbuf &= buf(3)

            ' Only text that parses as a date is returned, so a garbled code decodes to empty.
            If IsDate(strbuf) Then
                Return strbuf
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""

        End Try

    End Function

#End Region

#Region "SoftwareCode to Key"

    Public Function ConvertSoftwaretoID(ByVal strID As String) As String

		Return ConvertFromSoftware(strID, PUBLICKEY_TOID)

	End Function

    Public Function ConvertSoftwaretoKey(ByVal stID As String) As String

        Return ConvertFromSoftware(stID, PUBLICKEY_TOKEY)

    End Function

    ''' <summary>
    ''' Encodes a number as two table characters, the quotient and remainder by 36; 40 gives
    ''' positions 1 and 4. Values of 1296 or more, negative values or non-numeric text throw and
    ''' yield empty.
    ''' </summary>
    Private Function ConvertFromSoftware(ByVal strID As String, ByVal PublicKey As String) As String

        Dim strbuf As String

        Try
            strbuf = ""
            strbuf &= PublicKey(CInt(strID) \ PublicKey.Length)
            strbuf &= PublicKey(CInt(strID) Mod PublicKey.Length)
            Return strbuf

        Catch ex As Exception
            Return ""

        End Try

    End Function

    Public Function ConvertIDtoSoftware(ByVal strID As String) As String

		Return ConvertToSoftware(strID, PUBLICKEY_TOID)

	End Function

    Public Function ConvertKeytoSoftware(ByVal strKey As String) As String

        Return ConvertToSoftware(strKey, PUBLICKEY_TOKEY)

    End Function

    ''' <summary>
    ''' Reverses ConvertFromSoftware: positions 1 and 4 give 1*36+4 = 40. Input shorter than two
    ''' characters throws and yields empty.
    ''' </summary>
    Private Function ConvertToSoftware(ByVal buf As String, ByVal PublicKey As String) As String

        Try
            Dim strbuf As String
            strbuf = (PublicKey.IndexOf(buf(0)) * PublicKey.Length + PublicKey.IndexOf(buf(1))).ToString
            Return strbuf

        Catch ex As Exception
            Return ""

        End Try

    End Function

#End Region

#Region "UserTypeCode to Key"

    Public Function ConvertTypetoID(ByVal strType As String) As String

		Return ConvertFromType(strType, PUBLICKEY_TOID)

	End Function

    Public Function ConvertTypetoKey(ByVal strType As String) As String

        Return ConvertFromType(strType, PUBLICKEY_TOKEY)

    End Function

    ''' <summary>
    ''' Finds the type letter's position in the ID table and returns the character at that position
    ''' in the given table, so with the ID table the letter comes back unchanged; letters absent
    ''' from the ID table give -1 and end in the Catch.
    ''' </summary>
    Private Function ConvertFromType(ByVal strType As String, ByVal PublicKey As String) As String

        If strType = "" Then Return ""
        Try
            Return PublicKey(PUBLICKEY_TOID.IndexOf(strType))

        Catch ex As Exception
            Return ""

        End Try

    End Function

    Public Function ConvertIDtoType(ByVal strID As String) As String

		Return ConvertToType(strID, PUBLICKEY_TOID)

	End Function

    Public Function ConvertKeytoType(ByVal strKey As String) As String

        Return ConvertToType(strKey, PUBLICKEY_TOKEY)

    End Function

    ''' <summary>
    ''' Reverse lookup from the given table back to the ID table; an empty input matches position 0
    ''' by IndexOf, so it returns the first ID-table character instead of empty.
    ''' </summary>
    Private Function ConvertToType(ByVal buf As String, ByVal PublicKey As String) As String

        Try
            Return PUBLICKEY_TOID(PublicKey.IndexOf(buf))

        Catch ex As Exception
            Return ""

        End Try

    End Function

#End Region

End Module
