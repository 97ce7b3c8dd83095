Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Text.RegularExpressions

''' <summary>
''' Accepts either an empty text box or 11 characters made of three, two and four digits with a
''' separator between groups.
''' </summary>
Public Class USSSNValidator
    Inherits System.Web.UI.WebControls.CustomValidator

    Dim TxtBox As TextBox

    Protected Overrides Function ControlPropertiesValid() As Boolean
        Dim CtlTxtBox As Control
        ' If no control with the ControlToValidate id is found, the properties are reported
        ' invalid.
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

        ' Example: 123-45-6789 has 11 characters and goes on to the pattern, while 123456789 has 9
        ' and fails here.
        If TestString.Length = 0 Then
            Return True
        ElseIf TestString.Length <> 11 Then
            Return False
        End If

        ' Each separator is a dash or any whitespace character, and the two may differ.
        Dim osRegEx As Regex = New Regex("^\d{3}(-|\s)\d{2}(-|\s)\d{4}$")
        ' The length check also rejects a trailing newline, which $ would otherwise allow before
        ' the end.
        Dim osMatch As Match = osRegEx.Match(TestString)
        If osMatch.Success Then
            EvaluateIsValid = True
        Else
            EvaluateIsValid = False
        End If
    End Function
End Class
