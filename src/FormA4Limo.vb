''' <summary>
''' Previews an Audi A4 limousine whose ride height and rim size can be changed, and builds a flat
''' PNG of the current look. The up/down buttons move the car and its shadow together, and the rim
''' buttons resize and reposition both rim boxes. Save and export share one compositing routine: it
''' copies each layer, draws them into a 378×197 bitmap that PResult then owns, and either saves
''' that bitmap or places it in the files folder before copying that folder to a chosen drive. An
''' imported rim image is shared by both rim boxes and kept in PicCopy so it can be disposed when
''' replaced.
''' </summary>
Public Class FormA4Limo

    ''' <summary>
    ''' Declared without a type, so it is an Object read through late binding; it holds the version
    ''' data of the running executable, shown in the footer.
    ''' </summary>
    Private myFileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

    ''' <summary>
    ''' Last imported rim image, assigned to both rim boxes; kept so the next import can dispose it.
    ''' </summary>
    Private Property PicCopy As Image

    ''' <summary>
    ''' Number of files directly in the files folder, used to size the single progress step during
    ''' export.
    ''' </summary>
    Private d As Integer

    ''' <summary>
    ''' Sets IsAccessible on Main back to True and hides the form; the close itself is not cancelled
    ''' here.
    ''' </summary>
    Private Sub FormA4Limo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Main.IsAccessible = True
        Me.Hide()
    End Sub

    Private Sub FormA4Limo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Alpha 30 gives the panel a faint translucent white over whatever lies behind it.
        Panel2.BackColor = Color.FromArgb(30, 255, 255, 255)
        Text = "GALRAVIO-Cardesigner | Audi A4 (8K) Limousine"
        copyright.Text = "© 2023 WelreRia.com | V" & myFileVersionInfo.FileVersion

        ' If the designer places the car at the upper limit, "up" starts disabled.
        If PCar.Location.Y = 35 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Raises the car and its shadow by 2 px together, so they never drift apart.
    ''' </summary>
    Private Sub BtnHoch_Click(sender As Object, e As EventArgs) Handles BtnHoch.Click
        PCar.Top = PCar.Top - 2
        PCarSchatten.Top = PCarSchatten.Top - 2
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True
        ' Limits are tested by exact equality, so the start Y must share parity with 35 and 45;
        ' e.g. from 41, clicks reach 39, 37, 35 and the button then disables.
        If PCar.Location.Y = 35 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 45 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Mirror of BtnHoch_Click: moves both images 2 px down and applies the same limits at Y 35 and
    ''' 45.
    ''' </summary>
    Private Sub BtnRunter_Click(sender As Object, e As EventArgs) Handles BtnRunter.Click
        PCar.Top = PCar.Top + 2
        PCarSchatten.Top = PCarSchatten.Top + 2
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True
        If PCar.Location.Y = 35 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 45 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Each larger rim adds 2 px to width and height and moves 1 px up and left, so the centre
    ''' stays put: 76 + 43/2 = 75 + 45/2 = 97.5.
    ''' </summary>
    Private Sub Btn18_Click(sender As Object, e As EventArgs) Handles Btn18.Click
        PFelge1.Size = New System.Drawing.Size(43, 40)
        PFelge1.Location = New System.Drawing.Point(76, 136)
        PFelge2.Size = New System.Drawing.Size(43, 40)
        PFelge2.Location = New System.Drawing.Point(311, 137)
        Me.Refresh()
    End Sub

    Private Sub Btn19_Click(sender As Object, e As EventArgs) Handles Btn19.Click
        PFelge1.Size = New System.Drawing.Size(45, 42)
        PFelge1.Location = New System.Drawing.Point(75, 135)
        PFelge2.Size = New System.Drawing.Size(45, 42)
        PFelge2.Location = New System.Drawing.Point(310, 136)
        Me.Refresh()
    End Sub

    Private Sub Btn20_Click(sender As Object, e As EventArgs) Handles Btn20.Click
        PFelge1.Size = New System.Drawing.Size(47, 44)
        PFelge1.Location = New System.Drawing.Point(74, 134)
        PFelge2.Size = New System.Drawing.Size(47, 44)
        PFelge2.Location = New System.Drawing.Point(309, 135)
        Me.Refresh()
    End Sub

    Private Sub Btn21_Click(sender As Object, e As EventArgs) Handles Btn21.Click
        PFelge1.Size = New System.Drawing.Size(49, 46)
        PFelge1.Location = New System.Drawing.Point(73, 133)
        PFelge2.Size = New System.Drawing.Size(49, 46)
        PFelge2.Location = New System.Drawing.Point(308, 134)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Platzhalter is the car's offset from Y = 33; e.g. Y = 35 gives 2 and Y = 45 gives 12.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Dim Y As Integer = PCar.Location.Y
        Dim Platzhalter As Integer = Y - 33

        ' Screenshot erstellen
        Dim BG As Bitmap
        Dim GG As Bitmap
        Dim BFelge1 As Bitmap
        Dim GFelge1 As Integer
        Dim HFelge1 As Integer
        Dim BFelge2 As Bitmap
        Dim GFelge2 As Integer
        Dim HFelge2 As Integer
        Dim G_Vorn As Bitmap
        Dim G_Hinten As Bitmap
        Dim G_Schatten As Bitmap

        ' The layers are copied into new bitmaps so they can be disposed below without touching
        ' the images shown in the picture boxes.
        BG = New Bitmap(PCar.Image)
        G_Schatten = New Bitmap(PCarSchatten.Image)
        G_Vorn = New Bitmap(PReifen1.Image)
        G_Hinten = New Bitmap(PReifen2.Image)
        BFelge1 = New Bitmap(PFelge1.Image)
        BFelge2 = New Bitmap(PFelge2.Image)
        GG = New Bitmap(378, 197)

        'Felgenposition
        If PFelge1.Size.Width = 43 Then
            '18"
            GFelge1 = 43
            ' Composite coordinates are the on-form rim positions shifted by about 33 px (76 → 43,
            ' 136 → 103), and each larger size moves 1 px up and left as on the form.
            HFelge1 = 103
            GFelge2 = 278
            HFelge2 = 103
        ElseIf PFelge1.Size.Width = 45 Then
            '19"
            GFelge1 = 42
            HFelge1 = 102
            GFelge2 = 277
            HFelge2 = 102

        ElseIf PFelge1.Size.Width = 47 Then
            '20"
            GFelge1 = 41
            HFelge1 = 101
            GFelge2 = 276
            HFelge2 = 101
        ElseIf PFelge1.Size.Width = 49 Then
            '21"
            GFelge1 = 40
            HFelge1 = 100
            GFelge2 = 275
            HFelge2 = 100
        End If

        'Bild vorbereiten
        Using Picture As Graphics = Graphics.FromImage(GG)
            ' Drawn bottom to top: shadow, tyres, rims, then the car last, so the body covers the
            ' wheel layers wherever it is opaque. The car sits at (0,0) in the composite, so a
            ' lowered car is shown by lifting the wheels instead; Y = 45 puts the front tyre at
            ' (36, 85).
            Picture.DrawImage(G_Schatten, New Point(0, 0))
            Picture.DrawImage(G_Vorn, New Point(36, 97 - Platzhalter))
            Picture.DrawImage(G_Hinten, New Point(271, 97 - Platzhalter))
            ' If the rim width matches none of the four sizes, GFelge and HFelge stay 0, and the
            ' rims are drawn at x 0.
            Picture.DrawImage(BFelge1, GFelge1, HFelge1 - Platzhalter, PFelge1.Size.Width, PFelge1.Size.Height)
            Picture.DrawImage(BFelge2, GFelge2, HFelge2 - Platzhalter, PFelge2.Size.Width, PFelge2.Size.Height)
            Picture.DrawImage(BG, New Point(0, 0))
        End Using
        ' Only the temporary copies are released; GG lives on as PResult.Image.
        For Each Bild As Bitmap In {BG, G_Schatten, G_Vorn, G_Hinten, BFelge1, BFelge2}
            Bild.Dispose()
        Next
        ' The previous composite is disposed before being replaced, so repeated saves do not pile
        ' up bitmaps.
        If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
        PResult.Image = GG


        'Dialog Fenster
        With SaveFileDialog1
            'SaveFileDialog1
            .RestoreDirectory = True
            .FileName = "68158.png"
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            .Title = "Fahrzeug speichern - GALRAVIO-Cardesigner"

            ' Only an OK result writes the file; cancelling still leaves the new composite in
            ' PResult.
            If .ShowDialog = DialogResult.OK Then
                'Bild speichern
                PResult.Image.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Png)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads a PNG from the felgenbeispiele folder next to the program and shows it as both rims.
    ''' </summary>
    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click
        ' Import Funktion
        Dim objfrmimportpicture As New OpenFileDialog
        With objfrmimportpicture
            .RestoreDirectory = True
            .CheckFileExists = True
            .ShowReadOnly = False
            'Anzeige: PNG Bilder
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .InitialDirectory = Application.StartupPath & "\felgenbeispiele"
            .FilterIndex = 1
            .Title = "Felgen importieren - GALRAVIO-Cardesigner"

            'falls ein gültiges Foto ausgewählt wurde
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The old image is kept until both boxes point at the new one, so neither box is
                ' left holding a disposed image.
                Dim previousRim As Image = PicCopy
                'Image aus dem Foto erstellen
                PicCopy = Image.FromFile(.FileName)

                'In die Bildbox schieben
                PFelge1.Image = PicCopy
                PFelge2.Image = PicCopy
                If previousRim IsNot Nothing Then previousRim.Dispose()
            End If

            ' The dialog was created here, so it is disposed here after use.
            .Dispose()
        End With

        Me.Refresh()


    End Sub

    ''' <summary>
    ''' The resource is looked up by name and returns Object, which is implicitly converted to an
    ''' Image for the PictureBox.
    ''' </summary>
    Private Sub CarHell_Click(sender As Object, e As EventArgs) Handles CarHell.Click
        PCar.Image = My.Resources.ResourceManager.GetObject("68158hell")
    End Sub

    Private Sub CarDunkel_Click(sender As Object, e As EventArgs) Handles CarDunkel.Click
        PCar.Image = My.Resources.ResourceManager.GetObject("68158dunkel")
    End Sub

    ''' <summary>
    ''' Builds the same composite as BtnSave_Click, writes it into files\HMICarD4, copies the files
    ''' tree to the chosen folder, then removes that composite from the local files folder.
    ''' </summary>
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        Dim objfrmFolderDialog As New FolderBrowserDialog
        With objfrmFolderDialog
            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:"

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim mySelectedPath As String = .SelectedPath
                ' The target paths below are built by plain concatenation, so a trailing separator
                ' is required; "D:\Export" becomes "D:\Export\", while a drive root such as "E:\"
                ' already has one.
                If Not mySelectedPath.EndsWith(IO.Path.DirectorySeparatorChar) Then mySelectedPath &= IO.Path.DirectorySeparatorChar

                Dim Y As Integer = PCar.Location.Y
                Dim Platzhalter As Integer = Y - 33

                ' Screenshot erstellen
                Dim BG As Bitmap
                Dim GG As Bitmap
                Dim BFelge1 As Bitmap
                Dim GFelge1 As Integer
                Dim HFelge1 As Integer
                Dim BFelge2 As Bitmap
                Dim GFelge2 As Integer
                Dim HFelge2 As Integer
                Dim G_Vorn As Bitmap
                Dim G_Hinten As Bitmap
                Dim G_Schatten As Bitmap
                Dim readFilePath as string

                ' Same layering and rim table as BtnSave_Click; a change to one must be mirrored
                ' in the other.
                BG = New Bitmap(PCar.Image)
                G_Schatten = New Bitmap(PCarSchatten.Image)
                G_Vorn = New Bitmap(PReifen1.Image)
                G_Hinten = New Bitmap(PReifen2.Image)
                BFelge1 = New Bitmap(PFelge1.Image)
                BFelge2 = New Bitmap(PFelge2.Image)
                GG = New Bitmap(378, 197)

                'Felgenposition
                If PFelge1.Size.Width = 43 Then
                    '18"
                    GFelge1 = 43
                    HFelge1 = 103
                    GFelge2 = 278
                    HFelge2 = 103
                ElseIf PFelge1.Size.Width = 45 Then
                    '19"
                    GFelge1 = 42
                    HFelge1 = 102
                    GFelge2 = 277
                    HFelge2 = 102

                ElseIf PFelge1.Size.Width = 47 Then
                    '20"
                    GFelge1 = 41
                    HFelge1 = 101
                    GFelge2 = 276
                    HFelge2 = 101
                ElseIf PFelge1.Size.Width = 49 Then
                    '21"
                    GFelge1 = 40
                    HFelge1 = 100
                    GFelge2 = 275
                    HFelge2 = 100
                End If

                'Bild vorbereiten
                Using Picture As Graphics = Graphics.FromImage(GG)
                    Picture.DrawImage(G_Schatten, New Point(0, 0))
                    Picture.DrawImage(G_Vorn, New Point(36, 97 - Platzhalter))
                    Picture.DrawImage(G_Hinten, New Point(271, 97 - Platzhalter))

                    Picture.DrawImage(BFelge1, GFelge1, HFelge1 - Platzhalter, PFelge1.Size.Width, PFelge1.Size.Height)
                    Picture.DrawImage(BFelge2, GFelge2, HFelge2 - Platzhalter, PFelge2.Size.Width, PFelge2.Size.Height)
                    Picture.DrawImage(BG, New Point(0, 0))
                End Using

                For Each Bild As Bitmap In {BG, G_Schatten, G_Vorn, G_Hinten, BFelge1, BFelge2}
                    Bild.Dispose()
                Next
                If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
                PResult.Image = GG

                ' 68158.png im Verzeichnis "HMICarD4" ablegen
                readFilePath = Application.StartupPath & "\files"
                ' Written straight into the HMICarD4 folder, so the copy step below carries it to
                ' the target with the other files.
                PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68158.png"), Imaging.ImageFormat.Png)

                ' Anzahl Datein im Quellverzeichnis (source) ermitteln
                d = 0
                ' GetFiles without a search option counts only files directly in the files folder,
                ' not in its subfolders.
                For Each File In System.IO.Directory.GetFiles(readFilePath, "*.*")
                    d = d + 1
                Next

                ' Alle Dateien im zuvor übergebenen Speicherort kopieren lassen
                Try
                    ' The five named subfolders are copied first and the top-level files last;
                    ' each copy is non-recursive, so deeper folders are not carried over.
                    CopyDirectoryContents(readFilePath & "\_screens", mySelectedPath & "_screens")
                    ' The Double result is formatted as a two-digit string and implicitly
                    ' converted back when added to Value; e.g. d = 3 gives 100/3 − 0.5 = 32.83,
                    ' "33" and Value 33. This is the only step; the bar is filled to Maximum after
                    ' the copies.
                    ProgressBar1.Value += (100 / d - 0.5).ToString("00")
                    CopyDirectoryContents(readFilePath & "\_utils", mySelectedPath & "_utils")
                    CopyDirectoryContents(readFilePath & "\backup", mySelectedPath & "backup")
                    CopyDirectoryContents(readFilePath & "\HMICarD4", mySelectedPath & "HMICarD4")
                    CopyDirectoryContents(readFilePath & "\splashscreens", mySelectedPath & "splashscreens")

                    CopyDirectoryContents(readFilePath, mySelectedPath)

                    ' Progressbar komplett füllen (weil ggf. Rundungsfehler bei DOuble prozentual)
                    ProgressBar1.Value = ProgressBar1.Maximum
                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." & vbCr & vbCr & "- GALRAVIO mindestens 2 Minuten laufen lassen" & vbCr & "- SD-Karte einstecken und Anweisungen folgen" & vbCr & "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' Prozentzähler nach Beendigung wieder auf 0 zurücksetzen
                    ProgressBar1.Value = 0

                    ' Nach Fertigstellung: Bild 68158.png im Verzeichnis "HMICarD4" löschen
                    Dim Pfad As String = readFilePath & "\HMICarD4\68158.png"
                    ' Only the local copy is deleted; the one copied to the target stays. If any
                    ' earlier step throws, this line is skipped and the file remains.
                    If System.IO.File.Exists(Pfad) = True Then
                        System.IO.File.Delete(Pfad)
                    End If
                Catch ex As Exception
                    ' Any IO error from saving or copying ends up here and is shown only in a
                    ' message box; the progress bar is not reset on this path.
                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message, "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Copies only the files directly inside sourcePath into destinationPath, creating the
    ''' destination if needed and keeping any file that already exists there.
    ''' </summary>
    Private Sub CopyDirectoryContents(sourcePath As String, destinationPath As String)
        ' A missing source folder is not an error: the call returns quietly, so the export still
        ' succeeds without it.
        If Not System.IO.Directory.Exists(sourcePath) Then Return

        'Wenn Zielverzeichnis nicht exisiert, dann erstellen
        If Not System.IO.Directory.Exists(destinationPath) Then
            System.IO.Directory.CreateDirectory(destinationPath)
        End If

        Dim oFile As System.IO.FileInfo 'In dieser Variable wird eine einzelne Datei abgelegt
        Dim sDestinationFilePath As String 'In dieser Variable wird der Zielpfad der Datei abgelegt

        For Each sNewPath In System.IO.Directory.GetFiles(sourcePath, "*.*", System.IO.SearchOption.TopDirectoryOnly)
            oFile = New System.IO.FileInfo(sNewPath) 'Datei unter dem aktuellen Pfad liegt in oFile

            sDestinationFilePath = System.IO.Path.Combine(destinationPath, oFile.Name) 'Zielpfad zusammenstellen

            'Wenn Datei vorhanden, abbrechen und zur nächsten Datei springen
            'Wenn nicht vorhanden, Datei kopieren
            If Not System.IO.File.Exists(sDestinationFilePath) Then
                ' Existing target files are never overwritten, so an older file with the same name
                ' stays on the card.
                System.IO.File.Copy(sNewPath, sDestinationFilePath)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Paints the panel black and clips it to a rounded outline through its Region; drawing outside
    ''' the outline is cut away.
    ''' </summary>
    Private Sub roundCorners(obj As Panel)
        obj.BackColor = Color.Black

        Dim path = New Drawing2D.GraphicsPath
        path.StartFigure()
        path.AddArc(New Rectangle(0, 0, 15, 15), 180, 90)
        path.AddLine(15, 0, obj.Width - 15, 0)
        path.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        path.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        ' Three corners use arcs in 15 px squares and this bottom-right corner one in a 20 px
        ' square; AddLine joins the arcs, and CloseFigure closes the outline back to the start.
        path.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        path.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        path.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)

        path.CloseFigure()

        obj.Region = New Region(path)
    End Sub


End Class
