''' <summary>
''' On each load, gives the page's range validator a lower bound of 1 and an upper bound of 100.
''' </summary>
Public Class _Default
    Inherits System.Web.UI.Page

    Protected WithEvents Range As DORLERO.Validators.RangeValidator

    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Range.MinimumValue("1")
        Range.MaximumValue("100")
    End Sub
End Class
