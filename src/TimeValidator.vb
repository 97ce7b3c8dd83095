' Checks that a text box holds a time of day as hours:minutes:seconds or as hours:minutes.
' ControlPropertiesValid stores the box, and EvaluateIsValid reads it afterwards. The three-part
' form is tried first. If it does not match, the two-part form is tried. Each part is then
' range-checked with checkrange. Empty text is valid.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Text.RegularExpressions

Public Class TimeValidator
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
        ' Parts of one or two digits each. The outer parentheses only group and change nothing
        ' about what matches.
        Dim osRegEx As Regex = New Regex("(^(?<hour>\d{1,2}):(?<mins>\d{1,2}):(?<sec>\d{1,2})$)")
        Dim osMatch As Match = osRegEx.Match(TestString)
        Dim hour As Integer
        Dim min As Integer
        Dim sec As Integer
        If osMatch.Success Then
            hour = CType(osMatch.Groups("hour").Value, Integer)
            min = CType(osMatch.Groups("mins").Value, Integer)
            sec = CType(osMatch.Groups("sec").Value, Integer)
            ' Hours run 0–23 and minutes and seconds 0–59. For example, "23:59:60" fails on
            ' seconds.
            If (Not checkrange(hour, 0, 23) Or Not checkrange(min, 0, 59) _
                    Or Not checkrange(sec, 0, 59)) Then
                EvaluateIsValid = False
            Else
                EvaluateIsValid = True
            End If

            Return EvaluateIsValid
        Else
            ' Reached only when the seconds form did not match. For example, "7:5" matches here
            ' and passes.
            osRegEx = New Regex("^(?<hour>\d{1,2}):(?<mins>\d{1,2})$")
            osMatch = osRegEx.Match(TestString)
            If osMatch.Success Then

                hour = CType(osMatch.Groups("hour").Value, Integer)
                min = CType(osMatch.Groups("mins").Value, Integer)

                If (Not checkrange(hour, 0, 23) Or Not checkrange(min, 0, 59)) Then
                    EvaluateIsValid = False
                Else
                    EvaluateIsValid = True
                End If
                Return EvaluateIsValid
            End If

            ' Text matching neither form, such as "7.30", ends up invalid.
            EvaluateIsValid = False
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
