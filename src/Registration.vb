Imports System.IO
Module Registration

    ''' <summary>
    ''' Name of the license file, combined below with the per-user local application data folder.
    ''' </summary>
    Private reg_file_name As String = "elrilix.rst"
    ''' <summary>
    ''' File.CreateText does not create folders, so this subfolder must already exist before
    ''' create_registration_file runs.
    ''' </summary>
    Private reg_file As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "/ZalvaTia/" + reg_file_name
    ''' <summary>
    ''' Shared endpoint for all four server calls; only the reg field (1 or 0) tells registration
    ''' from unregistration.
    ''' </summary>
    Private reg_url As String = "https://register.example/register.php"

    ''' <summary>
    ''' Checks a serial's internal consistency offline: digits 1, 5, 11, 18 and 24 are free, and
    ''' each of the other twenty positions must equal a formula over the digits listed in its check.
    ''' </summary>
    Public Function validate_serial(serial As String()) As Boolean
        Dim sn As String
        Dim n(25) As Integer

        sn = ""
        n.Initialize()

        ' Joins the five entered groups; serial needs at least five elements or this throws.
        For i = 0 To 4
            sn = sn + serial(i)
        Next

        ' Anything shorter is rejected, while a longer string passes this test and only its first
        ' 25 characters are checked.
        If sn.Length < 25 Then
            Return False
        End If

        For i = 0 To 24
            ' Val on a single character yields its digit, and a non-digit yields 0, so letters are
            ' treated as zeros rather than rejected.
            n(i) = Val(sn.Chars(i))
        Next
        If n(0) <> (n(5) + n(24) + 1) Mod 10 Then Return False
        If n(2) <> (n(11) + n(24) + 1) Mod 10 Then Return False
        If n(3) <> (n(18) + n(24) + 2) Mod 10 Then Return False
        If n(4) <> Math.Abs(n(24) * 3 - 1) Mod 10 Then Return False
        If n(6) <> (n(3) * 3) Mod 10 Then Return False
        If n(7) <> (n(18) + 1) Mod 10 Then Return False
        ' Uses Mod 8 rather than Mod 10, so a valid n(8) is always between 0 and 7.
        If n(8) <> (n(0) + n(1) + n(2) + n(3) + n(4)) Mod 8 Then Return False
        If n(9) <> (n(24) + n(8)) Mod 10 Then Return False
        If n(10) <> (n(9) + n(4)) Mod 10 Then Return False
        If n(12) <> (n(5) + n(6) + n(7) + n(8) + n(9)) Mod 10 Then Return False
        If n(13) <> (n(12) * 2) Mod 10 Then Return False
        If n(14) <> (n(12) + n(13)) Mod 10 Then Return False
        If n(15) <> (n(10) + n(11) + n(12) + n(13) + n(14)) Mod 10 Then Return False
        If n(16) <> (n(15) + n(9)) Mod 10 Then Return False
        If n(17) <> (n(15) + n(16)) Mod 10 Then Return False
        If n(19) <> (n(15) * n(16)) Mod 10 Then Return False
        If n(20) <> (n(12) + n(8)) Mod 10 Then Return False
        If n(21) <> Math.Abs(n(4) - n(9)) Mod 10 Then Return False
        If n(22) <> (n(15) + n(16) + n(17) + n(18) + n(19)) Mod 10 Then Return False
        If n(23) <> (n(14) + n(4)) Mod 10 Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Writes the two-line license file; it has no length check, so callers should pass a serial
    ''' that already passed validate_serial.
    ''' </summary>
    Public Sub create_registration_file(serial As String())
        Dim elrilix_reg As StreamWriter

        Dim d As Date

        Dim a, s As String

        Dim n(25) As Integer

        a = ""
        n.Initialize()

        For i = 0 To 4
            a = a + serial(i)
        Next

        For i = 0 To 24
            n(i) = Val(a.Chars(i))
        Next
        elrilix_reg = File.CreateText(reg_file)
        ' The file's own creation time salts the second line, and is_registered reads the same
        ' timestamp back from the file, so the two lines only match for this file.
        d = File.GetCreationTime(reg_file)

        s = ""
        ' First line: each of the 25 digits shifted up by 33 into a printable character, always 25
        ' characters long.
        For i = 0 To 24
            s = s + Chr(33 + n(i))
        Next

        elrilix_reg.WriteLine(s)

        ' magic formula
        a = ""
        ' Each group packs four digits into one number and multiplies it by a time field; e.g.
        ' digits 1,2,3,4 created on day 15 give 1234×15 = 18510, contributing digits 1,8,5,1,0.
        a = a + CStr((1000 * n(0) + 100 * n(1) + 10 * n(2) + n(3)) * (d.Day))
        a = a + CStr((1000 * n(4) + 100 * n(5) + 10 * n(6) + n(7)) * (d.Year))
        a = a + CStr((1000 * n(8) + 100 * n(9) + 10 * n(10) + n(11)) * (d.Minute))
        a = a + CStr((1000 * n(12) + 100 * n(13) + 10 * n(14) + n(15)) * (d.Second))
        a = a + CStr((1000 * n(16) + 100 * n(17) + 10 * n(18) + n(19)) * (d.Hour))
        a = a + CStr((1000 * n(20) + 100 * n(21) + 10 * n(22) + n(23)) * (d.Month))
        ' The last digit forms a group of its own, scaled by the millisecond.
        a = a + CStr(n(24) * (d.Millisecond))

        s = ""
        ' Second line: every decimal digit of the concatenated products is shifted by 33 like the
        ' first line, so its length varies with the timestamp.
        For i = 0 To a.Length - 1
            s = s + Chr(33 + Val(a.Chars(i)))
        Next

        elrilix_reg.WriteLine(s)
        elrilix_reg.Close()

    End Sub

    ''' <summary>
    ''' Reads the license file and, on a True result, returns the serial through sn in dashed form.
    ''' </summary>
    Public Function is_registered(ByRef sn As String) As Boolean
        Dim elrilix_log As StreamReader
        Dim magic, numberstring As String, b As String
        Dim d As Date

        ' Cleared first so every False path leaves the caller with Nothing.
        sn = Nothing

        If File.Exists(reg_file) Then

            d = File.GetCreationTime(reg_file)
            Dim sn_encoded As String

            elrilix_log = New StreamReader(reg_file)
            magic = elrilix_log.ReadLine

            ' A first line of any length other than 25 means the file was not written by
            ' create_registration_file.
            If magic.Length <> CInt(25) Then
                Return False
            End If

            sn_encoded = ""

            For i = 0 To magic.Length - 1
                ' Undoes the shift of 33; a character written from digit d becomes the text of d
                ' again.
                sn_encoded = sn_encoded & (Convert.ToInt16(magic.Chars(i)) - 33)
            Next
            magic = elrilix_log.ReadLine
            elrilix_log.Close()

            numberstring = ""
            ' Rebuilds only the first four groups (day, year, minute, second) from the file's
            ' creation time, using the same packing as create_registration_file.
            numberstring = numberstring + CStr((1000 * Val(sn_encoded.Chars(0)) + 100 * Val(sn_encoded.Chars(1)) + 10 * Val(sn_encoded.Chars(2)) + Val(sn_encoded.Chars(3))) * (d.Day))
            numberstring = numberstring + CStr((1000 * Val(sn_encoded.Chars(4)) + 100 * Val(sn_encoded.Chars(5)) + 10 * Val(sn_encoded.Chars(6)) + Val(sn_encoded.Chars(7))) * (d.Year))
            numberstring = numberstring + CStr((1000 * Val(sn_encoded.Chars(8)) + 100 * Val(sn_encoded.Chars(9)) + 10 * Val(sn_encoded.Chars(10)) + Val(sn_encoded.Chars(11))) * (d.Minute))
            numberstring = numberstring + CStr((1000 * Val(sn_encoded.Chars(12)) + 100 * Val(sn_encoded.Chars(13)) + 10 * Val(sn_encoded.Chars(14)) + Val(sn_encoded.Chars(15))) * (d.Second))

            b = ""
            For i = 0 To numberstring.Length - 1
                b = b + Chr(33 + Val(numberstring.Chars(i)))
            Next

            If InStr(1, b, magic) = 0 Then
                ' Formats the 25 digits as five groups of five joined by hyphens, e.g.
                ' 12345-67890-12345-67890-12345.
                sn = Mid(sn_encoded, 1, 5) + "-" + Mid(sn_encoded, 6, 5) + "-" + Mid(sn_encoded, 11, 5) + "-" + Mid(sn_encoded, 16, 5) + "-" + Mid(sn_encoded, 21, 5)
                Return True
            Else
                Return False
            End If

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Registers the serial with the server by POST; returns True only when the reply echoes the
    ''' expected verification number.
    ''' </summary>
    Public Function register(serial As String()) As Boolean

        Dim wc As Net.WebClient = New Net.WebClient
        Dim nvc As Specialized.NameValueCollection = New Specialized.NameValueCollection
        Dim sn As String
        Dim ver As Integer
        Dim responseArray() As Byte
        Dim result As String

        ' Refresh paints the status text right away, since the upload below blocks the UI thread.
        Enter_reg_code.LInfo.Text = "Contacting registration server..."
        Enter_reg_code.LInfo.Refresh()

        Try

            sn = serial(0) + serial(1) + serial(2) + serial(3) + serial(4)
            ' The verification number is derived from the serial itself and both are sent, so the
            ' reply can be matched against it.
            ver = calculate_verif(sn)

            nvc.Add("reg", "1")
            nvc.Add("sn", sn)
            nvc.Add("ver", ver)

            ' Sends the POST body at once instead of waiting for a 100-Continue interim response.
            Net.ServicePointManager.Expect100Continue = False
            wc.Encoding = System.Text.Encoding.UTF8
            ' Goes through the system proxy using the current user's credentials.
            wc.Proxy = Net.WebRequest.DefaultWebProxy()
            wc.Proxy.Credentials = Net.CredentialCache.DefaultCredentials

            responseArray = wc.UploadValues(reg_url, "POST", nvc)
            result = System.Text.Encoding.ASCII.GetString(responseArray)

            ' Success needs the exact marker with ver inside it, e.g. <ElriLix Result: OK112> for
            ' ver 112.
            If InStr(result, "<ElriLix Result: OK" & ver & ">") > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Logs message and stack trace, then passes the exception on to the caller.
            utils.writelog(ex.Message + Chr(13) + Chr(10) + ex.StackTrace)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same exchange as register with reg=0 and without the status label update.
    ''' </summary>
    Public Function unregister(serial As String()) As Boolean
        Dim wc As Net.WebClient = New Net.WebClient
        Dim nvc As Specialized.NameValueCollection = New Specialized.NameValueCollection
        Dim sn As String
        Dim ver As Integer
        Dim responseArray() As Byte
        Dim result As String

        Try

            sn = serial(0) + serial(1) + serial(2) + serial(3) + serial(4)
            ver = calculate_verif(sn)

            nvc.Add("reg", "0")
            nvc.Add("sn", sn)
            nvc.Add("ver", ver)

            Net.ServicePointManager.Expect100Continue = False
            wc.Encoding = System.Text.Encoding.UTF8
            wc.Proxy = Net.WebRequest.DefaultWebProxy()
            wc.Proxy.Credentials = Net.CredentialCache.DefaultCredentials

            responseArray = wc.UploadValues(reg_url, "POST", nvc)
            result = System.Text.Encoding.ASCII.GetString(responseArray)

            If InStr(result, "<ElriLix Result: OK" & ver & ">") > 0 Then
                ' The local license file is deleted only after the server confirms, so a failed
                ' call leaves local registration state as it was.
                File.Delete(reg_file)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            utils.writelog(ex.Message + Chr(13) + Chr(10) + ex.StackTrace)
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Product of two weighted digit sums; needs at least 24 characters. Example: all digits 1 give
    ''' (1+2+1+3+4+1+2)×(1+3+4) = 14×8 = 112, and all 9s give the maximum 126×72 = 9072.
    ''' </summary>
    Public Function calculate_verif(sn As String) As Integer

        Return (Val(sn.Chars(2)) + 2 * Val(sn.Chars(5)) + Val(sn.Chars(8)) + 3 * Val(sn.Chars(14)) + 4 * Val(sn.Chars(19)) + Val(sn.Chars(22)) + 2 * Val(sn.Chars(23))) * (Val(sn.Chars(3)) + 3 * Val(sn.Chars(10)) + 4 * Val(sn.Chars(17)))

    End Function


    ''' <summary>
    ''' GET variant of register: the same reg, sn and ver fields travel in the query string and the
    ''' same reply marker is required.
    ''' </summary>
    Public Function register_get(serial As String()) As Boolean

        Dim wc As Net.WebClient = New Net.WebClient
        Dim nvc As Specialized.NameValueCollection = New Specialized.NameValueCollection
        Dim sn As String
        Dim ver As Integer
        Dim result As String

        Enter_reg_code.LInfo.Text = "Contacting registration server..."
        Enter_reg_code.LInfo.Refresh()

        Try

            sn = serial(0) + serial(1) + serial(2) + serial(3) + serial(4)
            ver = calculate_verif(sn)

            Net.ServicePointManager.Expect100Continue = False
            wc.Encoding = System.Text.Encoding.UTF8
            wc.Proxy = Net.WebRequest.DefaultWebProxy()
            wc.Proxy.Credentials = Net.CredentialCache.DefaultCredentials

            ' DownloadString returns the body already decoded with wc.Encoding, so no byte
            ' conversion is needed here.
            result = wc.DownloadString(reg_url & "?reg=1&" & "sn=" & sn & "&ver=" & ver)

            If InStr(result, "<ElriLix Result: OK" & ver & ">") > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            utils.writelog(ex.Message + Chr(13) + Chr(10) + ex.StackTrace)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' GET variant of unregister, deleting the local file only on a confirmed reply.
    ''' </summary>
    Public Function unregister_get(serial As String()) As Boolean

        Dim wc As Net.WebClient = New Net.WebClient
        Dim nvc As Specialized.NameValueCollection = New Specialized.NameValueCollection
        Dim sn As String
        Dim ver As Integer
        Dim result As String

        Try

            sn = serial(0) + serial(1) + serial(2) + serial(3) + serial(4)
            ver = calculate_verif(sn)

            Net.ServicePointManager.Expect100Continue = False
            wc.Encoding = System.Text.Encoding.UTF8
            wc.Proxy = Net.WebRequest.DefaultWebProxy()
            wc.Proxy.Credentials = Net.CredentialCache.DefaultCredentials

            result = wc.DownloadString(reg_url & "?reg=0&" & "sn=" & sn & "&ver=" & ver)

            If InStr(result, "<ElriLix Result: OK" & ver & ">") > 0 Then
                File.Delete(reg_file)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            utils.writelog(ex.Message + Chr(13) + Chr(10) + ex.StackTrace)
            Throw ex
        End Try

    End Function

End Module
