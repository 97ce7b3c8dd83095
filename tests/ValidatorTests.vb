''' <summary>
''' Tests the validators by putting each one on a fresh page beside a text box and running page
''' validation, as a postback would. Theory rows pair one accepted input and one rejected input for
''' each validator type. Further cases cover calendar rules for dates, clock limits for times,
''' length and check digit for card numbers, and bounds set on a range validator. Every type in the
''' shared list must accept an empty box, except the range validator, and must report invalid when
''' its target id names no control on the page.
''' </summary>
Public Class ValidatorTests

    ' What a postback does: the box and the validator sit on a page, and the page validates.
    Private Shared Function Check(validator As BaseValidator, text As String, Optional target As String = "Box") As Boolean
        ' Each call builds a new page. The range test still reuses one validator instance across
        ' calls.
        Dim page As New Page()
        page.Controls.Add(New TextBox With {.ID = "Box", .Text = text})
        ' The target defaults to the box id "Box"; any other id points at a control that is not
        ' there.
        validator.ControlToValidate = target
        page.Controls.Add(validator)
        page.Validators.Add(validator)
        ' Validate runs every validator in the page's Validators collection; IsValid then holds
        ' this validator's result.
        page.Validate()
        Return validator.IsValid
    End Function

    ''' <summary>
    ''' The thirteen types walked by the loops that test every type at once.
    ''' </summary>
    Private Shared ReadOnly AllTypes As Type() = {
        GetType(CreditCardValidator), GetType(DateValidator), GetType(EmailValidator), GetType(EuroDateValidator),
        GetType(GUIDValidator), GetType(IntegerValidator), GetType(NumberValidator), GetType(RangeValidator),
        GetType(TimeValidator), GetType(USDateValidator), GetType(USPhoneValidator), GetType(USSSNValidator),
        GetType(USZipCodeValidator)}

    <Theory>
    <InlineData(GetType(CreditCardValidator), "4111111111111111", "1234")>
    <InlineData(GetType(DateValidator), "2024/12/31", "2024-12-31")>
    <InlineData(GetType(EmailValidator), "a.b@example.com", "a.example.com")>
    <InlineData(GetType(EuroDateValidator), "31/12/2024", "12/31/2024")>
    <InlineData(GetType(GUIDValidator), "{3F2504E0-4F89-11D3-9A0C-0305E82C3301}", "3F2504E0-4F89-11D3-9A0C-0305E82C3301")>
    <InlineData(GetType(IntegerValidator), "42", "4.2")>
    <InlineData(GetType(NumberValidator), "4.2", "abc")>
    <InlineData(GetType(RangeValidator), "50", "abc")>
    <InlineData(GetType(TimeValidator), "23:59", "7 pm")>
    <InlineData(GetType(USDateValidator), "12/31/2024", "31/12/2024")>
    <InlineData(GetType(USPhoneValidator), "555-123-4567", "(555) 123-4567")>
    <InlineData(GetType(USSSNValidator), "123-45-6789", "123456789")>
    <InlineData(GetType(USZipCodeValidator), "12345-6789", "1234")>
    Public Sub EachValidatorPassesGoodTextAndFailsBad(type As Type, good As String, bad As String)
        ' CreateInstance needs a public parameterless constructor, and a separate instance checks
        ' each text.
        Assert.True(Check(Activator.CreateInstance(type), good))
        Assert.False(Check(Activator.CreateInstance(type), bad))
    End Sub

    <Theory>
    <InlineData(GetType(DateValidator), "1900/2/29", "2000/2/29", "2000/4/31", "2000/13/1")>
    <InlineData(GetType(USDateValidator), "2/29/1900", "2/29/2000", "4/31/2000", "13/1/2000")>
    <InlineData(GetType(EuroDateValidator), "29/2/1900", "29/2/2000", "31/4/2000", "1/13/2000")>
    Public Sub DatesFollowTheCalendar(type As Type, feb29In1900 As String, feb29In2000 As String, april31 As String, month13 As String)
        ' 1900 is divisible by 100 but not by 400, so it is not a leap year; 2000 is divisible by
        ' 400, so it is. April 31 and month 13 fail in every format.
        Assert.False(Check(Activator.CreateInstance(type), feb29In1900))
        Assert.True(Check(Activator.CreateInstance(type), feb29In2000))
        Assert.False(Check(Activator.CreateInstance(type), april31))
        Assert.False(Check(Activator.CreateInstance(type), month13))
    End Sub

    <Fact>
    Public Sub TimeStaysOnTheClock()
        ' Hours run 0 to 23 and minutes 0 to 59, so 24:00:00 and 12:60:00 fail. Seconds are
        ' optional, and a one-digit hour passes.
        Assert.True(Check(New TimeValidator, "23:59:59"))
        Assert.False(Check(New TimeValidator, "24:00:00"))
        Assert.False(Check(New TimeValidator, "12:60:00"))
        Assert.True(Check(New TimeValidator, "7:05"))
    End Sub

    <Fact>
    Public Sub AnEmptyBoxPassesAllButRange()
        For Each type In AllTypes
            ' The expected result is True for every type except RangeValidator.
            Assert.Equal(type IsNot GetType(RangeValidator), Check(Activator.CreateInstance(type), ""))
        Next
    End Sub

    <Fact>
    Public Sub AMissingBoxLeavesTheValidatorInvalid()
        For Each type In AllTypes
            ' "NoSuchBox" matches no control, and False is expected whatever the text.
            Assert.False(Check(Activator.CreateInstance(type), "1", "NoSuchBox"))
        Next
    End Sub

    <Fact>
    Public Sub RangeKeepsToTheBoundsAPageSets()
        Dim range As New RangeValidator
        range.MinimumValue("1")
        range.MaximumValue("100")
        ' 50 lies inside 1 to 100, while 0 and 101 fall outside.
        Assert.True(Check(range, "50"))
        Assert.False(Check(range, "0"))
        Assert.False(Check(range, "101"))
        ' 5 must still fail after the minimum is set to 10 and then to the non-numeric "abc".
        range.MinimumValue("10")
        range.MinimumValue("abc")
        Assert.False(Check(range, "5"))
    End Sub

    <Fact>
    Public Sub CreditCardWantsThirteenToSixteenDigitsAndTheCheckDigit()
        ' A letter, seventeen digits or a trailing line feed fail, while dashes between digit
        ' groups pass.
        Assert.False(Check(New CreditCardValidator, "4111 1111 1111 111a"))
        Assert.False(Check(New CreditCardValidator, "41111111111111113"))
        Assert.False(Check(New CreditCardValidator, "4111111111111111" & vbLf))
        Assert.True(Check(New CreditCardValidator, "4111-1111-1111-1111"))
        Assert.True(Check(New CreditCardValidator, "378282246310005"))
        ' This number differs from the accepted 4111111111111111 only in its last digit, so it
        ' fails the check digit.
        Assert.False(Check(New CreditCardValidator, "4111111111111112"))
    End Sub

    <Fact>
    Public Sub EmailWantsTheWholeBoxToBeAnAddress()
        ' The address is wrapped in other text, so a partial match must not pass.
        Assert.False(Check(New EmailValidator, "x a.b@example.com y"))
    End Sub

End Class
