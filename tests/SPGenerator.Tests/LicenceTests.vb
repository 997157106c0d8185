Imports SKCLNET

''' <summary>The licence check, behind which the stand-in component never licenses.</summary>
Public Class LicenceTests
    ''' <summary>
    ''' Setting the licence file name on the wizard's licence component makes it check the licence.
    ''' The error must appear as a single message in the form "Error occured -&gt; #n (text)", and
    ''' the wizard must end up disposed.
    ''' </summary>
    <Fact>
    Public Sub ALicenceErrorShowsTheMessageAndClosesTheWizard()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim wizard As frmSPGenerator = Ui.ShowWizard()
                       wizard.LFile1.LFName = "licence.lf"
                       ' Pumps pending window messages, so anything the error handling queued on
                       ' the wizard has run before the asserts.
                       Application.DoEvents()
                       Assert.Equal({"Error occured -> #1 (The licence file cannot be opened without its password)"}, dialogs.Messages)
                       Assert.True(wizard.IsDisposed)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' On a new, unlicensed LFile the demo form must offer Exit. Its Visit button writes the
    ''' website address, and Unlock opens Authorize, which is cancelled here. Afterwards Continue
    ''' stays hidden and Exit closes the demo with Cancel.
    ''' </summary>
    <Fact>
    Public Sub DemoUnlocksOrVisitsTheWebsite()
        Ui.Run(Sub()
                   Dim licence As New LFile
                   Dim authorizeShown As Boolean
                   Dim printed As String = ""
                   Using dialogs As New Dialogs(Sub(form)
                                                    If TypeOf form Is Authorize Then
                                                        authorizeShown = True
                                                        CType(form, Authorize).Cancel_Button.PerformClick()
                                                        Return
                                                    End If
                                                    Dim demo As Demo = CType(form, Demo)
                                                    Assert.True(demo.btnExit.Visible)
                                                    ' Ui.Output captures what the click writes; the
                                                    ' captured text is checked after the dialog has
                                                    ' closed.
                                                    printed = Ui.Output(Sub() demo.btnVisitOurWebsite.PerformClick())
                                                    demo.btnUnlock.PerformClick()
                                                    Assert.False(demo.btnContinue.Visible)
                                                    demo.btnExit.PerformClick()
                                                End Sub)
                       ' The callback handles both the demo form and the Authorize form it opens,
                       ' telling them apart by type.
                       Assert.Equal(DialogResult.Cancel, New Demo With {.LFile1 = licence}.ShowDialog())
                   End Using
                   Assert.Equal("www.braneria.com", printed.Trim())
                   Assert.True(authorizeShown)
               End Sub)
    End Sub

    ''' <summary>
    ''' Authorize must stay open after OK with no key and after OK with a wrong key, showing one
    ''' message for each. Cancel closes it. The value stored under user number 5 depends on whether
    ''' a key was tried before Cancel.
    ''' </summary>
    <Fact>
    Public Sub AuthorizeRefusesKeysAndKeepsTheCodeOnlyAfterCancel()
        Ui.Run(Sub()
                   Dim licence As New LFile
                   Dim codes As New List(Of String)
                   Dim messages As List(Of String) = Nothing
                   ' OK with no key, then with a key, then Cancel: slot 5 is cleared.
                   Using dialogs As New Dialogs(Sub(form)
                                                    Dim authorize As Authorize = CType(form, Authorize)
                                                    ' Records the code entry number that the dialog
                                                    ' shows when it opens, so the three dialogs can be
                                                    ' compared with the session code at the end.
                                                    codes.Add(authorize.txtCodeEntrynumber.Text)
                                                    authorize.OK_Button.PerformClick()
                                                    Assert.True(authorize.Visible)
                                                    ' An arbitrary key; only the "Invalid Key Entered"
                                                    ' message is expected for it.
                                                    authorize.txtRegKey1.Text = "123456"
                                                    authorize.OK_Button.PerformClick()
                                                    Assert.True(authorize.Visible)
                                                    authorize.Cancel_Button.PerformClick()
                                                End Sub)
                       Assert.Equal(DialogResult.Cancel, New Authorize With {.LFile1 = licence}.ShowDialog())
                       messages = dialogs.Messages
                   End Using
                   Assert.Equal({"Please enter the Authorization Key.", "Invalid Key Entered"}, messages)
                   ' After the two failed OK clicks and then Cancel, user number 5 reads 0.
                   Assert.Equal(0, licence.GetUserNumber(5))
                   ' Cancel alone keeps the code entry number, which the next dialog shows again.
                   For i As Integer = 1 To 2
                       ' Two more dialogs on the same LFile, each closed by Cancel alone.
                       Using dialogs As New Dialogs(Sub(form)
                                                        codes.Add(CType(form, Authorize).txtCodeEntrynumber.Text)
                                                        CType(form, Authorize).Cancel_Button.PerformClick()
                                                    End Sub)
                           Dim again As New Authorize With {.LFile1 = licence}
                           again.ShowDialog()
                       End Using
                   Next
                   ' After the Cancel-only dialogs, user number 5 holds the session code.
                   Assert.Equal(licence.TCSessionCode, licence.GetUserNumber(5))
                   ' The first dialog showed the session code too, even though its number was
                   ' cleared afterwards, so all three recorded codes match.
                   Assert.Equal({licence.TCSessionCode.ToString(), licence.TCSessionCode.ToString(), licence.TCSessionCode.ToString()}, codes)
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpHandsItsAddressToTheLicenceComponent()
        Ui.Run(Sub()
                   Dim wizard As frmSPGenerator = Ui.ShowWizard()
                   ' Help must write the help document's address to the output; Trim drops the
                   ' line ending.
                   Assert.Equal("http://www.braneria.example/Portals/0/SQL%20SP%20Generator%20Help.pdf", Ui.Output(Sub() wizard.btnHelp.PerformClick()).Trim())
                   wizard.Close()
               End Sub)
    End Sub
End Class
