''' <summary>
''' Checks Main's demo and full-version states and the licence dialog, all through Ui.Run on the one
''' UI thread. AssertDemo defines the demo: six model buttons disabled, three enabled, the licence
''' button visible and no VOLLVERSION in the title. The tests expect that state from a fresh start,
''' from a license.bin with the wrong content, and after the dialog refuses a key or is cancelled.
''' license.bin is handled relative to the working directory, so StartsInTheDemo relies on no such
''' file being there.
''' </summary>
Public Class MainTests

    Private Shared Sub AssertDemo(main As Main)
        For Each locked In {main.btn_a4avant, main.btn_a4cabrio, main.btn_a4allroad, main.btn_a6avant, main.btn_a6allroad, main.btn_q5}
            ' The button's name is passed as the message, so a failure names the button.
            Assert.False(locked.Enabled, locked.Name)
        Next
        For Each demo In {main.btn_a4limo, main.btn_a5, main.btn_a6limo}
            Assert.True(demo.Enabled, demo.Name)
        Next
        Assert.True(main.btn_lizenz.Visible)
        Assert.StartsWith("GALRAVIO-Cardesigner | V", main.Text)
        Assert.DoesNotContain("VOLLVERSION", main.Text)
    End Sub

    <Fact>
    Public Sub StartsInTheDemo()
        Ui.Run(Sub()
                   Dim main = CType(Ui.Open("Main"), Main)
                   AssertDemo(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub LicenceFileWithAWrongKeyLeavesTheDemoLocked()
        Ui.Run(Sub()
                   ' Any content that differs from this machine's key must take the demo path. The
                   ' Finally deletes the file so that later tests start in the demo.
                   File.WriteAllText("license.bin", "not the activation key")
                   Try
                       ' A new Main, not the default instance, so that Main_Load runs again now
                       ' that the file exists. Using disposes it afterwards.
                       Using main As New Main
                           main.Show()
                           AssertDemo(main)
                       End Using
                   Finally
                       File.Delete("license.bin")
                   End Try
               End Sub)
    End Sub

    Public Shared ReadOnly Buttons As New TheoryData(Of String, String) From {
        {"btn_a4limo", "FormA4Limo"}, {"btn_a4avant", "Form_A4Avant"}, {"btn_a4cabrio", "Form_A4Cabrio"},
        {"btn_a4allroad", "Form_A4Allroad"}, {"btn_a5", "Form_A5"}, {"btn_a6limo", "Form_A6Limo"},
        {"btn_a6avant", "Form_A6Avant"}, {"btn_a6allroad", "Form_A6Allroad"}, {"btn_q5", "Form_Q5"},
        {"btn_lizenz", "Form_Lizenz"}}

    <Theory, MemberData(NameOf(Buttons))>
    Public Sub ButtonShowsItsForm(button As String, form As String)
        Ui.Run(Sub()
                   Using main As New Main
                       main.Show()
                       ' The six licensed buttons are tried as a bought full version has them.
                       Ui.Part(Of Button)(main, button).Enabled = True
                       Ui.Part(Of Button)(main, button).PerformClick()
                       ' The form is looked up by name among the default instances, the same ones
                       ' that Main's handlers show.
                       Dim shown = CType(CallByName(Global.BraroRex.My.MyProject.Forms, form, CallType.Get), Form)
                       Assert.True(shown.Visible)
                       shown.Close()
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("", "Der Activation-Key enthält keine Zeichen und darf nicht leer sein!")>
    <InlineData("0123456789abcdef", "Der Activation-Key ist fehlerhaft!")>
    Public Sub LicenceDialogRefusesAnEmptyOrWrongKey(key As String, message As String)
        Ui.Run(Sub()
                   Dim main = CType(Ui.Open("Main"), Main)
                   Dim dialog = CType(Ui.Open("Form_Lizenz"), Form_Lizenz)
                   dialog.activkey.Text = key
                   Dim shown = Ui.Confirm()
                   Ui.RaiseClick(dialog.OKBtn)
                   Assert.Equal(message, shown())
                   Assert.False(File.Exists("license.bin"))
                   AssertDemo(main)
                   dialog.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub LicenceDialogShowsThisMachinesAdapterAndCopiesItOnDoubleClick()
        Ui.Run(Sub()
                   CType(Ui.Open("Main"), Main).btn_lizenz.PerformClick()
                   Dim dialog = Global.BraroRex.My.MyProject.Forms.Form_Lizenz
                   Dim key = dialog.appkey.Text
                   Assert.NotEmpty(key)
                   ' The test only requires the shown key to be the MAC of some adapter on this
                   ' machine, not of a particular one.
                   Assert.Contains(key, Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces.Select(Function(nic) nic.GetPhysicalAddress().ToString))
                   Clipboard.Clear()
                   Dim shown = Ui.Confirm()
                   ' The label has no PerformDoubleClick, so its OnDoubleClick is invoked by
                   ' reflection. The message answer is queued first.
                   Ui.RaiseClick(dialog.appkey, "OnDoubleClick")
                   Assert.Equal("Der Application-Key wurde in die Zwischenablage kopiert. Einfügen mit STRG+V.", shown())
                   Assert.Equal(key, Clipboard.GetText())
                   dialog.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub LicenceDialogCancelLeavesTheDemo()
        Ui.Run(Sub()
                   Dim main = CType(Ui.Open("Main"), Main)
                   main.btn_lizenz.PerformClick()
                   Dim dialog = Global.BraroRex.My.MyProject.Forms.Form_Lizenz
                   ' Cancel only hides the dialog, so it is still closed explicitly afterwards.
                   dialog.CancelBtn.PerformClick()
                   Assert.False(dialog.Visible)
                   AssertDemo(main)
                   dialog.Close()
               End Sub)
    End Sub

End Class
