' Checks that a text box's entry has the shape of an e-mail address. An empty entry passes. The
' box found by ControlPropertiesValid must be in place before EvaluateIsValid runs.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Text.RegularExpressions

Public Class EmailValidator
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
        Dim osRegEx As Regex = New Regex("^\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*$")
        Dim osMatch As Match = osRegEx.Match(TestString)
        If osMatch.Success Then
            EvaluateIsValid = True
        Else
            EvaluateIsValid = False
        End If
    End Function
End Class
