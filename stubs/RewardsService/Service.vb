' Part of the RewardsService stand-in (see Program.vb): the state (one store, its staff member,
' known devices, sessions, orders, short links, the SMS outbox) and the answers of each server.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class Service

    Private Const PAGE_SIZE As Integer = 25

    Private ReadOnly m_objLock As New Object
    Private ReadOnly m_intPort As Integer
    Private ReadOnly m_strStoreName As String
    Private ReadOnly m_decMultiplier As Decimal
    Private ReadOnly m_strEmail As String
    Private ReadOnly m_strPassword As String
    Private ReadOnly m_strPin As String
    Private ReadOnly m_strUsername As String
    Private ReadOnly m_strVersion As String
    Private ReadOnly m_strOutbox As String
    Private m_decBalance As Decimal
    Private ReadOnly m_hsDevices As New HashSet(Of String)
    Private ReadOnly m_hsTokens As New HashSet(Of String)
    Private ReadOnly m_lOrders As New List(Of JObject)
    Private ReadOnly m_dicPaidByStore As New Dictionary(Of Integer, Decimal)
    Private ReadOnly m_dicLinks As New Dictionary(Of String, String)
    Private m_intSmsReference As Integer

    Public Sub New(intPort As Integer, dicOptions As Dictionary(Of String, String))
        m_intPort = intPort
        m_strStoreName = Opt(dicOptions, "store", "Test Store")
        m_decBalance = Decimal.Parse(Opt(dicOptions, "balance", "1000"), Globalization.CultureInfo.InvariantCulture)
        m_decMultiplier = Decimal.Parse(Opt(dicOptions, "multiplier", "10"), Globalization.CultureInfo.InvariantCulture)
        m_strEmail = Opt(dicOptions, "email", "staff@example.com")
        m_strPassword = Opt(dicOptions, "password", "secret")
        m_strPin = Opt(dicOptions, "pin", "1234")
        m_strUsername = Opt(dicOptions, "username", m_strStoreName)
        m_strVersion = Opt(dicOptions, "version", "0.0")
        m_strOutbox = Opt(dicOptions, "outbox", Path.Combine(Path.GetTempPath(), "RewardsService", "sms-outbox.txt"))
    End Sub

    Private Shared Function Opt(dicOptions As Dictionary(Of String, String), strName As String, strDefault As String) As String
        Return If(dicOptions.ContainsKey(strName), dicOptions(strName), strDefault)
    End Function

    ''' <summary>
    ''' Routes by host: the SMS gateway, the shortener and the update manifest have fixed hosts;
    ''' every other host (the stand-in's own address, the production service, the guest pages)
    ''' is the rewards web service.
    ''' </summary>
    Public Function Handle(rRequest As Request) As Response
        Try
            SyncLock m_objLock
                Select Case rRequest.Host
                    Case "api.smsbroadcast.com.au" : Return Sms(rRequest)
                    Case "api-ssl.bitly.com" : Return Shorten(rRequest)
                    Case "updates.example", "www.updates.example"
                        Return New Response(200, "text/plain", "ProductVersion = " & m_strVersion & vbCrLf)
                    Case Else : Return WebService(rRequest)
                End Select
            End SyncLock
        Catch ex As Exception
            Return Json(500, New JObject From {{"error", ex.Message}, {"status", "500"}})
        End Try
    End Function

    Private Function WebService(rRequest As Request) As Response
        Dim joBody As JObject = If(rRequest.Body.Trim().StartsWith("{"), JObject.Parse(rRequest.Body), New JObject)
        Dim astrPath As String() = rRequest.Path.Trim("/"c).Split("/"c)
        Dim strKey As String = If(astrPath.Length > 1, astrPath(1), "")
        Select Case rRequest.Method & " " & astrPath(0) & "/" & strKey
            Case "POST merchant/sessions" : Return Login(CType(joBody("staff"), JObject))
            Case "GET merchant/me"
                If Not m_hsTokens.Contains(rRequest.Query("authentication_token")) Then Return Unauthorized()
                Return Json(200, New JObject From {{"staff", New JObject From {{"id", 1}, {"username", m_strUsername}, {"store_balance", m_decBalance}}}})
            Case "POST user/profile"
                If Not m_hsTokens.Contains(CStr(joBody("authentication_token"))) Then Return Json(401, New JObject From {{"success", False}, {"error", "Not signed in."}})
                If CStr(joBody("pin_code")) = m_strPin Then Return Json(200, New JObject From {{"success", True}})
                Return Json(422, New JObject From {{"success", False}, {"error", "The PIN code is incorrect."}})
            Case "POST merchant/orders"
                If Not m_hsTokens.Contains(CStr(joBody("authentication_token"))) Then Return Unauthorized()
                Return CreateOrder(CType(joBody("order"), JObject))
            Case "GET merchant/orders"
                If Not m_hsTokens.Contains(rRequest.Query("authentication_token")) Then Return Unauthorized()
                Return ListOrders(rRequest)
            Case "DELETE merchant/orders"
                If Not m_hsTokens.Contains(CStr(joBody("authentication_token"))) Then Return Unauthorized()
                Return EndPending(m_lOrders.FirstOrDefault(Function(o) CInt(o("id")) = Integer.Parse(astrPath(2))), "cancelled")
            Case "POST guest/" & strKey
                Return EndPending(m_lOrders.FirstOrDefault(Function(o) CStr(o("token")) = strKey), "accepted")
            Case "GET s/" & strKey
                If Not m_dicLinks.ContainsKey(strKey) Then Return Errors(404, "not_found", "No such link.")
                Return New Response(301, "text/plain", "") With {.Location = m_dicLinks(strKey)}
        End Select
        Return Errors(404, "not_found", "No such endpoint: " & rRequest.Method & " " & rRequest.Path)
    End Function

    Private Function Login(joStaff As JObject) As Response
        If CStr(joStaff("email")) <> m_strEmail OrElse CStr(joStaff("password")) <> m_strPassword Then
            Return Errors(401, "invalid_credentials", "Invalid e-mail or password.")
        End If
        Dim strDevice As String = CStr(joStaff("device_uid"))
        If Not m_hsDevices.Contains(strDevice) Then
            If CStr(joStaff("pin_code_verification")) <> m_strPin Then
                Return Errors(422, "new_device", "This device is new. Please enter your PIN code.")
            End If
            m_hsDevices.Add(strDevice)
        End If
        Dim strToken As String = Guid.NewGuid().ToString("N")
        m_hsTokens.Add(strToken)
        Dim dtNow As DateTime = DateTime.UtcNow
        Return Json(201, New JObject From {{"resource", New JObject From {
            {"id", 1}, {"username", m_strUsername}, {"email", m_strEmail}, {"created_at", dtNow}, {"updated_at", dtNow},
            {"store_id", 1}, {"lock_reason", ""}, {"security_mehtod", 0}, {"security_method_failed_attempts", 0},
            {"phone_number", ""}, {"store_balance", m_decBalance}, {"phone_number_normalized", ""}, {"idle_logout_time", 0},
            {"device_uid", strDevice}, {"store_published", True}, {"authentication_token", strToken}, {"is_activated", True},
            {"latest_tac_accepted", True}, {"store_multiplier", m_decMultiplier}}}})
    End Function

    ''' <summary>
    ''' A counter order earns the customer amount × multiplier points (whole points), paid from
    ''' the store's balance (not below 0); a loyalty order has the customer pay amount × multiplier
    ''' points.
    ''' </summary>
    Private Function CreateOrder(joOrder As JObject) As Response
        Dim decAmount As Decimal = CDec(joOrder("amount"))
        Dim strType As String = CStr(joOrder("order_type"))
        If decAmount <= 0 OrElse (strType <> "counter" AndAlso strType <> "loyalty") Then
            Return Errors(422, "invalid_order", "Invalid amount or order type.")
        End If
        Dim lngPoints As Long = CLng(Math.Round(decAmount * m_decMultiplier))
        Dim dtNow As DateTime = DateTime.UtcNow
        Dim intId As Integer = m_lOrders.Count + 1
        Dim joNew As New JObject From {
            {"id", intId}, {"token", Guid.NewGuid().ToString("N").ToUpperInvariant()}, {"state", "pending"},
            {"amount", decAmount.ToString("0.00", Globalization.CultureInfo.InvariantCulture)},
            {"points_earned", If(strType = "counter", lngPoints, 0L)}, {"customer_points", "0"}, {"customer_earned", "0"},
            {"customer_paid", If(strType = "loyalty", lngPoints, 0L)}, {"merchant_earned", 0D}, {"merchant_paid", 0D},
            {"merchant_points", 0D}, {"transaction_fee", 0D}, {"created_at", dtNow}, {"updated_at", dtNow},
            {"order_type", strType}, {"refund_id", Nothing}, {"customer", Nothing}, {"order_products", New JArray}}
        If strType = "counter" Then
            Dim decPaid As Decimal = Math.Min(lngPoints, m_decBalance)
            m_decBalance -= decPaid
            m_dicPaidByStore(intId) = decPaid
        End If
        m_lOrders.Add(joNew)
        Return Json(201, New JObject From {{"order", joNew}})
    End Function

    Private Function ListOrders(rRequest As Request) As Response
        Dim dtStart As DateTime = DateTimeOffset.Parse(rRequest.Query("start_at")).UtcDateTime
        Dim dtEnd As DateTime = DateTimeOffset.Parse(rRequest.Query("end_at")).UtcDateTime
        Dim intPage As Integer = Integer.Parse(rRequest.Query("page"))
        Dim lMatch As List(Of JObject) = m_lOrders.Where(Function(o) CStr(o("order_type")) = rRequest.Query("order_type") AndAlso
                                                             CDate(o("created_at")) >= dtStart AndAlso CDate(o("created_at")) <= dtEnd).ToList()
        Return Json(200, New JObject From {
            {"orders", New JArray(lMatch.Skip((intPage - 1) * PAGE_SIZE).Take(PAGE_SIZE))},
            {"metadata", New JObject From {{"pagination", New JObject From {
                {"total_count", lMatch.Count}, {"total_pages", CInt(Math.Ceiling(lMatch.Count / PAGE_SIZE))}}}}}})
    End Function

    ''' <summary>
    ''' Only a pending order can be cancelled (a counter order's points go back to the store) or
    ''' accepted, by the customer who scans its QR code.
    ''' </summary>
    Private Function EndPending(joOrder As JObject, strState As String) As Response
        If joOrder Is Nothing Then Return Errors(404, "not_found", "No such order.")
        If CStr(joOrder("state")) <> "pending" Then Return Errors(422, "invalid_state", "Only a pending order can be " & strState & ".")
        joOrder("state") = strState
        joOrder("updated_at") = DateTime.UtcNow
        Dim intId As Integer = CInt(joOrder("id"))
        If strState = "cancelled" AndAlso m_dicPaidByStore.ContainsKey(intId) Then m_decBalance += m_dicPaidByStore(intId)
        Return Json(200, New JObject From {{"order", joOrder}})
    End Function

    Private Function Sms(rRequest As Request) As Response
        Dim strTo As String = rRequest.Query("to")
        ' Any non-empty username and password are accepted here, whereas the real SMS Broadcast
        ' API checks them against an account.
        If String.IsNullOrEmpty(rRequest.Query("username")) OrElse String.IsNullOrEmpty(rRequest.Query("password")) Then
            Return New Response(200, "text/plain", "ERROR: Username or password is incorrect")
        End If
        If strTo Is Nothing OrElse Not Regex.IsMatch(strTo, "^\+?[0-9]{8,15}$") Then
            Return New Response(200, "text/plain", "BAD:" & strTo & ":Invalid Number")
        End If
        m_intSmsReference += 1
        Directory.CreateDirectory(Path.GetDirectoryName(m_strOutbox))
        ' Nothing is sent: each message is appended to the outbox file as one tab-separated to,
        ' from and text line instead.
        File.AppendAllText(m_strOutbox, String.Format("{0}" & vbTab & "{1}" & vbTab & "{2}" & vbLf, strTo, rRequest.Query("from"), rRequest.Query("message").Replace(vbLf, " ")))
        Return New Response(200, "text/plain", String.Format("OK: {0}: {1}", strTo, m_intSmsReference))
    End Function

    Private Function Shorten(rRequest As Request) As Response
        Dim strLong As String = rRequest.Query("longUrl")
        If String.IsNullOrEmpty(strLong) Then Return New Response(500, "text/plain", "MISSING_ARG_URI")
        Dim strCode As String = (m_dicLinks.Count + 1).ToString("x6")
        m_dicLinks(strCode) = strLong
        Return New Response(200, "text/plain", String.Format("http://127.0.0.1:{0}/s/{1}", m_intPort, strCode))
    End Function

    Private Shared Function Unauthorized() As Response
        Return Errors(401, "unauthorized", "Invalid authentication token.")
    End Function

    Private Shared Function Errors(intStatus As Integer, strCode As String, strMessage As String) As Response
        Return Json(intStatus, New JObject From {{"error_code", strCode}, {"errors", New JArray(strMessage)}})
    End Function

    Private Shared Function Json(intStatus As Integer, joBody As JObject) As Response
        Return New Response(intStatus, "application/json", joBody.ToString(Formatting.None))
    End Function

End Class
