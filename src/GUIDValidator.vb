Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Text.RegularExpressions

''' <summary>
''' Accepts either an empty text box or a braced GUID of 38 characters in hex groups of 8, 4, 4, 4
''' and 12.
''' </summary>
Public Class GUIDValidator
    Inherits System.Web.UI.WebControls.CustomValidator

    ''' <summary>
    ''' Set by ControlPropertiesValid and read by EvaluateIsValid, which relies on it having been
    ''' assigned first.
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

        ' Empty text counts as valid; any length other than 38 fails without running the pattern.
        If TestString.Length = 0 Then
            Return True
        ElseIf TestString.Length <> 38 Then
            Return False
        End If
        ' The pattern matches exactly 38 characters, so after the length check it must match the
        ' whole input.
        Dim osRegEx As Regex = New Regex("{[a-fA-F\d]{8}-[a-fA-F\d]{4}-[a-fA-F\d]{4}-[a-fA-F\d]{4}-[a-fA-F\d]{12}}")
        ' Example: {0123abcd-4567-89AB-cdef-0123456789ab} matches, since either hex case is
        ' allowed.
        Dim osMatch As Match = osRegEx.Match(TestString)
        If osMatch.Success Then
            EvaluateIsValid = True
        Else
            EvaluateIsValid = False
        End If
    End Function
End Class
