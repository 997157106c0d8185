''' <summary>
''' Dialog where the user enters an authorization key, which is passed with the shown entry number
''' and computer number to LFile1.TCode. Load fills those numbers from LFile1, and closing writes
''' the entry number back to user number slot 5 according to the saveSNum flag.
''' </summary>
Public Class Authorize

    ''' <summary>
    ''' Set True on load and cleared by any OK click, even one rejected for an empty key.
    ''' </summary>
    Dim saveSNum As Boolean

    Public LFile1 As SKCLNET.LFile
  
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        saveSNum = False
        Try
            If txtRegKey1.Text.Trim = "" Then
                MessageBox.Show("Please enter the Authorization Key.", "Authorization Key", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Val turns non-numeric text into 0; if TCode throws, the dialog stays open.
            LFile1.TCode(Val(txtRegKey1.Text), 0, Val(txtCodeEntrynumber.Text), Val(txtComputerID.Text), 0)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Invalid Key Entered", "Key Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Authorize_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' After Cancel the entry number is kept for the next load; after any OK click slot 5 is
        ' reset to 0.
        If saveSNum Then
            LFile1.SetUserNumber(5, Val(txtCodeEntrynumber.Text))
        Else
            LFile1.SetUserNumber(5, 0)
        End If
    End Sub

    Private Sub Authorize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        saveSNum = True


        ' Zero means no stored entry number, so the session code from TCSessionCode is shown
        ' instead.
        If LFile1.GetUserNumber(5) = 0 Then
            txtCodeEntrynumber.Text = LFile1.TCSessionCode
        Else
            txtCodeEntrynumber.Text = LFile1.GetUserNumber(5)
        End If
        txtComputerID.Text = LFile1.CPCompNo

    End Sub
End Class
