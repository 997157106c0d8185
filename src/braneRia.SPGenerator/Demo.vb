' Shows the trial status from a license object that the caller must assign to LFile1 before the
' form loads, since Load reads it at once. Load picks whether Continue or Exit is shown. Unlock
' passes the same license object to an Authorize dialog and re-reads its state afterward. Continue
' spends one run and closes with Yes, while Exit sets Cancel, so the caller can tell the two
' outcomes apart.
Imports SKCLNET

Public Class Demo
    'LFile object instance
    Public LFile1 As LFile 'License File Class

    'Other variables
    Private frmTrigger As Authorize 'Form name to initiate for product unlocking

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnVisitOurWebsite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVisitOurWebsite.Click
        LFile1.GotoURL(0, 0, "www.braneria.com")
    End Sub

    Private Sub Demo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub Demo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iExecutions As Long 'Number of runs left for the license

        ' Expiry is checked first, so an expired license never shows the day or run counts.
        If (LFile1.IsExpired) Then
            ' Demo expired
            Me.btnContinue.Visible = False
            Me.btnExit.Visible = True
            Me.lblDemoText.Text = "The demo of SP Generator has expired!  You must purchase the application to continue using it."
            Exit Sub
        End If
        iExecutions = LFile1.ExecutionsAllowed
        ' Runs may be exactly zero and still allow this launch, because Continue subtracts one
        ' afterward; for example, 0 runs and 5 days shows Continue, and the count then becomes -1.
        If (iExecutions >= 0 AndAlso LFile1.DaysLeft > 0) Then
            ' Can run if within days and run count
            Me.lblDaysLeft.Text = "You have " & CStr(LFile1.DaysLeft) & _
              " days left after today."
            Me.lblRunsLeft.Text = "You have " & CStr(iExecutions) & _
              " runs left after this execution."
            Me.lblRunsLeft.Visible = True
            Me.lblDaysLeft.Visible = True
            Me.btnContinue.Visible = True
            Me.btnExit.Visible = False
            Me.lblDemoText.Text = "You are currently running a demo of SP Generator.  Purchase this product today from Northwind Tools."
        Else
            ' Demo has expired
            Me.btnContinue.Visible = False
            Me.btnExit.Visible = True
            Me.lblDemoText.Text = "The demo of SP Generator has expired!  You must purchase the application to continue using it."
        End If
    End Sub

    Private Sub btnUnlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUnlock.Click
        Dim frmLoad As New Authorize

        frmLoad.LFile1 = Me.LFile1
        ' ShowDialog blocks until Authorize closes, so the checks below see any change it made to
        ' the shared license object.
        frmLoad.ShowDialog(Me)

        If (Not LFile1.IsDemo) Then
            Me.btnContinue.Visible = True
            Me.btnExit.Visible = False
            Me.lblDemoText.Text = "Thank you for registering.  Please Click continue."
            Me.lblRunsLeft.Hide()
            Me.lblDaysLeft.Hide()
        ElseIf (Not LFile1.IsExpired) Then
            Me.lblRunsLeft.Text = "You have " & CStr(LFile1.ExecutionsAllowed) & " runs left after this execution."
            Me.btnContinue.Visible = True
            Me.btnExit.Visible = False
        End If
    End Sub

    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' One run is charged only when the user proceeds, not when the form merely opens.
        LFile1.ExecutionsAllowed = LFile1.ExecutionsAllowed - 1
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
End Class
