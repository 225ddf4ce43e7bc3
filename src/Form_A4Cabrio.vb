' Lets the user preview a layered car picture with an adjustable ride height, four rim sizes, two
' body images and an imported rim picture, then flattens those PictureBoxes into one PNG. The
' height buttons move the body and shadow boxes in 2-pixel steps between Y 36 and 46. The rim
' buttons resize and recentre both rim boxes. Save and Export each rebuild the same composite from
' the current box images, sizes and body position, and show it in PResult. Save then writes it
' through a dialog, while Export writes it into the local files folder and copies that folder tree
' to a chosen drive.
Imports System.Drawing.Drawing2D
Imports System.IO

Public Class Form_A4Cabrio

    ''' <summary>
    ''' Sets the Main.IsAccessible flag back to True before hiding; this handler does not set
    ''' e.Cancel, so the close still proceeds.
    ''' </summary>
    Private Sub Form_A4Cabrio_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Main.IsAccessible = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Read once when the form is created, from the running executable's version resource; Load
    ''' appends its FileVersion to the footer label.
    ''' </summary>
    Dim myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

    Private Sub Form_A4Cabrio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An alpha of 30 out of 255 makes the panel a faint white tint over whatever lies behind
        ' it.
        Me.Panel2.BackColor = Color.FromArgb(30, 255, 255, 255)
        Me.Text = "GALRAVIO-Cardesigner | Audi A4 (8K) Cabrio"
        copyright.Text = "© 2023 WelreRia.com | V" & myFileVersionInfo.FileVersion

        ' Only the top limit is checked at load, so the up button starts disabled only if the
        ' designer places the body at Y 36.
        If PCar.Location.Y = 36 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Raises the body and shadow together by 2 pixels, so one click moves Y from 38 to 36. Both
    ''' buttons are re-enabled first, and then the one that would pass a limit is disabled again.
    ''' </summary>
    Private Sub BtnHoch_Click(sender As System.Object, e As System.EventArgs) Handles BtnHoch.Click
        PCar.Top = PCar.Top - 2
        PCarSchatten.Top = PCarSchatten.Top - 2
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        If PCar.Location.Y = 36 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 46 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If

        Refresh()
    End Sub

    ''' <summary>
    ''' Mirrors BtnHoch_Click in the other direction and disables itself at Y 46. The wheel boxes
    ''' never move, so only the body's height over the wheels changes.
    ''' </summary>
    Private Sub BtnRunter_Click(sender As System.Object, e As System.EventArgs) Handles BtnRunter.Click
        PCar.Top = PCar.Top + 2
        PCarSchatten.Top = PCarSchatten.Top + 2
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        If PCar.Location.Y = 36 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 46 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If

        Refresh()
    End Sub
    ''' <summary>
    ''' Each rim size step grows both rims by 2 pixels and moves them 1 pixel left and up, which
    ''' keeps the centre fixed: 43 x 40 at (77,136) and 45 x 42 at (76,135) both centre on
    ''' (98.5,156). The composite later picks rim positions from PFelge1's width alone.
    ''' </summary>
    Private Sub Btn18_Click(sender As System.Object, e As System.EventArgs) Handles Btn18.Click
        PFelge1.Size = New Size(43, 40)
        PFelge1.Location = New Point(77, 136)

        PFelge2.Size = New Size(43, 40)
        PFelge2.Location = New Point(314, 137)
        Refresh()

    End Sub
    Private Sub Btn19_Click(sender As System.Object, e As System.EventArgs) Handles Btn19.Click
        PFelge1.Size = New Size(45, 42)
        PFelge1.Location = New Point(76, 135)

        PFelge2.Size = New Size(45, 42)
        PFelge2.Location = New Point(313, 136)
        Refresh()

    End Sub

    Private Sub Btn20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn20.Click
        PFelge1.Size = New Size(47, 44)
        PFelge1.Location = New Point(75, 134)
        PFelge2.Size = New Size(47, 44)
        PFelge2.Location = New Point(312, 135)
        Refresh()
    End Sub
    Private Sub Btn21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn21.Click
        PFelge1.Size = New Size(49, 46)
        PFelge1.Location = New Point(74, 133)
        PFelge2.Size = New Size(49, 46)
        PFelge2.Location = New Point(311, 134)
        Refresh()
    End Sub
    ''' <summary>
    ''' Builds the same composite as BtnExport_Click, so any change to layer offsets has to be made
    ''' in both.
    ''' </summary>
    Private Sub BtnSave_Click(sender As System.Object, e As System.EventArgs) Handles BtnSave.Click
        Dim autoY As Integer
        autoY = PCar.Location.Y

        ' yOffset is the body's distance below Y 33: 3 at Y 36 and 13 at Y 46. The body is always
        ' drawn at the composite's origin, so subtracting yOffset from the wheel rows shifts the
        ' wheels up by as much as the body sank on the form, which keeps their relative placement.
        Dim yOffset = autoY - 33


        Dim ResultBild As Bitmap
        Dim BildAuto, BildSchatten, BildReifen1, BildReifen2 As Bitmap
        Dim felge1, felge2 As Bitmap


        ' Working copies of each displayed image, so disposing them later leaves the PictureBox
        ' images intact.
        BildAuto = New Bitmap(PCar.Image)
        BildSchatten = New Bitmap(PCarSchatten.Image)
        BildReifen1 = New Bitmap(PReifen1.Image)
        BildReifen2 = New Bitmap(PReifen2.Image)
        felge1 = New Bitmap(PFelge1.Image)
        felge2 = New Bitmap(PFelge2.Image)

        ' The composite has the size of the body (PCar, 380 x 198), and the car image is drawn at
        ' its origin, so every other layer is placed relative to the car.
        ResultBild = New Bitmap(380, 198)

        Dim bildPosX1, bildPosY1 As Integer
        Dim bildPosX2, bildPosY2 As Integer

        ' Composite rim origins for each width the rim buttons set. Each is the on-form front rim
        ' position minus 33 on both axes, so (77,136) becomes (44,103). Any other width leaves all
        ' four values at zero.
        If (PFelge1.Size.Width = 43) Then  'für 18"
            bildPosX1 = 44
            bildPosY1 = 103
            bildPosX2 = 281
            bildPosY2 = 103
        ElseIf (PFelge1.Size.Width = 45) Then  'für 19"
            bildPosX1 = 43
            bildPosY1 = 102
            bildPosX2 = 280
            bildPosY2 = 102
        ElseIf (PFelge1.Size.Width = 47) Then  'für 20"
            bildPosX1 = 42
            bildPosY1 = 101
            bildPosX2 = 279
            bildPosY2 = 101
        ElseIf (PFelge1.Size.Width = 49) Then  'für 21"
            bildPosX1 = 41
            bildPosY1 = 100
            bildPosX2 = 278
            bildPosY2 = 100
        End If

        ' Draw order sets the stacking: shadow at the bottom, then tyres, then rims scaled to the
        ' current box size, and the body last, so it covers the wheels except where its image is
        ' transparent. At Y 36 the tyres land at row 94 and a 43-pixel rim at row 100.
        Using graphics As Graphics = Graphics.FromImage(ResultBild)
            graphics.DrawImage(BildSchatten, New Point(0, 0))
            graphics.DrawImage(BildReifen1, New Point(37, 97 - yOffset))
            graphics.DrawImage(BildReifen2, New Point(274, 97 - yOffset))
            graphics.DrawImage(felge1, bildPosX1, bildPosY1 - yOffset, PFelge1.Size.Width, PFelge1.Size.Height)
            graphics.DrawImage(felge2, bildPosX2, bildPosY2 - yOffset, PFelge2.Size.Width, PFelge2.Size.Height)
            graphics.DrawImage(BildAuto, New Point(0, 0))
        End Using

        For Each Bild As Bitmap In {BildAuto, BildSchatten, BildReifen1, BildReifen2, felge1, felge2}
            Bild.Dispose()
        Next
        ' The previous composite is disposed before it is replaced, so repeated runs do not pile
        ' up bitmaps; the new one stays with PResult.
        If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
        PResult.Image = ResultBild
        '************************** Bild speichern **************************
        With Me.SaveFileDialog1
            .RestoreDirectory = True
            .FileName = "68169.png"
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .FilterIndex = 1
            .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            .Title = "Fahrzeug speichern - GALRAVIO-Cardesigner"
            ' Cancelling the dialog still leaves the new composite shown in PResult; only the file
            ' write is skipped.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                PResult.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Image shared by both rim boxes after an import, kept so it can be disposed when the next
    ''' import replaces it.
    ''' </summary>
    Private Property PicCopy As Image
    ''' <summary>
    ''' Number of top-level files in the local files folder, counted during export for the progress
    ''' step.
    ''' </summary>
    Private d As Integer
    Private Sub BtnOpen_Click(sender As System.Object, e As System.EventArgs) Handles BtnOpen.Click

        Dim fileDiag As New OpenFileDialog

        With fileDiag
            .RestoreDirectory = True        'Vorgabe: Verzeichnis wird wiederhergestellt
            .CheckFileExists = True         'Dateinamensprüfung durchführen
            .ShowReadOnly = False
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .InitialDirectory = Application.StartupPath + "\felgenbeispiele"
            .FilterIndex = 1                'Filterbezeichnung
            .Title = "Felgen importieren - GALRAVIO-Cardesigner"
            If .ShowDialog = DialogResult.OK Then
                ' Both boxes switch to the new image before the old one is disposed, so neither
                ' ever shows a disposed image. On the first import PicCopy is Nothing, so the
                ' designer's rim image is left alone. Image.FromFile keeps the file open until the
                ' image is disposed.
                Dim previousRim As Image = PicCopy
                PicCopy = Image.FromFile(.FileName)
                PFelge1.Image = PicCopy
                PFelge2.Image = PicCopy
                If previousRim IsNot Nothing Then previousRim.Dispose()
            End If
            .Dispose()
        End With
        Refresh()
    End Sub

    Private Sub CarHell_Click(sender As System.Object, e As System.EventArgs) Handles CarHell.Click
        ' GetObject looks up an Object by resource name and assigns it straight to the Image
        ' property; an unknown name yields Nothing.
        PCar.Image = My.Resources.ResourceManager.GetObject("68169hell")
    End Sub

    Private Sub CarDunkel_Click(sender As System.Object, e As System.EventArgs) Handles CarDunkel.Click
        PCar.Image = My.Resources.ResourceManager.GetObject("68169dunkel")
    End Sub

    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click

        Dim SD As New FolderBrowserDialog
        With SD
            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:"

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim SD_PATH As String = SD.SelectedPath
                ' Guarantees a trailing separator so the folder names appended below form child
                ' paths. A drive root such as E:\ already ends with one.
                If Not SD_PATH.EndsWith(IO.Path.DirectorySeparatorChar) Then SD_PATH &= IO.Path.DirectorySeparatorChar

                '************************************************* Skripterstellung *************************************************
                Dim autoY As Integer
                autoY = PCar.Location.Y

                Dim yOffset = autoY - 33

                Dim BildAuto, BildSchatten, BildReifen1, BildReifen2 As Bitmap
                Dim felge1, felge2 As Bitmap
                Dim ResultBild As Bitmap

                BildAuto = New Bitmap(PCar.Image)
                BildSchatten = New Bitmap(PCarSchatten.Image) 'Schatten
                BildReifen1 = New Bitmap(PReifen1.Image)
                BildReifen2 = New Bitmap(PReifen2.Image)
                felge1 = New Bitmap(PFelge1.Image)
                felge2 = New Bitmap(PFelge2.Image)

                ResultBild = New Bitmap(380, 198)

                Dim bildPosX1, bildPosY1 As Integer
                Dim bildPosX2, bildPosY2 As Integer

                If (PFelge1.Size.Width = 43) Then  'für 18"
                    bildPosX1 = 44
                    bildPosY1 = 103
                    bildPosX2 = 281
                    bildPosY2 = 103
                ElseIf (PFelge1.Size.Width = 45) Then  'für 19"
                    bildPosX1 = 43
                    bildPosY1 = 102
                    bildPosX2 = 280
                    bildPosY2 = 102
                ElseIf (PFelge1.Size.Width = 47) Then  'für 20"
                    bildPosX1 = 42
                    bildPosY1 = 101
                    bildPosX2 = 279
                    bildPosY2 = 101
                ElseIf (PFelge1.Size.Width = 49) Then  'für 21"
                    bildPosX1 = 41
                    bildPosY1 = 100
                    bildPosX2 = 278
                    bildPosY2 = 100
                End If

                Using graphics As Graphics = Graphics.FromImage(ResultBild)
                    graphics.DrawImage(BildSchatten, New Point(0, 0))
                    graphics.DrawImage(BildReifen1, New Point(37, 97 - yOffset))
                    graphics.DrawImage(BildReifen2, New Point(274, 97 - yOffset))
                    graphics.DrawImage(felge1, bildPosX1, bildPosY1 - yOffset, PFelge1.Size.Width, PFelge1.Size.Height)
                    graphics.DrawImage(felge2, bildPosX2, bildPosY2 - yOffset, PFelge2.Size.Width, PFelge2.Size.Height)
                    graphics.DrawImage(BildAuto, New Point(0, 0))
                End Using

                For Each Bild As Bitmap In {BildAuto, BildSchatten, BildReifen1, BildReifen2, felge1, felge2}
                    Bild.Dispose()
                Next
                If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
                PResult.Image = ResultBild

                Dim files As String = Application.StartupPath + "\files"
                ' The composite is written into the HMICarD4 folder so the copy below carries it
                ' to the drive. It is deleted again only after a successful export, so it stays
                ' there if an exception occurs.
                PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68169.png"), System.Drawing.Imaging.ImageFormat.Png)
                '************************************************ Bilder kopieren ********************************************************

                Dim Files1 As String() = Directory.GetFiles(files, "*.*")      'Get All Files From Object Direcory

                Dim path As String

                'count Files
                d = 0
                For Each path In Files1
                    d = d + 1
                Next

                ' Subfolders are copied first and the top-level files of files last.
                ' CopyDirectoryContents is not recursive, so only the five named subfolders and
                ' the root files reach the drive, and files already there are kept rather than
                ' overwritten.
                Try
                    CopyDirectoryContents(files + "\_screens", SD_PATH + "_screens")
                    ' d only sizes this single intermediate step; the bar jumps to its maximum
                    ' once all copies finish.
                    ProgressBar1.Value = ProgressBar1.Value + (100 / d - 0.5).ToString("00")
                    CopyDirectoryContents(files + "\_utils", SD_PATH + "_utils")
                    CopyDirectoryContents(files + "\backup", SD_PATH + "backup")
                    CopyDirectoryContents(files + "\HMICarD4", SD_PATH + "HMICarD4")
                    CopyDirectoryContents(files + "\splashscreens", SD_PATH + "splashscreens")
                    CopyDirectoryContents(files, SD_PATH)

                    ProgressBar1.Value = ProgressBar1.Maximum

                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." & vbCr & vbCr &
                                  "- GALRAVIO mindestens 2 Minuten laufen lassen" & vbCr &
                                  "- SD-Karte einstecken und Anweisungen folgen" & vbCr &
                                  "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen",
                                  "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ProgressBar1.Value = 0
                    Dim rDelete As String = files + "\HMICarD4\68169.png"
                    If IO.File.Exists(rDelete) Then
                        IO.File.Delete(rDelete)
                    End If
                Catch ex As Exception
                    ' Failures from any copy or from the delete land here. Files already copied
                    ' stay on the drive, and the composite stays in the local folder.
                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message, "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Copies only the files directly inside sourcePath into destinationPath, creating the
    ''' destination when needed. A missing source is ignored without notice, and existing
    ''' destination files are skipped, so a repeated export never overwrites anything.
    ''' </summary>
    Private Sub CopyDirectoryContents(ByVal sourcePath As String, ByVal destinationPath As String)

        If Not Directory.Exists(sourcePath) Then
            Return
        End If

        If Not Directory.Exists(destinationPath) Then
            Directory.CreateDirectory(destinationPath)
        End If

        ' Kopiere nur Dateien im angegebenen Verzeichnis (nicht in Unterverzeichnisse)

        For Each sourceFilePath As String In Directory.GetFiles(sourcePath, "*.*", SearchOption.TopDirectoryOnly)

            Dim sourceFileInfo As New FileInfo(sourceFilePath)
            Dim destinationFilePath As String = Path.Combine(destinationPath, sourceFileInfo.Name)

            ' Überprüfe, ob die Datei bereits im Ziel vorhanden ist
            If File.Exists(destinationFilePath) Then
                ' Falls die Datei bereits vorhanden ist, überspringe das Kopieren
                Continue For
            End If

            File.Copy(sourceFilePath, destinationFilePath)

        Next

    End Sub

    ''' <summary>
    ''' Clips the panel to a rounded-rectangle path made of an arc at each corner joined by straight
    ''' edges. The Region limits both painting and mouse hits to that shape.
    ''' </summary>
    Private Sub roundCorners(ByVal obj As Panel)
        obj.BackColor = Color.Black
        Dim objRegion As GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath

        objRegion.StartFigure()
        objRegion.AddArc(New Rectangle(0, 0, 15, 15), 180, 90)
        objRegion.AddLine(15, 0, obj.Width - 15, 0)
        objRegion.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        objRegion.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        objRegion.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        objRegion.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        objRegion.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)
        objRegion.CloseFigure()

        obj.Region = New Region(objRegion)
    End Sub
End Class
