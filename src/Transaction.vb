''' <summary>
''' Holds one read-only payment record, filled from a fixed sample, from raw values, or from one of
''' two order responses of the web service. The two response constructors map the order_type and
''' state strings onto the enums and parse the creation time and amount. They set the expiry to
''' midnight seven days after the creation date and record the refunded order's id, or -1 when there
''' is none. Only the MerchantOrdersOrderResponse form also fills the points fields.
''' </summary>
Public Class Transaction
    Public ReadOnly Property TransactionID As Integer
    Public ReadOnly Property TransactionType As TransactionTypeEnum
    Public ReadOnly Property TransactionStatus As TransactionStatusEnum
    Public ReadOnly Property TransactionTimestamp As DateTime
    Public ReadOnly Property Expiry As DateTime
    Public ReadOnly Property Amount As Decimal
    Public ReadOnly Property Token As String
    Public ReadOnly Property RefundOfTransactionID As Integer
    Public ReadOnly Property PointsEarned As Decimal
    Public ReadOnly Property PointsSpent As Decimal
    ''' <summary>
    ''' Fixed example built once when the class is first used, with the time of that moment and an
    ''' expiry at midnight seven days later.
    ''' </summary>
    Public Shared ReadOnly Property SampleTransaction As Transaction

    Shared Sub New()
        SampleTransaction = New Transaction(756, TransactionTypeEnum.PayWithCash, TransactionStatusEnum.Pending, DateTime.Now, DateTime.Now.Date.AddDays(7), 16500.25D, "0123456789ABCDEF0123456789ABCDEF", 0, 200000D, 1000000D)
    End Sub

    ''' <summary>
    ''' Stores every value as given, with no checks.
    ''' </summary>
    Friend Sub New(ByVal intTransactionID As Integer, ByVal tteTransactionType As TransactionTypeEnum, ByVal tseTransactionStatus As TransactionStatusEnum, ByVal dtTransactionTimestamp As DateTime, ByVal dtExpiry As DateTime, ByVal decAmount As Decimal, ByVal strToken As String, ByVal intRefundOfTransactionID As Integer, ByVal decPointsEarned As Decimal, ByVal decPointsSpent As Decimal)
        Me._TransactionID = intTransactionID
        Me._TransactionType = tteTransactionType
        Me._TransactionStatus = tseTransactionStatus
        Me._TransactionTimestamp = dtTransactionTimestamp
        Me._Expiry = dtExpiry
        Me._Amount = decAmount
        Me._Token = strToken
        Me._RefundOfTransactionID = intRefundOfTransactionID
        Me._PointsEarned = decPointsEarned
        Me._PointsSpent = decPointsSpent
    End Sub

    ''' <summary>
    ''' Builds from an entry in the order list; both point totals stay 0 because this form never
    ''' sets them.
    ''' </summary>
    Friend Sub New(ByVal mgoorOrder As MerchantGetOrdersOrdersResponse)
        _TransactionID = mgoorOrder.id
        ' Any string not listed, including a new order type, maps to Unknown instead of throwing.
        Select Case mgoorOrder.order_type
            Case "loyalty"
                _TransactionType = TransactionTypeEnum.PayWithPoints
            Case "counter"
                _TransactionType = TransactionTypeEnum.PayWithCash
            Case "refund"
                _TransactionType = TransactionTypeEnum.Refund
            Case Else
                _TransactionType = TransactionTypeEnum.Unknown
        End Select
        Select Case mgoorOrder.state
            Case "pending"
                _TransactionStatus = TransactionStatusEnum.Pending
            Case "accepted"
                _TransactionStatus = TransactionStatusEnum.Complete
            Case "cancelled"
                _TransactionStatus = TransactionStatusEnum.Cancelled
            Case Else
                _TransactionStatus = TransactionStatusEnum.Unknown
        End Select
        ' DateTime.Parse below uses the current culture, while the amount is read with the
        ' service's dot decimal whatever the culture; both throw on text they cannot read.
        _TransactionTimestamp = DateTime.Parse(mgoorOrder.created_at)
        ' Date drops the time of day, so an order made at 15:40 on day D expires at 00:00 on day
        ' D+7, less than seven full days later.
        _Expiry = TransactionTimestamp.Date.AddDays(7)
        _Amount = Decimal.Parse(mgoorOrder.amount, Globalization.CultureInfo.InvariantCulture)
        _Token = mgoorOrder.token
        If mgoorOrder.refund_id.HasValue Then
            _RefundOfTransactionID = mgoorOrder.refund_id.Value
        Else
            _RefundOfTransactionID = -1 'no refund ever has a negative id
        End If
    End Sub

    ''' <summary>
    ''' Builds from a single order response and, unlike the list form, also fills the points.
    ''' </summary>
    Friend Sub New(ByVal moorOrder As MerchantOrdersOrderResponse)
        _TransactionID = moorOrder.id
        Select Case moorOrder.order_type
            Case "loyalty"
                _TransactionType = TransactionTypeEnum.PayWithPoints
                ' For loyalty orders customer_paid must hold a value, and the points spent are
                ' what the customer paid. Refund and unknown orders keep both point totals at 0.
                _PointsSpent = moorOrder.customer_paid.Value
                _PointsEarned = moorOrder.points_earned
            Case "counter"
                _TransactionType = TransactionTypeEnum.PayWithCash
                _PointsEarned = moorOrder.points_earned
            Case "refund"
                _TransactionType = TransactionTypeEnum.Refund
            Case Else
                _TransactionType = TransactionTypeEnum.Unknown
        End Select
        Select Case moorOrder.state
            Case "pending"
                _TransactionStatus = TransactionStatusEnum.Pending
            Case "accepted"
                _TransactionStatus = TransactionStatusEnum.Complete
            Case "cancelled"
                _TransactionStatus = TransactionStatusEnum.Cancelled
            Case Else
                _TransactionStatus = TransactionStatusEnum.Unknown
        End Select
        _TransactionTimestamp = DateTime.Parse(moorOrder.created_at)
        _Expiry = TransactionTimestamp.Date.AddDays(7)
        _Amount = Decimal.Parse(moorOrder.amount, Globalization.CultureInfo.InvariantCulture)
        _Token = moorOrder.token
        If moorOrder.refund_id.HasValue Then
            _RefundOfTransactionID = moorOrder.refund_id.Value
        Else
            _RefundOfTransactionID = -1 'no refund ever has a negative id
        End If
    End Sub
End Class
