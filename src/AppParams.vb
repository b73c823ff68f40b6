''' <summary>
''' Parses command-line arguments into read-only settings in a single constructor pass, walking the
''' list with an index that moves on by one for a bare switch and by two for a switch that takes the
''' next argument as its value. Switch names and mode values match case-insensitively and accept
''' either a slash or a dash prefix. Every setting starts at its default, so an empty list gives no
''' amount, no mode and all flags False, and a repeated switch overwrites the earlier value. The
''' Valid flags tell callers whether the amount and mode were actually supplied.
''' </summary>
Public Class AppParams

    Public ReadOnly Property TenderAmount As Decimal
        Get
            Return _TenderAmount
        End Get
    End Property
    ''' <summary>
    ''' Holds the parsed amount even when it is not positive, so check TenderAmountValid before
    ''' relying on it.
    ''' </summary>
    Private _TenderAmount As Decimal

    Public ReadOnly Property TenderAmountValid As Boolean
        Get
            Return _TenderAmountValid
        End Get
    End Property
    Private _TenderAmountValid As Boolean

    Public ReadOnly Property TenderMode As TenderModeEnum
        Get
            Return _TenderMode
        End Get
    End Property
    Private _TenderMode As TenderModeEnum

    Public ReadOnly Property TenderModeValid As Boolean
        Get
            Return _TenderModeValid
        End Get
    End Property
    Private _TenderModeValid As Boolean

    Public ReadOnly Property DoConfig As Boolean
        Get
            Return _DoConfig
        End Get
    End Property
    Private _DoConfig As Boolean

    Public ReadOnly Property Debug As Boolean
        Get
            Return _Debug
        End Get
    End Property
    Private _Debug As Boolean

    Public ReadOnly Property Editor As Boolean
        Get
            Return _Editor
        End Get
    End Property
    Private _Editor As Boolean

    Public Sub New(rocParams As ObjectModel.ReadOnlyCollection(Of String))
        If rocParams.Count > 0 Then
            Dim intParam As Integer = 0
            While intParam < rocParams.Count
                Dim strParam As String = rocParams(intParam)
                Dim strNextParam As String
                ' Looks ahead one argument; Nothing means the switch is the last argument, which
                ' the value-taking switches turn into an exception.
                If rocParams.Count > intParam + 1 Then
                    strNextParam = rocParams(intParam + 1)
                Else
                    strNextParam = Nothing
                End If
                Select Case strParam.ToLower
                    Case "/amount", "-amount"
                        If strNextParam IsNot Nothing Then
                            ' For example "/amount 12.50" stores 12.50, marks it valid and skips
                            ' both arguments.
                            If Decimal.TryParse(strNextParam, _TenderAmount) Then
                                If _TenderAmount > 0 Then
                                    _TenderAmountValid = True
                                    intParam += 2
                                Else
                                    ' A zero or negative amount, such as "/amount -5", ends
                                    ' parsing at once without an error: TenderAmountValid stays
                                    ' False and any later arguments are ignored.
                                    Exit Sub
                                End If
                            Else
                                Throw New Exception("Tender amount invalid.")
                            End If
                        Else
                            Throw New Exception("Tender amount not specified.")
                        End If
                    Case "/config", "-config"
                        _DoConfig = True
                        intParam += 1
                    Case "/editor", "-editor"
                        _Editor = True
                        intParam += 1
                    Case "/mode", "-mode"
                        If strNextParam IsNot Nothing Then
                            ' "counter" selects EarnPoints and "loyalty" selects SpendPoints; any
                            ' other value throws.
                            Select Case strNextParam.ToLower
                                Case "counter"
                                    _TenderMode = TenderModeEnum.EarnPoints
                                    _TenderModeValid = True
                                    intParam += 2
                                Case "loyalty"
                                    _TenderMode = TenderModeEnum.SpendPoints
                                    _TenderModeValid = True
                                    intParam += 2
                                Case Else
                                    Throw New Exception("Tender mode invalid.")
                            End Select
                        Else
                            Throw New Exception("Tender mode not specified.")
                        End If
                    Case "/debug", "-debug"
                        _Debug = True
                        intParam += 1
                    Case Else
                        ' Any unrecognised argument, including a stray value, stops construction
                        ' with an exception.
                        Throw New Exception("Unknown switch or parameter.")
                End Select
            End While
        End If
    End Sub

End Class
