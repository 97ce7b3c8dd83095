' Checks that a text box holds a real calendar date typed as year/month/day.
' ControlPropertiesValid finds the box named by ControlToValidate and keeps it in TxtBox.
' EvaluateIsValid reads that box, so it relies on the first call having returned True. The parsed
' month goes through checkrange and the day through checkday. Empty text counts as valid, so this
' validator does not make the field required.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Text.RegularExpressions

Public Class DateValidator
    Inherits System.Web.UI.WebControls.CustomValidator

    ''' <summary>
    ''' Set only by ControlPropertiesValid. If the found control is not a TextBox, the CType cast
    ''' throws instead of returning False.
    ''' </summary>
    Dim TxtBox As TextBox

    Protected Overrides Function ControlPropertiesValid() As Boolean
        Dim CtlTxtBox As Control
        CtlTxtBox = FindControl(MyBase.ControlToValidate)
        If Not (CtlTxtBox Is Nothing) Then
            TxtBox = CType(CtlTxtBox, TextBox)
            ControlPropertiesValid = True
        Else
            ControlPropertiesValid = False
        End If
    End Function

    Protected Overrides Function EvaluateIsValid() As Boolean
        Dim TestString As String = TxtBox.Text

        If TestString.Length = 0 Then
            Return True
        End If
        ' Takes one to four year digits and one or two digits each for month and day, with nothing
        ' else around them. So "2024/2/9" matches but "2024-02-09" does not.
        Dim osRegEx As Regex = New Regex("^(?<year>\d{1,4})/(?<month>\d{1,2})/(?<day>\d{1,2})$")
        Dim osMatch As Match = osRegEx.Match(TestString)
        If osMatch.Success Then
            Dim Day As Integer
            Dim Month As Integer = CInt(osMatch.Groups("month").Value)
            Day = CInt(osMatch.Groups("day").Value)
            Dim Year As Integer = CInt(osMatch.Groups("year").Value)
            If Not checkrange(Month, 1, 12) Or Not checkrange(Year, 0, 9999) Then
                EvaluateIsValid = False
                Return EvaluateIsValid
            End If
            EvaluateIsValid = checkday(Year, Month, Day)
        Else
            EvaluateIsValid = False
        End If

    End Function
    Protected Function checkday(ByVal xYear As Integer, ByVal xMonth As Integer, ByVal xDay As Integer) As Boolean
        Dim maxDay As Integer = 31

        ' Check for 30 day months
        If xMonth = 4 Or xMonth = 6 Or xMonth = 9 Or xMonth = 11 Then
            maxDay = 30
        ElseIf xMonth = 2 Then ' Handle Feb.(ugh!)
            ' For February the year sets the limit: 2023 Mod 4 = 3 gives 28, 1900 divides by 100
            ' but not 400 and gives 28, and 2000 or 2024 give 29.
            If xYear Mod 4 > 0 Then
                ' Not a leap year
                maxDay = 28
            ElseIf xYear Mod 100 = 0 And xYear Mod 400 > 0 Then
                maxDay = 28
            Else : maxDay = 29
            End If
        End If

        ' Rejects day 0 as well as overlong days. For example, "2024/2/30" fails because 30 is
        ' greater than 29.
        If xDay > maxDay Or xDay < 1 Then
            checkday = False
        Else
            checkday = True
        End If
    End Function

    Protected Function checkrange(ByVal value As Integer, ByVal min As Integer, ByVal max As Integer) As Boolean
        If value < min Or value > max Then
            checkrange = False
        Else
            checkrange = True
        End If
    End Function
End Class
