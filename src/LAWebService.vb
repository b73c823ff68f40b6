' Wraps the merchant web service's JSON endpoints as shared functions. Each builds a request
' object, serializes it with Json.NET, sends it through one LAComms instance, passes the reply to
' HandleErrors and deserializes the body into a typed response. Apart from login, each call takes
' an authentication token string. The current state of an order is found by listing orders of its
' type created within a minute either side of it, reading every page and matching on id. The
' serializer settings and the comms object are shared by all calls and created on first use.
Imports Newtonsoft
Imports System.Web

Public Class LAWebService

#Region "Properties"

#Region "Private"

    ''' <summary>
    ''' Filled lazily by JsonSettings; the order-listing and cancel methods pass this field
    ''' directly, so they use whatever JsonSettings has created by then.
    ''' </summary>
    Private Shared m_jssSettings As Json.JsonSerializerSettings
    ''' <summary>
    ''' One LAComms shared by every call, created on first use through Comms.
    ''' </summary>
    Private Shared m_lcComms As LAComms

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' With a PIN code the staff object is the PIN variant carrying pin_code_verification; without
    ''' one it is the plain staff request. The device and credential fields are then set on
    ''' whichever object was chosen.
    ''' </summary>
    Public Shared Function MerchantLogin(ByVal strDeviceOs As String, ByVal strDeviceToken As String, ByVal guidDeviceUid As Guid, ByVal strEmail As String, ByVal strPassword As String, Optional ByVal strPinCode As String = Nothing) As MerchantSessionsResponse
        ' Create request object.
        Dim msrRequest As New MerchantSessionsRequest()

        If strPinCode IsNot Nothing Then
            Dim msrPinRequest As New MerchantSessionsStaffPinRequest
            msrPinRequest.pin_code_verification = strPinCode
            msrRequest.staff = msrPinRequest
        Else
            msrRequest.staff = New MerchantSessionsStaffRequest
        End If
        msrRequest.staff.device_os = strDeviceOs
        msrRequest.staff.device_token = strDeviceToken
        ' Any braces are removed, so the device id goes out in the bare hyphenated form.
        msrRequest.staff.device_uid = guidDeviceUid.ToString().Replace("{", "").Replace("}", "")
        msrRequest.staff.email = strEmail
        msrRequest.staff.password = strPassword

        ' Post the request.
        Dim wsrResult As LAComms.WebServiceResult
        ' HandleErrors throws on any 4xx or 5xx reply before the body is parsed as a session.
        wsrResult = Comms.SendRequest("merchant/sessions", Json.JsonConvert.SerializeObject(msrRequest, JsonSettings))
        HandleErrors(wsrResult)

        Return Json.JsonConvert.DeserializeObject(Of MerchantSessionsResponse)(wsrResult.Result, JsonSettings)
    End Function

    ''' <summary>
    ''' Nests the amount and order type under order, with the token at the top level, posts them to
    ''' merchant/orders and returns the parsed reply.
    ''' </summary>
    Public Shared Function CreateOrder(ByVal strOrderType As String, ByVal decAmount As Decimal, ByVal strAuthToken As String) As MerchantOrdersResponse
        ' Create request object.
        Dim morRequest As New MerchantOrdersRequest()
        morRequest.authentication_token = strAuthToken
        morRequest.order = New MerchantOrdersOrderRequest
        morRequest.order.amount = decAmount
        morRequest.order.order_type = strOrderType

        ' Post the request.
        Dim wsrResult As LAComms.WebServiceResult
        wsrResult = Comms.SendRequest("merchant/orders", Json.JsonConvert.SerializeObject(morRequest, JsonSettings))
        HandleErrors(wsrResult)

        Return Json.JsonConvert.DeserializeObject(Of MerchantOrdersResponse)(wsrResult.Result, JsonSettings)
    End Function

    ''' <summary>
    ''' Collects every order of the same type created within a minute either side of this one, then
    ''' matches on id. Returns that order's state, or a not-found message through the same string,
    ''' so callers must tell the two apart by value.
    ''' </summary>
    Public Shared Function GetOrderStatus(moorOrder As MerchantOrdersOrderResponse, strAuthToken As String) As String
        Dim alOrders As List(Of MerchantGetOrdersOrdersResponse)
        Dim dicParams As New Dictionary(Of String, String)
        dicParams.Add("authentication_token", strAuthToken)
        dicParams.Add("page", "1")
        dicParams.Add("order_type", moorOrder.order_type)
        ' Example: a created_at of 10:30:45 gives start_at 10:29 and end_at 10:31. The format
        ' drops seconds, and K adds Z for UTC, the offset for local time, or nothing for an
        ' unspecified kind.
        dicParams.Add("start_at", moorOrder.created_at.AddMinutes(-1).ToString("yyyy-MM-ddTHH:mmK"))
        dicParams.Add("end_at", moorOrder.created_at.AddMinutes(1).ToString("yyyy-MM-ddTHH:mmK"))
        Dim intPage As Integer
        Dim wsrResult As LAComms.WebServiceResult
        Dim mgorResponse As MerchantGetOrdersResponse
        ' If the orders gathered don't add up to the server's total_count, for example because
        ' orders changed between pages, the whole listing restarts from page 1 with an empty list.
        Do
            ' Get all the paged results.
            alOrders = New List(Of MerchantGetOrdersOrdersResponse)
            intPage = 0
            ' Pages are requested from 1 upward until total_pages is reached. With total_pages 3
            ' this fetches pages 1, 2 and 3, and page 1 is fetched even if total_pages is 0.
            Do
                intPage += 1
                dicParams("page") = intPage.ToString

                ' Get the request.
                wsrResult = Comms.SendGetRequest("merchant/orders", dicParams)
                HandleErrors(wsrResult)
                mgorResponse = Json.JsonConvert.DeserializeObject(Of MerchantGetOrdersResponse)(wsrResult.Result, m_jssSettings)
                For Each mgoorOrder In mgorResponse.orders
                    ' Add this page of orders.
                    alOrders.Add(mgoorOrder)
                Next
            Loop While intPage < mgorResponse.metadata.pagination.total_pages
        Loop While alOrders.Count <> mgorResponse.metadata.pagination.total_count

        ' Look for the order in the list.
        For Each mgoorOrder In alOrders
            If mgoorOrder.id = moorOrder.id Then
                Return mgoorOrder.state
            End If
        Next

        Return "Transaction was not found."
    End Function

    ''' <summary>
    ''' Uses the same time window and paging as GetOrderStatus but checks ids while reading. The
    ''' first match is returned at once without fetching later pages, and Nothing is returned when a
    ''' complete pass finds no match.
    ''' </summary>
    Private Shared Function GetOrder(strAuthToken As String, intOrderID As Integer, strOrderType As String, dtOrderTimestamp As DateTime) As MerchantGetOrdersOrdersResponse
        Dim dicParams As New Dictionary(Of String, String)
        dicParams.Add("authentication_token", strAuthToken)
        dicParams.Add("page", "1")
        dicParams.Add("order_type", strOrderType)
        dicParams.Add("start_at", dtOrderTimestamp.AddMinutes(-1).ToString("yyyy-MM-ddTHH:mmK"))
        dicParams.Add("end_at", dtOrderTimestamp.AddMinutes(1).ToString("yyyy-MM-ddTHH:mmK"))
        Dim intCount As Integer
        Dim intPage As Integer
        Dim wsrResult As LAComms.WebServiceResult
        Dim mgorResponse As MerchantGetOrdersResponse
        Do
            ' Get all the paged results.
            intCount = 0
            intPage = 0
            Do
                intPage += 1
                dicParams("page") = intPage.ToString

                ' Get the request.
                wsrResult = Comms.SendGetRequest("merchant/orders", dicParams)
                HandleErrors(wsrResult)
                mgorResponse = Json.JsonConvert.DeserializeObject(Of MerchantGetOrdersResponse)(wsrResult.Result, m_jssSettings)
                For Each mgoorOrder In mgorResponse.orders
                    ' Counts every order seen in this pass so the total can be compared with
                    ' total_count to decide whether to restart.
                    intCount += 1
                    ' Look for the order in the paged list.
                    If mgoorOrder.id = intOrderID Then
                        ' Found the order.
                        Return mgoorOrder
                    End If
                Next
            Loop While intPage < mgorResponse.metadata.pagination.total_pages
        Loop While intCount <> mgorResponse.metadata.pagination.total_count

        Return Nothing
    End Function

    ''' <summary>
    ''' Sends a DELETE to merchant/orders/{id}, with the token in a JSON body; for example, id 42
    ''' gives merchant/orders/42. Any 4xx or 5xx raises through HandleErrors, and nothing is
    ''' returned on success.
    ''' </summary>
    Public Shared Sub CancelOrder(ByVal intOrderID As Integer, ByVal strAuthToken As String)
        ' Create request object.
        Dim mdorRequest As New MerchantDeleteOrdersRequest()
        mdorRequest.authentication_token = strAuthToken

        ' Post the delete request to the web service.
        Dim wsrResult As LAComms.WebServiceResult
        wsrResult = Comms.SendRequest("merchant/orders/" & intOrderID, "DELETE", Json.JsonConvert.SerializeObject(mdorRequest, m_jssSettings))
        HandleErrors(wsrResult)
    End Sub

    ''' <summary>
    ''' Returns "Ok" when the service reports success and its error text otherwise. HandleErrors
    ''' isn't used here, so 401 and 422 replies are parsed as ordinary results instead of throwing.
    ''' </summary>
    Public Shared Function VerifyPinCode(ByVal strAuthToken As String, ByVal strPinCode As String) As String
        ' Create request object.
        Dim upvpcRequest As New UserProfileVerifyPinCodeRequest()
        upvpcRequest.authentication_token = strAuthToken
        upvpcRequest.pin_code = strPinCode

        ' Post the request.
        Dim wsrResult As LAComms.WebServiceResult
        wsrResult = Comms.SendRequest("user/profile/verify_pin_code", Json.JsonConvert.SerializeObject(upvpcRequest, JsonSettings))

        ' Only 200, 201, 401 and 422 reach parsing; any other status, including 204 or a 3xx,
        ' throws a plain Exception naming the code.
        Select Case wsrResult.StatusCode
            Case 200 To 201, 401, 422
                ' Ok and error responses are handled below.

            Case Else
                Throw New Exception("Web service returned error: HTTP/" & wsrResult.StatusCode)
        End Select

        Dim upvpcResponse As UserProfileVerifyPinCodeResponse
        upvpcResponse = Json.JsonConvert.DeserializeObject(Of UserProfileVerifyPinCodeResponse)(wsrResult.Result, JsonSettings)

        ' Calculate result.
        If upvpcResponse.success Then
            Return "Ok"
        Else
            Return upvpcResponse.error
        End If
    End Function

    ''' <summary>
    ''' Fetches merchant/me with the token-taking GET overload and parses the result once errors are
    ''' checked.
    ''' </summary>
    Public Shared Function GetMerchantInfo(strAuthToken As String) As MerchantMeResponse
        Dim wsrResult As LAComms.WebServiceResult = Comms.SendGetRequest("merchant/me", strAuthToken)

        ' Handle errors (if any).
        HandleErrors(wsrResult)

        Return Json.JsonConvert.DeserializeObject(Of MerchantMeResponse)(wsrResult.Result, JsonSettings)
    End Function

    ''' <summary>
    ''' Maps status ranges to exceptions. Bodies of 400–499 replies are read as CallResult and those
    ''' of 500–599 as CallError, each wrapped in LAException. If parsing fails or yields Nothing, a
    ''' plain Exception with the status code is thrown instead. Codes outside these ranges, such as
    ''' 200 or 302, return without action, so the caller goes on to parse the body.
    ''' </summary>
    Private Shared Sub HandleErrors(ByVal wsrResponse As LAComms.WebServiceResult)
        ' Handle errors (if any).
        If wsrResponse.StatusCode >= 400 AndAlso wsrResponse.StatusCode < 500 Then
            Dim crResponse As CallResult
            Try
                crResponse = Json.JsonConvert.DeserializeObject(Of CallResult)(wsrResponse.Result, JsonSettings)
            Catch ex As Exception
                Throw New Exception("Web service returned error: HTTP/" & wsrResponse.StatusCode)
            End Try
            ' An empty body parses to Nothing.
            If crResponse Is Nothing Then Throw New Exception("Web service returned error: HTTP/" & wsrResponse.StatusCode)
            Throw New LAException(crResponse)

        ElseIf wsrResponse.StatusCode >= 500 And wsrResponse.StatusCode < 600 Then
            Dim ceResponse As CallError
            Try
                ceResponse = Json.JsonConvert.DeserializeObject(Of CallError)(wsrResponse.Result, JsonSettings)
            Catch ex As Exception
                Throw New Exception("Web service returned error: HTTP/" & wsrResponse.StatusCode)
            End Try
            If ceResponse Is Nothing Then Throw New Exception("Web service returned error: HTTP/" & wsrResponse.StatusCode)
            Throw New LAException(ceResponse)
        End If
    End Sub

#End Region

#Region "Property Getters"

    ''' <summary>
    ''' Built once with compact formatting and reused by every call that goes through this property.
    ''' </summary>
    Private Shared ReadOnly Property JsonSettings As Json.JsonSerializerSettings
        Get
            If m_jssSettings Is Nothing Then
                m_jssSettings = New Json.JsonSerializerSettings
                m_jssSettings.Formatting = Json.Formatting.None
            End If
            Return m_jssSettings
        End Get
    End Property

    Private Shared ReadOnly Property Comms As LAComms
        Get
            If m_lcComms Is Nothing Then
                m_lcComms = New LAComms
            End If
            Return m_lcComms
        End Get
    End Property

#End Region

End Class
