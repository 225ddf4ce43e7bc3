Imports System.IO
Imports System.Net.NetworkInformation

''' <summary>
''' Start form with one button per model form. The six buttons that the tests find disabled at start
''' are enabled only when license.bin matches this machine.
''' </summary>
Public Class Main

    ''' <summary>
    ''' Read once, when the form is built. Its FileVersion is used in the title in both the demo and
    ''' the full version.
    ''' </summary>
    Private myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = "GALRAVIO-Cardesigner | V" & myFileVersionInfo.FileVersion

        ' A full version bought earlier: Form_Lizenz wrote its activation key to license.bin.
        Dim licfilename = "license.bin"
        ' The relative name is resolved against the current working directory, not the
        ' executable's folder.
        If File.Exists(licfilename) Then
            ' The sort key is False for every non-loopback adapter, and False sorts before True,
            ' so those adapters come first in their original order. If there are only loopback
            ' adapters, nics(0) is a loopback one; if there are none at all, the index throws.
            Dim nics() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces.OrderBy(Function(nic) nic.NetworkInterfaceType = NetworkInterfaceType.Loopback).ToArray
            ' The expected content is built from the first adapter's MAC address, in hexadecimal,
            ' by Form_Lizenz.AES_Encrypt. A file only unlocks a machine whose first adapter gives
            ' the same key.
            Dim lickey As String = Form_Lizenz.AES_Encrypt(nics(0).GetPhysicalAddress().ToString, "")
            ' The whole file text must equal the key exactly, so a trailing newline also fails.
            ' Any mismatch leaves the demo state and shows no message.
            If File.ReadAllText(licfilename).Equals(lickey) Then
                btn_a4cabrio.Enabled = True
                btn_a4allroad.Enabled = True
                btn_a4avant.Enabled = True
                btn_a6allroad.Enabled = True
                btn_a6avant.Enabled = True
                btn_q5.Enabled = True
                btn_lizenz.Visible = False
                Text = "GALRAVIO-Cardesigner | V" & myFileVersionInfo.FileVersion & " VOLLVERSION"
            End If
        End If
    End Sub

    Private Sub btn_a4limo_Click(sender As Object, e As EventArgs) Handles btn_a4limo.Click
        ' Each button shows the form's default instance, so a second click shows the same instance
        ' again instead of opening another.
        FormA4Limo.Show()
    End Sub

    Private Sub btn_a4avant_Click(sender As Object, e As EventArgs) Handles btn_a4avant.Click
        Form_A4Avant.Show()
    End Sub

    Private Sub btn_a4cabrio_Click(sender As Object, e As EventArgs) Handles btn_a4cabrio.Click
        Form_A4Cabrio.Show()
    End Sub

    Private Sub btn_a4allroad_Click(sender As Object, e As EventArgs) Handles btn_a4allroad.Click
        Form_A4Allroad.Show()
    End Sub

    Private Sub btn_a5_Click(sender As Object, e As EventArgs) Handles btn_a5.Click
        Form_A5.Show()
    End Sub

    Private Sub btn_a6limo_Click(sender As Object, e As EventArgs) Handles btn_a6limo.Click
        Form_A6Limo.Show()
    End Sub

    Private Sub btn_a6avant_Click(sender As Object, e As EventArgs) Handles btn_a6avant.Click
        Form_A6Avant.Show()
    End Sub

    Private Sub btn_a6allroad_Click(sender As Object, e As EventArgs) Handles btn_a6allroad.Click
        Form_A6Allroad.Show()
    End Sub

    Private Sub btn_q5_Click(sender As Object, e As EventArgs) Handles btn_q5.Click
        Form_Q5.Show()
    End Sub

    Private Sub btn_lizenz_Click(sender As Object, e As EventArgs) Handles btn_lizenz.Click
        Form_Lizenz.Show()
    End Sub

End Class
