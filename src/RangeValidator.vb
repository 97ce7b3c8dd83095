' Checks that a text box holds a number within optional bounds. The bounds are set through
' MinimumValue and MaximumValue. Unlike the other checks, empty text fails here, because it is not
' numeric.
Imports System.Web.UI
Imports System.Web.UI.WebControls


Public Class RangeValidator
    Inherits System.Web.UI.WebControls.CustomValidator
    Dim TxtBox As TextBox
    Dim min As String
    Dim max As String

    ''' <summary>
    ''' A non-numeric argument is ignored and leaves the earlier bound in place.
    ''' </summary>
    Public Sub MinimumValue(ByVal value As String)
        If IsNumeric(value) Then
            Me.min = value
        End If

    End Sub
    Public Sub MaximumValue(ByVal value As String)
        If IsNumeric(value) Then
            Me.max = value
        End If
    End Sub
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

        If IsNumeric(TestString) Then
            ' A bound that is Nothing or empty means no limit on that side. AndAlso keeps CDbl off
            ' an unset bound. With min "10" and max "20", "25" fails the maximum test.
            If (Not (IsNothing(Me.min) Or Me.min = "")) AndAlso CDbl(TestString) < CDbl(Me.min) Then
                EvaluateIsValid = False
            ElseIf (Not (IsNothing(Me.max) Or Me.max = "")) AndAlso CDbl(TestString) > CDbl(Me.max) Then
                EvaluateIsValid = False
            Else
                EvaluateIsValid = True
            End If
        Else
            EvaluateIsValid = False
        End If

    End Function

End Class
