Imports System
Imports System.Text
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.IO

''' <summary>
''' Shows the physical address of the first non-loopback network adapter as the application key and
''' compares the user's activation key against the Base64 AES encryption of that key. On a match, it
''' saves the activation key to a file, enables the locked buttons on the main form and retitles it.
''' The Load handler must fill the application key before the OK handler reads it.
''' </summary>
Public Class Form_Lizenz
    ''' <summary>
    ''' Read once when the form is created; only the main form's title uses its file version.
    ''' </summary>
    Dim myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
    Private Sub Form7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim nics() As NetworkInterface
        ' OrderBy sorts False before True, so non-loopback adapters come first and keep their
        ' enumeration order; if only loopback exists, index 0 is loopback.
        nics = NetworkInterface.GetAllNetworkInterfaces.OrderBy(Function(nic) nic.NetworkInterfaceType = NetworkInterfaceType.Loopback).ToArray
        appkey.Text = nics(0).GetPhysicalAddress().ToString

    End Sub

    ''' <summary>
    ''' WriteAllText replaces any existing file; a failure only shows a message, and the caller
    ''' continues.
    ''' </summary>
    Private Sub WriteFileSync(ByVal filepath As String, ByVal content As String)
        Try
            File.WriteAllText(filepath, content)
        Catch ex As Exception
            MessageBox.Show("Couldn't write file sync: " + ex.Message)
        End Try
    End Sub

    Public Function AES_Encrypt(ByVal input As String, ByVal pass As String) As String
        Dim AES As New RijndaelManaged
        Dim EncTxt As String
        Dim DESEncrypter As New MD5CryptoServiceProvider
        EncTxt = ""
        Try
            Dim Buffer As Byte()
            Dim hash(31) As Byte
            Dim temp As Byte()

            'derive the secret key from the password hash
            temp = DESEncrypter.ComputeHash(ASCIIEncoding.ASCII.GetBytes(pass))

            ' Fills the 32-byte key: bytes 0–15 take the MD5 hash, then the next copy overwrites
            ' byte 15 with hash byte 0 and fills 16–30, leaving byte 31 zero.
            Array.Copy(temp, 0, hash, 0, 16)
            Array.Copy(temp, 0, hash, 15, 16)

            'set the secret key for the AES algorithm
            AES.Key = hash

            'mode of operation. there are other 4 modes.
            'We choose ECB(Electronic code Book)
            AES.Mode = Security.Cryptography.CipherMode.ECB

            'create the encoder to perform the stream transform
            Dim DESEncrypter1 As ICryptoTransform = AES.CreateEncryptor

            Buffer = ASCIIEncoding.ASCII.GetBytes(input)
            ' With the default PKCS7 padding, a 12-character address becomes one 16-byte block,
            ' which is 24 Base64 characters.
            EncTxt = Convert.ToBase64String(DESEncrypter1.TransformFinalBlock(Buffer, 0, Buffer.Length))
            AES_Encrypt = EncTxt
        Catch ex As Exception
        End Try
    End Function

    Private Sub OKBtn_Click(sender As Object, e As EventArgs) Handles OKBtn.Click
        If activkey.Text = "" Then
            MessageBox.Show("Der Activation-Key enthält keine Zeichen und darf nicht leer sein!", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim lickey As String = AES_Encrypt(appkey.Text, "")
            ' Equals compares ordinally and is case-sensitive, so the activation key must match
            ' exactly.
            If (lickey.Equals(activkey.Text)) Then
                Dim licfilename = "license.bin"
                Dim conts As String = activkey.Text
                ' The unlock below runs even when the write fails, because WriteFileSync catches
                ' the error itself.
                WriteFileSync(licfilename, conts)
                Main.btn_a4cabrio.Enabled = True
                Main.btn_a4allroad.Enabled = True
                Main.btn_a4avant.Enabled = True
                Main.btn_a6allroad.Enabled = True
                Main.btn_a6avant.Enabled = True
                Main.btn_q5.Enabled = True
                Main.btn_lizenz.Visible = False
                Main.Text = "GALRAVIO-Cardesigner | V" & myFileVersionInfo.FileVersion & " VOLLVERSION"

                ' Hide keeps the form instance alive so it can be shown again.
                Me.Hide()
            Else
                MessageBox.Show("Der Activation-Key ist fehlerhaft!", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        Me.Hide()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Opens the payment page in the default browser, with the application key embedded in the
        ' item name.
        Process.Start("https://www.paypal.com/BuyNow/?cmd=_xclick&item_name=GALRAVIO-Cardesigner Vollversion (" + appkey.Text + ")&currency_code=EUR&business=YOUR_PAYPAL_MERCHANT_ID&amount=10")
    End Sub

    Private Sub appkey_DoubleClick(sender As Object, e As EventArgs) Handles appkey.DoubleClick
        Clipboard.SetText(appkey.Text)
        MessageBox.Show("Der Application-Key wurde in die Zwischenablage kopiert. Einfügen mit STRG+V.", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
