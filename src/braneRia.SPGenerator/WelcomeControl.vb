''' <summary>
''' Exposes a checkbox's checked state as a Boolean property, reading and writing the control
''' directly rather than storing a separate copy.
''' </summary>
Public Class WelcomeControl

    Public Property DoNotShowThisPage() As Boolean
        Get
            Return chkBoxDoNotShowThisPage.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBoxDoNotShowThisPage.Checked = value
        End Set
    End Property

End Class
