Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Text.RegularExpressions

Public Class CreditCardValidator
    Inherits System.Web.UI.WebControls.CustomValidator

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
        ' Dashes and spaces are removed first, so numbers typed in groups count as plain digits
        ' for the length and parity tests.
        TestString = TestString.Replace("-", "")
        TestString = TestString.Replace(" ", "")
        Dim osRegEx As Regex = New Regex("^\d{13,16}\z")
        Dim osMatch As Match = osRegEx.Match(TestString)
        If osMatch.Success Then

            Dim sum As Integer = 0
            Dim mul As Boolean

            ' This parity choice means the rightmost digit, the check digit, is never doubled,
            ' whatever the length.
            If TestString.Length Mod 2 = 1 Then
                'If the number is an odd number of digits, there's not going
                'to be a multiplication by 2 of the first digit.
                mul = False
            Else
                'If the number is an even number of digits, we start with
                'multiplication by 2 of the first digit.
                mul = True
            End If
            ' This loop does the following:
            ' * Multiplies by 2 only every other digit.
            ' * When multiplication by 2 yields a value over 9, the digits
            '   of the result are added together (adds the 1 to the sum
            '   if less than 10, or adds the 1 and the leftwise digit if
            '   1x)
            ' * Adds all of the digits to the sum.
            For i As Integer = 0 To TestString.Length - 1
                Dim ds As Integer = CInt(CStr(TestString.Chars(i)))
                If mul Then
                    ds = ds * 2
                    sum = sum + ds Mod 10
                    ' Doubled digits run 0 to 18, so this adds the tens digit 1. For example, 7
                    ' doubles to 14 and adds 4 plus 1.
                    If (ds / 10 >= 1) Then sum = sum + 1
                    mul = False
                Else
                    sum = sum + ds
                    mul = True
                End If
            Next

            ' Example: 4 followed by fifteen 1s gives 22 from the doubled places and 8 from the
            ' rest, 30 in all, so it passes.
            If sum Mod 10 = 0 Then
                EvaluateIsValid = True
            Else
                EvaluateIsValid = False
            End If
        Else
            EvaluateIsValid = False
        End If
    End Function
End Class
