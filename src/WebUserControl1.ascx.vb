''' <summary>
''' User control code-behind whose Load handler is empty and does nothing.
''' </summary>
Public Class WebUserControl1
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
