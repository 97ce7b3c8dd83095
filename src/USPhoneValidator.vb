' Checks that a text box holds a ten-digit phone number split into groups of three, three and four
' digits. Empty text is valid. It reads the box that ControlPropertiesValid found.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Text.RegularExpressions

Public Class USPhoneValidator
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
        ' The first and second groups cannot start with 0. Each separator may be a hyphen or a
        ' space, so "555-123 4567" passes, while "(555) 123-4567" and "055-123-4567" fail.
        Dim osRegEx As Regex = New Regex("^(([1-9]\d{2}(-| )))[1-9]\d{2}(-| )\d{4}$")
        Dim osMatch As Match = osRegEx.Match(TestString)
        If osMatch.Success Then
            EvaluateIsValid = True
        Else
            EvaluateIsValid = False
        End If
    End Function
End Class
