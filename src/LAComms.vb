' Sends HTTP requests to a web service and returns each reply's status code and body text in a
' WebServiceResult. Each public send method resolves a relative endpoint against
' WebServiceBaseURI, then passes the URI to Communicate, which configures a WebComms instance with
' JSON headers and sends it. The base address depends on Settings, so changing that setting
' redirects all later requests. The remaining classes are plain property bags whose snake_case
' names describe request and response payloads.
Imports Newtonsoft.Json
Imports System.Web

Public Class LAComms
	Private ReadOnly Property WebServiceBaseURI() As String
		Get
			' Any source other than Production uses the custom URI, which must be an absolute URI
			' or the Uri constructors below throw.
			If Settings.WebServiceSource = WebServiceSource.Production Then
				Return "https://service.rewards-host.example/"
			Else
				Return Settings.WebServiceCustomURI
			End If
		End Get
	End Property

	' Requests

	Public Function SendRequest(ByVal strEndpoint As String, ByVal strBody As String) As WebServiceResult
		' With no method given, the request is a POST with a JSON body.
		Dim uRequestUri As New Uri(New Uri(WebServiceBaseURI), New Uri(strEndpoint, UriKind.Relative))
		Return Communicate(uRequestUri, "POST", strBody)
	End Function

	Public Function SendRequest(ByVal strEndpoint As String, ByVal strMethod As String, ByVal strBody As String) As WebServiceResult
		Dim uRequestUri As New Uri(New Uri(WebServiceBaseURI), New Uri(strEndpoint, UriKind.Relative))
		Return Communicate(uRequestUri, strMethod, strBody)
	End Function

	Public Function SendGetRequest(ByVal strEndpoint As String, ByVal strAuthToken As String) As WebServiceResult
		' The token is concatenated as given, without escaping, so the caller must pass a URL-safe
		' value.
		Dim uRequestUri As New Uri(New Uri(WebServiceBaseURI), New Uri(strEndpoint + "?authentication_token=" + strAuthToken, UriKind.Relative))
		Return Communicate(uRequestUri, "GET")
	End Function

	Public Function SendGetRequest(ByVal strEndpoint As String, ByVal dicParameters As Dictionary(Of String, String)) As WebServiceResult
		Dim als As New List(Of String)
		Dim uRequestUri As Uri
		' An empty dictionary produces no "?" at all. A null dictionary throws here.
		If dicParameters.Count > 0 Then
			For Each kvpParameter In dicParameters
				' Keys and values are percent-escaped, so {"page":"2","q":"a b"} yields
				' "page=2&q=a%20b".
				als.Add([String].Format("{0}={1}", Uri.EscapeDataString(kvpParameter.Key), Uri.EscapeDataString(kvpParameter.Value)))
			Next
			uRequestUri = New Uri(New Uri(WebServiceBaseURI), New Uri(strEndpoint + "?" + [String].Join("&", als.ToArray()), UriKind.Relative))
		Else
			uRequestUri = New Uri(New Uri(WebServiceBaseURI), New Uri(strEndpoint, UriKind.Relative))
		End If
		Return Communicate(uRequestUri, "GET")
	End Function

	''' <summary>
	''' Only a body of Nothing skips the Content-Type header and body. An empty string is still sent
	''' as a JSON body.
	''' </summary>
	Private Function Communicate(ByVal uRequestUri As Uri, ByVal strMethod As String, Optional ByVal strBody As String = Nothing) As WebServiceResult
		Dim wcWebComms As New WebComms(uRequestUri)
		wcWebComms.Method = strMethod
		wcWebComms.Accept = "application/json"
		If strBody IsNot Nothing Then
			wcWebComms.ContentType = "application/json"
			wcWebComms.BodyText = strBody
		End If
		Dim wcrResult As WebComms.WebCommsResult = wcWebComms.SendRequest()
		' Only the status code and body text are kept from the WebComms result.
		Return New WebServiceResult(wcrResult.StatusCode, wcrResult.BodyText)
	End Function

	Public Class WebServiceResult
		Public StatusCode As Integer
		Public Result As String
		Public Sub New(ByVal intStatusCode As Integer, ByVal strResult As String)
			StatusCode = intStatusCode
			Result = strResult
		End Sub
	End Class

End Class

Public Class UserProfileVerifyPinCodeResponse
	Public Property success As Boolean
	Public Property [error] As String
End Class

Public Class UserProfileVerifyPinCodeRequest
	Public Property authentication_token As String
	Public Property pin_code As String
End Class

Public Class MerchantOrdersResponse
	Public Property order As MerchantOrdersOrderResponse
End Class

''' <summary>
''' amount, customer_points and customer_earned are strings while the other money fields are
''' decimals. The nullable customer_paid and refund_id accept a missing or null value.
''' </summary>
Public Class MerchantOrdersOrderResponse
	Public Property id As Integer
	Public Property token As String
	Public Property state As String
	Public Property amount As String
	Public Property points_earned As Decimal
	Public Property customer_points As String
	Public Property customer_earned As String
	Public Property customer_paid As Decimal?
	Public Property merchant_earned As Decimal
	Public Property merchant_paid As Decimal
	Public Property merchant_points As Decimal
	Public Property created_at As DateTime
	Public Property updated_at As DateTime
	Public Property order_type As String
	Public Property refund_id As Integer?
	Public Property customer As MerchantOrdersOrderCustomerResponse
	Public Property order_products As Object()
End Class


Public Class MerchantSessionsStaffRequest
	Public Property device_os As String
	Public Property device_token As String
	Public Property device_uid As String
	Public Property email As String
	Public Property password As String
End Class

Public Class MerchantMeResponse
	Public Property staff As MerchantMeStaffResponse
End Class

Public Class MerchantMeStaffResponse
	Public Property id As Integer
	Public Property username As String
	Public Property store_balance As Decimal
End Class

''' <summary>
''' Adds the PIN field to the five credential fields it inherits, so it can stand wherever the base
''' request type is expected.
''' </summary>
Public Class MerchantSessionsStaffPinRequest
	Inherits MerchantSessionsStaffRequest
	Public Property pin_code_verification As String
End Class

Public Class MerchantSessionsRequest
	''' <summary>
	''' Wraps the credentials so that they appear under a "staff" key when serialized.
	''' </summary>
	Public Property staff As MerchantSessionsStaffRequest
End Class

Public Class MerchantSessionsResponse
	Public Property resource As MerchantSessionsResourceResponse
End Class

Public Class MerchantSessionsResourceResponse
	Public Property id As Integer
	Public Property username As String
	Public Property email As String
	''' <summary>
	''' The resource creation date
	''' </summary>
	Public Property created_at As DateTime
	''' <summary>
	''' It's an indicator of the last resource update.
	''' </summary>
	Public Property updated_at As DateTime
	Public Property store_id As Integer
	Public Property lock_reason As String
	Public Property security_mehtod As Integer
	Public Property security_method_failed_attempts As Integer
	Public Property phone_number As String
	Public Property store_balance As Decimal
	Public Property phone_number_normalized As String
	Public Property idle_logout_time As Integer
	Public Property device_uid As String
	Public Property store_published As Boolean
	Public Property authentication_token As String
	Public Property is_activated As Boolean
	Public Property latest_tac_accepted As Boolean
	Public Property store_multiplier As Decimal
End Class
