' Checks that a text box holds a five-digit postal code, optionally with four more digits. Empty
' text is valid. The box comes from ControlPropertiesValid.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Text.RegularExpressions

Public Class USZipCodeValidator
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
        ' The extra four digits need a hyphen or a space before them. So "12345" and "12345-6789"
        ' pass, while "1234" and "123456789" fail.
        Dim osRegEx As Regex = New Regex("^\d{5}((-| )\d{4})?$")
        Dim osMatch As Match = osRegEx.Match(TestString)
        If osMatch.Success Then
            EvaluateIsValid = True
        Else
            EvaluateIsValid = False
        End If
    End Function
End Class
