''' <summary>
''' Exception raised from a failed service call, built from either a CallResult or a CallError. It
''' exposes the error code and an array of error strings. Each constructor picks the first non-null
''' source, in order: the errors list, then a single error text, then a message.
''' </summary>
Public Class LAException
	Inherits Exception

	Private m_strErrorCode As String
	Private m_astrErrors() As String

	' Properties

	Public ReadOnly Property ErrorCode() As String
		Get
			Return m_strErrorCode
		End Get
	End Property

	Public ReadOnly Property Errors() As String()
		Get
			Return m_astrErrors
		End Get
	End Property

	' Constructor

	Friend Sub New(ByVal crResult As CallResult)
		MyBase.New(LAException.CompileErrorString(crResult))
		m_strErrorCode = crResult.error_code
		' If all three sources are Nothing, Errors stays Nothing rather than becoming an empty
		' array.
		If crResult.errors IsNot Nothing Then
			m_astrErrors = crResult.errors.ToArray()
		ElseIf crResult.errorProperty IsNot Nothing Then
			m_astrErrors = New String() {crResult.errorProperty}
		ElseIf crResult.message IsNot Nothing Then
			m_astrErrors = New String() {crResult.message}
		End If
	End Sub

	Friend Sub New(ByVal ceError As CallError)
		' ceError.error becomes the message directly, even when it is Nothing, unlike the
		' CallResult path, which falls back to "Unknown error".
		MyBase.New(ceError.error)
		m_strErrorCode = ceError.status
		If ceError.errors IsNot Nothing Then
			m_astrErrors = ceError.errors.ToArray()
		ElseIf ceError.error IsNot Nothing Then
			m_astrErrors = New String() {ceError.error}
		ElseIf ceError.message IsNot Nothing Then
			m_astrErrors = New String() {ceError.message}
		End If
	End Sub

	' Methods

	Private Shared Function CompileErrorString(ByVal crResult As CallResult) As String
		' This uses the same precedence as the constructor. For example, errors {"a","b"} give the
		' message "a; b".
		If crResult.errors IsNot Nothing Then
			Return String.Join("; ", crResult.errors.ToArray())
		ElseIf crResult.errorProperty IsNot Nothing Then
			Return crResult.errorProperty
		ElseIf crResult.message IsNot Nothing Then
			Return crResult.message
		Else
			Return "Unknown error"
		End If
	End Function

End Class
