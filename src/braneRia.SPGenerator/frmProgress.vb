''' <summary>
''' A sealed form class whose Load handler has no statements.
''' </summary>
Public NotInheritable Class frmProgress

    Private Sub frmProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
