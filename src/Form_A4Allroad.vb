' A Windows Forms designer window that lets the user move a car picture and its shadow up or down
' in 2-pixel steps between Y 31 and 41, pick one of four rim sizes, import a rim PNG and switch
' between two car images from resources. The save and export handlers both flatten the stacked
' picture boxes into one 378×205 bitmap. They use the car's Y offset from 33 and a rim-position
' table keyed by rim width, and the result replaces PResult's image. Save writes it through a
' dialog. Export writes it into files\HMICarD4, copies the files folder to a chosen drive and then
' deletes that PNG.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Public Class Form_A4Allroad

    ''' <summary>
    ''' Read once when the form is built, from the running executable; only its FileVersion is used,
    ''' for the label text on load.
    ''' </summary>
    Private myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

    ''' <summary>
    ''' File count of the files folder, recounted on each export and used only to size the single
    ''' progress-bar step.
    ''' </summary>
    Private d As Integer

    ''' <summary>
    ''' The last imported rim image, shown by both rim boxes at once; it is kept so the next import
    ''' can dispose it after both boxes have moved to the new image.
    ''' </summary>
    Private Property PicCopy As Image

    ''' <summary>
    ''' Sets Main.IsAccessible back to True and hides the window; e.Cancel is not set here, so the
    ''' close goes on.
    ''' </summary>
    Private Sub Form_A4Allroad_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Main.IsAccessible = True
        Me.Hide()
    End Sub

    Private Sub Form_A4Allroad_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Panel2.BackColor = Color.FromArgb(30, 255, 255, 255)

        Me.Text = "GALRAVIO-Cardesigner | Audi A4 (8K) Allroad"

        ' Copyright aus hinterlegter Versionnummer ermitteln
        copyright.Text = "© 2023 WelreRia.com | V" & myFileVersionInfo.FileVersion

        ' Lage Auto und Schatten prüfen
        If (PCar.Location.Y = 31) Then
            ' Y 31 is the upper end of the range the up and down buttons step through, so up
            ' starts disabled when the car opens there.
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If

    End Sub

    Private Sub BtnHoch_Click(sender As Object, e As EventArgs) Handles BtnHoch.Click
        ' Car and shadow move by the same 2 px so they stay aligned; a smaller Top is higher on
        ' screen, and going from 41 to 31 takes five clicks.
        PCar.Top = PCar.Top - 2
        PCarSchatten.Top = PCarSchatten.Top - 2

        ' Both buttons are enabled first, then the checks disable only the one that points past
        ' the end. The checks test exact equality, so from 33 one click up gives 31 and disables
        ' up.
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        If (PCar.Location.Y = 31) Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf (PCar.Location.Y = 41) Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If

        ' Repaints at once so the moved boxes show without waiting for the next paint.
        Me.Refresh()
    End Sub

    Private Sub BtnRunter_Click(sender As Object, e As EventArgs) Handles BtnRunter.Click
        ' Mirror of the up handler. From 39, one click gives 41, which disables down.
        PCar.Top = PCar.Top + 2
        PCarSchatten.Top = PCarSchatten.Top + 2

        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        If (PCar.Location.Y = 31) Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf (PCar.Location.Y = 41) Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If

        Me.Refresh()
    End Sub

    ' Felgen 18"
    Private Sub Btn18_Click(sender As Object, e As EventArgs) Handles Btn18.Click
        ' The four rim sizes grow by 2 px in each direction and shift 1 px left and up per step,
        ' which keeps the centre fixed: 76 + 43/2 = 97.5 and 75 + 45/2 = 97.5. The widths 43, 45,
        ' 47 and 49 are the keys the save and export tables match.
        PFelge1.Size = New Size(43, 40)
        PFelge1.Location = New Point(76, 136)

        PFelge2.Size = New Size(43, 40)
        PFelge2.Location = New Point(311, 137)

        Me.Refresh()
    End Sub

    ' Felgen 19"
    Private Sub Btn19_Click(sender As Object, e As EventArgs) Handles Btn19.Click
        PFelge1.Size = New Size(45, 42)
        PFelge1.Location = New Point(75, 135)

        PFelge2.Size = New Size(45, 42)
        PFelge2.Location = New Point(310, 136)

        Me.Refresh()
    End Sub

    ' Felgen 20"
    Private Sub Btn20_Click(sender As Object, e As EventArgs) Handles Btn20.Click
        PFelge1.Size = New Size(47, 44)
        PFelge1.Location = New Point(74, 134)

        PFelge2.Size = New Size(47, 44)
        PFelge2.Location = New Point(309, 135)

        Me.Refresh()
    End Sub

    ' Felgen 21"
    Private Sub Btn21_Click(sender As Object, e As EventArgs) Handles Btn21.Click
        PFelge1.Size = New Size(49, 46)
        PFelge1.Location = New Point(73, 133)

        PFelge2.Size = New Size(49, 46)
        PFelge2.Location = New Point(308, 134)

        Me.Refresh()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        ' Anpassung Reifen an Höhe des Fahrzeugs
        Dim carPosY As Integer = PCar.Location.Y
        ' At the top position Y 31 this is -2, so the tyres go to 97 + 2 = 99. At the bottom
        ' position 41 it is 8, so they go to 89.
        Dim posDiff As Integer = carPosY - 33

        ' Bilder aus picturebox holen
        Dim imgCar = New Bitmap(PCar.Image)
        ' Each picture is copied into a new Bitmap, so drawing works on copies that are disposed
        ' afterwards. A box with no image makes the Bitmap constructor throw.
        Dim imgCarSchatten = New Bitmap(PCarSchatten.Image)

        Dim imgReifen1 = New Bitmap(PReifen1.Image)
        Dim imgReifen2 = New Bitmap(PReifen2.Image)

        Dim imgFelge1 = New Bitmap(PFelge1.Image)
        Dim imgFelge2 = New Bitmap(PFelge2.Image)

        ' Ergebnisbild erstellen
        Dim imgResult = New Bitmap(378, 205)

        ' Anpassungen Reifen/Felgen
        Dim felgenPosX1, felgenPosY1, felgenPosX2, felgenPosY2 As Integer

        'felgen_01
        If (PFelge1.Size.Width = 43) Then
            ' Rim draw positions in composite coordinates. X is the first rim box's X minus 33 (76
            ' → 43, 311 → 278). If the width matches none of the four values, all four stay 0 and
            ' both rims are drawn at the top-left corner.
            felgenPosX1 = 43
            felgenPosY1 = 103

            felgenPosX2 = 278
            felgenPosY2 = 103

            'felgen_02
        ElseIf (PFelge1.Size.Width = 45) Then
            felgenPosX1 = 42
            felgenPosY1 = 102

            felgenPosX2 = 277
            felgenPosY2 = 102

            'felgen_03
        ElseIf (PFelge1.Size.Width = 47) Then
            felgenPosX1 = 41
            felgenPosY1 = 101

            felgenPosX2 = 276
            felgenPosY2 = 101

            ' felgen_04
        ElseIf (PFelge1.Size.Width = 49) Then
            felgenPosX1 = 40
            felgenPosY1 = 100

            felgenPosX2 = 275
            felgenPosY2 = 100
        End If

        ' Drawing order sets the layering: shadow at the bottom, then tyres and rims, then the car
        ' on top of everything. Tyres and rims both subtract posDiff, so they follow the car's
        ' height.
        Using pic As Graphics = Graphics.FromImage(imgResult)
            pic.DrawImage(imgCarSchatten, New Point(0, 0))
            pic.DrawImage(imgReifen1, New Point(36, 97 - posDiff))
            pic.DrawImage(imgReifen2, New Point(271, 97 - posDiff))
            ' This overload scales the rim image to the rim box's current size, so the chosen rim
            ' size carries into the composite.
            pic.DrawImage(imgFelge1, felgenPosX1, felgenPosY1 - posDiff, PFelge1.Size.Width, PFelge1.Size.Height)
            pic.DrawImage(imgFelge2, felgenPosX2, felgenPosY2 - posDiff, PFelge2.Size.Width, PFelge2.Size.Height)
            pic.DrawImage(imgCar, New Point(0, 0))
        End Using

        ' Only the source copies are freed; the composite lives on as PResult's image.
        For Each Bild As Bitmap In {imgCar, imgCarSchatten, imgReifen1, imgReifen2, imgFelge1, imgFelge2}
            Bild.Dispose()
        Next
        ' The previous composite is freed before replacement. On the first call PResult has no
        ' image, so nothing is disposed.
        If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
        PResult.Image = imgResult

        With SaveFileDialog1
            .RestoreDirectory = True
            .FileName = "68167.png"
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            .Title = "Fahrzeug speichern - GALRAVIO-Cardesigner"

            If (.ShowDialog() = DialogResult.OK) Then

                ' Saves whatever PResult now holds, which is the composite just built. Cancelling
                ' the dialog leaves it shown but unsaved.
                PResult.Image.Save(SaveFileDialog1.FileName, ImageFormat.Png)

            End If
        End With

    End Sub

    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click

        Dim OF1 As New OpenFileDialog

        With OF1
            .RestoreDirectory = True
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            ' Starts in a folder under the application's startup directory.
            .InitialDirectory = Application.StartupPath & "\felgenbeispiele"
            .FilterIndex = 1
            .Title = "Felgen importieren - GALRAVIO-Cardesigner"

            If (.ShowDialog() = DialogResult.OK) Then
                ' The old image is disposed only after both boxes point at the new one, because
                ' disposing an image a box still shows breaks its painting.
                Dim previousRim As Image = PicCopy
                ' Image.FromFile keeps the file open until the image is disposed, so the chosen
                ' PNG stays locked while it is the current rim.
                PicCopy = Bitmap.FromFile(OF1.FileName)

                PFelge1.Image = PicCopy
                PFelge2.Image = PicCopy
                If previousRim IsNot Nothing Then previousRim.Dispose()
            End If

            ' The dialog was created in this handler, so it is disposed here whether or not a file
            ' was picked.
            .Dispose()
        End With

        Me.Refresh()

    End Sub

    Private Sub CarHell_Click(sender As Object, e As EventArgs) Handles CarHell.Click
        ' ResourceManager.GetObject returns Nothing for an unknown name, which would clear the car
        ' box. Rims and height are left unchanged.
        PCar.Image = My.Resources.ResourceManager.GetObject("68167hell")
    End Sub

    Private Sub CarDunkel_Click(sender As Object, e As EventArgs) Handles CarDunkel.Click
        PCar.Image = My.Resources.ResourceManager.GetObject("68167dunkel")
    End Sub

    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click

        Dim FBD As New FolderBrowserDialog
        Dim selectedPath As String

        With FBD
            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:"

            If (.ShowDialog() = DialogResult.OK) Then
                selectedPath = .SelectedPath
                ' A trailing separator is added so that folder names joined on later form child
                ' paths; a drive root such as E:\ already ends with one.
                If Not selectedPath.EndsWith(IO.Path.DirectorySeparatorChar) Then selectedPath &= IO.Path.DirectorySeparatorChar


                ' Anpassung Reifen an Höhe des Fahrzeugs
                Dim carPosY As Integer = PCar.Location.Y
                ' Measured from 33, as the save does. At Y = 35 posDiff is 2, so the tyres go to
                ' 97 - 2 = 95.
                Dim posDiff As Integer = carPosY - 33
                ' Bilder aus picturebox holen
                Dim imgCar = New Bitmap(PCar.Image)
                ' Same composite as in the save handler, so the exported picture matches the saved
                ' one.
                Dim imgCarSchatten = New Bitmap(PCarSchatten.Image)

                Dim imgReifen1 = New Bitmap(PReifen1.Image)
                Dim imgReifen2 = New Bitmap(PReifen2.Image)

                Dim imgFelge1 = New Bitmap(PFelge1.Image)
                Dim imgFelge2 = New Bitmap(PFelge2.Image)

                ' Ergebnisbild erstellen
                Dim imgResult = New Bitmap(378, 205)

                ' Anpassungen Reifen/Felgen
                Dim felgenPosX1, felgenPosY1, felgenPosX2, felgenPosY2 As Integer
                'felgen_01
                If (PFelge1.Size.Width = 43) Then
                    felgenPosX1 = 43
                    felgenPosY1 = 103

                    felgenPosX2 = 278
                    felgenPosY2 = 103

                    'felgen_02
                ElseIf (PFelge1.Size.Width = 45) Then
                    felgenPosX1 = 42
                    felgenPosY1 = 102

                    felgenPosX2 = 277
                    felgenPosY2 = 102

                    'felgen_03
                ElseIf (PFelge1.Size.Width = 47) Then
                    felgenPosX1 = 41
                    felgenPosY1 = 101

                    felgenPosX2 = 276
                    felgenPosY2 = 101

                    ' felgen_04
                ElseIf (PFelge1.Size.Width = 49) Then
                    felgenPosX1 = 40
                    felgenPosY1 = 100

                    felgenPosX2 = 275
                    felgenPosY2 = 100
                End If


                Using pic As Graphics = Graphics.FromImage(imgResult)
                    pic.DrawImage(imgCarSchatten, New Point(0, 0))
                    pic.DrawImage(imgReifen1, New Point(36, 97 - posDiff))
                    pic.DrawImage(imgReifen2, New Point(271, 97 - posDiff))
                    pic.DrawImage(imgFelge1, felgenPosX1, felgenPosY1 - posDiff, PFelge1.Size.Width, PFelge1.Size.Height)
                    pic.DrawImage(imgFelge2, felgenPosX2, felgenPosY2 - posDiff, PFelge2.Size.Width, PFelge2.Size.Height)
                    pic.DrawImage(imgCar, New Point(0, 0))
                End Using

                For Each Bild As Bitmap In {imgCar, imgCarSchatten, imgReifen1, imgReifen2, imgFelge1, imgFelge2}
                    Bild.Dispose()
                Next
                If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
                PResult.Image = imgResult

                ' Pfade erzeugen       
                Dim filesPath = Application.StartupPath & "\files"
                ' Names the same file that the Save below writes through Path.Combine; it is kept
                ' so that file can be deleted after a successful export.
                Dim pngImagePath = filesPath & "\HMICarD4\68167.png"

                ' Bild erzeugen
                PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68167.png"), ImageFormat.Png)

                ' Anzahl Objekte zählen
                d = 0
                ' Counts only files directly in the files folder, not those in its subfolders.
                For Each foundFile As String In Directory.GetFiles(filesPath, "*.*")
                    d += 1
                Next

                Try
                    ' Dateien kopieren [Quellpfad, Zielpfad]
                    CopyDirectoryContents(filesPath + "\_screens", selectedPath + "_screens")
                    ' The string from ToString is converted back to a number when added to Value.
                    ' With three files, 100 / 3 - 0.5 = 32.83 formats as 33. This is the only step
                    ' before the bar jumps to Maximum.
                    ProgressBar1.Value = ProgressBar1.Value + (100 / d - 0.5).ToString("00")
                    ' CopyDirectoryContents copies one level only, so each subfolder is named
                    ' here, and anything nested deeper is not copied. The top-level files are
                    ' copied last.
                    CopyDirectoryContents(filesPath + "\_utils", selectedPath + "_utils")
                    CopyDirectoryContents(filesPath + "\backup", selectedPath + "backup")
                    CopyDirectoryContents(filesPath + "\HMICarD4", selectedPath + "HMICarD4")
                    CopyDirectoryContents(filesPath + "\splashscreens", selectedPath + "splashscreens")
                    CopyDirectoryContents(filesPath, selectedPath)
                    ProgressBar1.Value = ProgressBar1.Maximum
                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." & vbCr & vbCr &
                                    "- GALRAVIO mindestens 2 Minuten laufen lassen" & vbCr &
                                    "- SD-Karte einstecken und Anweisungen folgen" & vbCr &
                                    "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Progressmeter zurück auf 0
                    ProgressBar1.Value = 0
                    ' Runs only on success; if a copy throws, the Catch skips this, so the
                    ' generated PNG stays in HMICarD4 and the bar keeps its value.
                    If System.IO.File.Exists(pngImagePath) Then
                        System.IO.File.Delete(pngImagePath)
                    End If

                Catch ex As Exception
                    ' Catches only failures inside the Try. Errors from building or saving the
                    ' composite, or from counting files, happen before it and are not caught here.
                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message, "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


            End If

            ' Disposes the folder dialog, which was created in this handler.
            .Dispose()
        End With
    End Sub

    ' Copy complete directory
    Private Sub CopyDirectoryContents(ByVal sourcePath As String, ByVal destinationPath As String)

        ' If the source directory does not exist, do nothing
        If Not System.IO.Directory.Exists(sourcePath) Then
            ' A missing source folder is skipped silently, so an absent subfolder does not stop
            ' the export.
            Exit Sub
        End If

        ' If the destination directory does not exist, create it
        If Not System.IO.Directory.Exists(destinationPath) Then
            ' CreateDirectory also creates any missing parent folders of the destination.
            System.IO.Directory.CreateDirectory(destinationPath)
        End If

        ' Get a list of files in the source directory
        Dim sourceFiles As String() = System.IO.Directory.GetFiles(sourcePath, "*.*", System.IO.SearchOption.TopDirectoryOnly)

        ' Copy each file in the source directory to the destination directory, unless it already exists
        For Each sourceFilePath As String In sourceFiles
            Dim sourceFile As New System.IO.FileInfo(sourceFilePath)
            ' The destination keeps the source file's name and extension.
            Dim destinationFilePath As String = System.IO.Path.Combine(destinationPath, sourceFile.Name)
            ' Existing destination files are never overwritten. This check also stops File.Copy
            ' from throwing, since File.Copy without the overwrite flag fails when the target
            ' exists.
            If System.IO.File.Exists(destinationFilePath) Then
                ' Skip the file, as it already exists
            Else
                System.IO.File.Copy(sourceFilePath, destinationFilePath)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Builds a rounded-rectangle path from four arcs and four edges and makes it the panel's
    ''' Region, so drawing and mouse input outside the path are clipped away.
    ''' </summary>
    Private Sub roundCorners(ByVal obj As Panel)
        obj.BackColor = Color.Black
        Dim r As GraphicsPath = New GraphicsPath()
        r.StartFigure()
        r.AddArc(New Rectangle(0, 0, 15, 15), 180, 90)
        r.AddLine(15, 0, obj.Width - 15, 0)
        r.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        r.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        ' The top corners and the bottom-left corner use a 15×15 arc box; this bottom-right arc
        ' uses 20×20.
        r.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        r.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        r.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)
        r.CloseFigure()
        ' The Region clips to the closed figure; CloseFigure on the line above joins the last arc
        ' back to the start.
        obj.Region = New Region(r)
    End Sub
End Class
