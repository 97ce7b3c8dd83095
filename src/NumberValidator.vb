' Accepts any text that IsNumeric considers a number, whole or fractional. Empty text is valid. It
' reads the box that ControlPropertiesValid found.
Imports System.Web.UI
Imports System.Web.UI.WebControls


Public Class NumberValidator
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
        EvaluateIsValid = True

        If TestString.Length = 0 Then
            Return True
        End If

        ' For example, "3.14" and "-2" pass, while "abc" fails.
        If IsNumeric(TestString) Then
            EvaluateIsValid = True
        Else
            EvaluateIsValid = False
        End If
    End Function

End Class
