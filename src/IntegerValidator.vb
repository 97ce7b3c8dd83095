' Accepts only whole-number text. The text must have no period and must pass IsNumeric. Empty text
' is valid. The box must first be found by ControlPropertiesValid.
Imports System.Web.UI
Imports System.Web.UI.WebControls


Public Class IntegerValidator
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
        ' A period anywhere makes the text invalid, so "3.0" fails even though it is numeric.
        Dim decPoint As Integer = TestString.IndexOf(".")

        EvaluateIsValid = True

        If TestString.Length = 0 Then
            Return True
        End If

        If decPoint = -1 Then
            ' With no period, any text IsNumeric accepts passes, such as "42" or "-7".
            If IsNumeric(TestString) Then
                EvaluateIsValid = True
            Else
                EvaluateIsValid = False
            End If

        Else
            EvaluateIsValid = False
        End If
    End Function

End Class
