Imports System.Collections.ObjectModel

Public Class AppParamsTests

    ''' <summary>
    ''' Wraps the arguments in the read-only collection that the AppParams constructor takes, so
    ''' each test can pass plain strings.
    ''' </summary>
    Private Shared Function Parse(ParamArray astrArgs As String()) As AppParams
        Return New AppParams(New ReadOnlyCollection(Of String)(astrArgs))
    End Function

    <Fact>
    Public Sub NoArgumentsSetsNothing()
        Dim apParams As AppParams = Parse()
        ' With no arguments, every flag and both validity markers must stay false.
        Assert.False(apParams.DoConfig OrElse apParams.Editor OrElse apParams.Debug OrElse apParams.TenderAmountValid OrElse apParams.TenderModeValid)
    End Sub

    <Fact>
    Public Sub EachSwitchIsReadInAnyCaseAndPrefix()
        Assert.True(Parse("/config").DoConfig)
        Assert.True(Parse("-EDITOR").Editor)
        Assert.True(Parse("/Debug").Debug)
        Dim apParams As AppParams = Parse("/amount", "12.50", "-mode", "LOYALTY")
        Assert.True(apParams.TenderAmountValid)
        Assert.Equal(12.5D, apParams.TenderAmount)
        Assert.True(apParams.TenderModeValid)
        ' The mode word is matched without regard to case: "LOYALTY" gives SpendPoints, and
        ' "counter" on the next line gives EarnPoints.
        Assert.Equal(TenderModeEnum.SpendPoints, apParams.TenderMode)
        Assert.Equal(TenderModeEnum.EarnPoints, Parse("/mode", "counter").TenderMode)
    End Sub

    <Theory>
    <InlineData("Tender amount invalid.", "/amount", "x")>
    <InlineData("Tender amount not specified.", "/amount")>
    <InlineData("Tender mode invalid.", "/mode", "cash")>
    <InlineData("Tender mode not specified.", "/mode")>
    <InlineData("Unknown switch or parameter.", "/config", "extra")>
    Public Sub BadArgumentsThrowTheirMessage(strMessage As String, ParamArray astrArgs As String())
        ' ThrowsAny accepts any exception type, so only the message text ties each bad input to
        ' its error.
        Dim exError As Exception = Assert.ThrowsAny(Of Exception)(Function() Parse(astrArgs))
        Assert.Equal(strMessage, exError.Message)
    End Sub

    <Fact>
    Public Sub ZeroAmountStopsParsingWithoutError()
        ' An amount of "0" ends parsing without raising, so the unknown "/bogus" after it is never
        ' reached and the amount stays not valid.
        Dim apParams As AppParams = Parse("/amount", "0", "/bogus")
        Assert.False(apParams.TenderAmountValid)
    End Sub

End Class
