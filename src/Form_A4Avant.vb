' Lets the user style a car preview built from stacked picture boxes (body, shadow, two tyres, two
' rims) by changing ride height, rim size, body colour and rim image. The height buttons move body
' and shadow in 2-pixel steps between Y=33 and Y=43, and the rim buttons apply fixed sizes and
' positions. Saving and exporting both flatten the layers into a new 377×198 bitmap, using offsets
' taken from the body's Y and the rim width, and show it in PResult. Export also writes that image
' into files\HMICarD4 and copies the files folder tree to a chosen folder.
Imports System.IO

Public Class Form_A4Avant

    ''' <summary>
    ''' Holds the last imported rim image, which both rim boxes show, so it can be disposed when a
    ''' newer import replaces it.
    ''' </summary>
    Private Property PicCopy As Image
    ''' <summary>
    ''' Number of top-level files in the export source folder; it sets the size of the progress bar
    ''' step.
    ''' </summary>
    Dim d As Integer
    Dim myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

    'BEIM SCHLIEßEN DER FORM
    Private Sub Form_A4Avant_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'ENABLE BB 
        Main.IsAccessible = True

        'HIDE ME
        Me.Hide()

    End Sub

    'FORM LOAD
    Private Sub Form_A4Avant_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'PANEL 2 TRANSPARENZ
        Panel2.BackColor = Color.FromArgb(30, 255, 255, 255)

        'TITELANZEIGE VERSIONEN
        Me.Text = "GALRAVIO-Cardesigner | Audi A4 (8K) Avant"
        ' FileVersion comes from the executable's version resource.
        copyright.Text = "© 2023 WelreRia.com | V" & myFileVersionInfo.FileVersion

        'AUF RICHTIGE HÖHE POSITIONIEREN
        If PCar.Location.Y = 33 Then
            ' Y=33 is the highest position allowed, so only lowering is offered; at any other
            ' start position both buttons keep their designer state.
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If

    End Sub

    'FAHRZEUG HÖHERLEGEN
    Private Sub BtnHoch_Click(sender As Object, e As EventArgs) Handles BtnHoch.Click

        'POSITIONIEREN
        PCar.Top -= 2
        ' The shadow moves with the body so both stay aligned, since the composite draws both at
        ' (0,0).
        PCarSchatten.Top -= 2

        'BUTTON AKTIVIEREN
        BtnHoch.Enabled = True
        ' Both buttons are enabled first and then restricted at the limits, so between the limits
        ' both stay usable: from Y=43 one click up gives 41, no branch matches, and both remain
        ' enabled.
        BtnRunter.Enabled = True

        'PRÜFEN
        If PCar.Location.Y = 33 Then
            ' Reaching Y=33 blocks further raising.
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 43 Then
            BtnHoch.Enabled = True
            ' Reaching Y=43 blocks further lowering.
            BtnRunter.Enabled = False
        End If

        ' Forces an immediate repaint so the moved layers show at once.
        Me.Refresh()

    End Sub

    'FAHRZEUG TIEFERLEGEN
    Private Sub BtnRunter_Click(sender As Object, e As EventArgs) Handles BtnRunter.Click

        'POSITIONIEREN
        PCar.Top += 2
        ' Shadow follows the body downward, mirroring the raise handler.
        PCarSchatten.Top += 2

        'BUTTON AKTIVIEREN
        BtnHoch.Enabled = True
        ' Same limit logic as raising: from Y=33 one click down gives 35 and both buttons become
        ' enabled.
        BtnRunter.Enabled = True

        'PRÜFEN
        If PCar.Location.Y = 33 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 43 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If

        Me.Refresh()

    End Sub

    'FELGEN 18"
    Private Sub Btn18_Click(sender As Object, e As EventArgs) Handles Btn18.Click

        'FELGE FORMATIEREN
        PFelge1.Size = New Size(43, 40)
        ' Each larger rim grows by 2 pixels in width and height and moves 1 pixel left and up so
        ' its centre stays put, e.g. 43×40 at (76,136) against 45×42 at (75,135). The width also
        ' selects the offsets used when composing.
        PFelge1.Location = New Point(76, 136)
        PFelge2.Size = New Size(43, 40)
        PFelge2.Location = New Point(311, 137)

        Me.Refresh()

    End Sub

    'FELGEN 19"
    Private Sub Btn19_Click(sender As Object, e As EventArgs) Handles Btn19.Click

        'FELGE FORMATIEREN
        PFelge1.Size = New Size(45, 42)
        ' 19-inch step: 45×42, shifted one pixel up and left from the 18-inch values.
        PFelge1.Location = New Point(75, 135)
        PFelge2.Size = New Size(45, 42)
        PFelge2.Location = New Point(310, 136)

        Me.Refresh()

    End Sub

    'FELGEN 20"
    Private Sub Btn20_Click(sender As Object, e As EventArgs) Handles Btn20.Click

        'FELGE FORMATIEREN
        PFelge1.Size = New Size(47, 44)
        ' 20-inch step: 47×44.
        PFelge1.Location = New Point(74, 134)
        PFelge2.Size = New Size(47, 44)
        PFelge2.Location = New Point(309, 135)

        Me.Refresh()

    End Sub

    'FELGEN 21"
    Private Sub Btn21_Click(sender As Object, e As EventArgs) Handles Btn21.Click

        'FELGE FORMATIEREN
        PFelge1.Size = New Size(49, 46)
        ' 21-inch step: 49×46, the largest width the composition handles.
        PFelge1.Location = New Point(73, 133)
        PFelge2.Size = New Size(49, 46)
        PFelge2.Location = New Point(308, 134)

        Me.Refresh()

    End Sub

    'ERGEBNIS AUF SPEICHERN
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        Dim PWagen As Bitmap
        ' PosY is how far the body sits below its highest position. Wheels are drawn at 97 - PosY
        ' while the body stays at (0,0), so at Y=39 PosY is 6 and the tyres land at y=91, raised
        ' relative to the body as if lowered.
        Dim AutoY As Integer = PCar.Location.Y
        Dim PosY As Integer = AutoY - 33
        ' Each layer is copied into a new Bitmap, so disposing the copies afterwards leaves the
        ' picture boxes' images intact.
        PWagen = New Bitmap(PCar.Image)
        Dim PWagenSchatten As Bitmap
        PWagenSchatten = New Bitmap(PCarSchatten.Image)
        Dim Reifen1 As Bitmap
        Reifen1 = New Bitmap(Me.PReifen1.Image)
        Dim Reifen2 As Bitmap
        Reifen2 = New Bitmap(Me.PReifen2.Image)
        Dim Felge1 As Bitmap
        Felge1 = New Bitmap(Me.PFelge1.Image)
        Dim Felge2 As Bitmap
        Felge2 = New Bitmap(Me.PFelge2.Image)
        Dim Ergebnis As Bitmap
        ' Fixed canvas size. Layers go down shadow first, then tyres, rims, and the body last so
        ' it covers the wheel tops.
        Ergebnis = New Bitmap(377, 198)

        Dim PosFV As Integer
        Dim PosFH As Integer
        Dim PosFVx As Integer
        Dim PosFHx As Integer
        ' Rim width picks the rim offsets: width 45 puts the front rim at x=42, y=102 - PosY and
        ' the rear at x=277. A width not listed leaves all four offsets at zero.
        Select Case Me.PFelge1.Size.Width
            Case 43
                PosFV = 43 : PosFH = 103 : PosFVx = 278 : PosFHx = 103
            Case 45
                PosFV = 42 : PosFH = 102 : PosFVx = 277 : PosFHx = 102
            Case 47
                PosFV = 41 : PosFH = 101 : PosFVx = 276 : PosFHx = 101
            Case 49
                PosFV = 40 : PosFH = 100 : PosFVx = 275 : PosFHx = 100
        End Select

        ' Using releases the Graphics before the bitmap is handed to PResult.
        Using grfcover As Graphics = Graphics.FromImage(Ergebnis)
            grfcover.DrawImage(PWagenSchatten, New Point(0, 0))

            'Reifen 1 X,Y
            grfcover.DrawImage(Reifen1, New Point(36, 97 - PosY))

            'Reifen 2 X,Y
            grfcover.DrawImage(Reifen2, New Point(271, 97 - PosY))

            'Felge 1 X,Y
            grfcover.DrawImage(Felge1, PosFV, PosFH - PosY, Me.PFelge1.Size.Width, Me.PFelge1.Size.Height)

            'Felge 2 X,Y
            grfcover.DrawImage(Felge2, PosFVx, PosFHx - PosY, Me.PFelge2.Size.Width, Me.PFelge2.Size.Height)

            'Fahrzeug X,Y
            grfcover.DrawImage(PWagen, New Point(0, 0))

        End Using

        ' Only the temporary copies are disposed; Ergebnis lives on as PResult's image.
        For Each Bild As Bitmap In {PWagen, PWagenSchatten, Reifen1, Reifen2, Felge1, Felge2}
            Bild.Dispose()
        Next
        ' The previous composite is disposed before it is replaced, releasing its GDI+ memory.
        If Me.PResult.Image IsNot Nothing Then Me.PResult.Image.Dispose()
        'Bild
        Me.PResult.Image = Ergebnis

        With Me.SaveFileDialog1
            .RestoreDirectory = True
            ' Default file name offered in the save dialog.
            .FileName = "68157.png"
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            .Title = "Fahrzeug speichern - GALRAVIO-Cardesigner"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Saves PResult's image, which is the composite set just above.
                Me.PResult.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
            End If
        End With

    End Sub

    'ERGEBNIS AUF LADEN
    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click

        'Vars
        Dim loadFile As New OpenFileDialog()

        With loadFile

            .RestoreDirectory = True
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            ' Starts browsing in the felgenbeispiele folder beneath the program folder.
            .InitialDirectory = Application.StartupPath & "\felgenbeispiele"
            .FilterIndex = 1
            .Title = "Felgen importieren - GALRAVIO-Cardesigner"

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim previousRim As Image = Me.PicCopy
                ' Image.FromFile keeps the file open until the image is disposed, which is why the
                ' previous rim is released below.
                Me.PicCopy = System.Drawing.Image.FromFile(.FileName)
                Me.PFelge1.Image = Me.PicCopy
                Me.PFelge2.Image = Me.PicCopy
                ' The old rim is disposed only after both boxes point to the new one, so neither
                ' box is left showing a disposed image.
                If previousRim IsNot Nothing Then previousRim.Dispose()
            End If

            .Dispose()

        End With

        Me.Refresh()
    End Sub

    'FAHRZEUGFARBE HELL
    Private Sub CarHell_Click(sender As Object, e As EventArgs) Handles CarHell.Click

        'IMAGE AN PID/HINTERGRUND
        Me.PCar.Image = My.Resources.ResourceManager.GetObject("68157hell")

    End Sub

    'FAHRZEUGFARBE DUNKEL
    Private Sub CarDunkel_Click(sender As Object, e As EventArgs) Handles CarDunkel.Click

        'IMAGE AN PID/HINTERGRUND
        Me.PCar.Image = My.Resources.ResourceManager.GetObject("68157dunkel")

    End Sub

    'KOMPLETT EXPORTIEREN
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click

        Dim fbd As New FolderBrowserDialog
        With fbd

            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:"

            'GESAMTE FILES KOPIEREN
            If .ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim Laufwerk = fbd.SelectedPath
                ' A trailing separator is ensured because the subfolder paths below are built by
                ' plain concatenation: "D:\Export" becomes "D:\Export\", while "E:\" stays as it
                ' is.
                If Not Laufwerk.EndsWith(IO.Path.DirectorySeparatorChar) Then Laufwerk &= IO.Path.DirectorySeparatorChar

                'Bilder
                Dim PWagen As Bitmap
                Dim AutoY As Integer = PCar.Location.Y
                Dim PosY As Integer = AutoY - 33
                ' Builds the same composite as saving does, with identical offsets.
                PWagen = New Bitmap(PCar.Image)
                Dim PWagenSchatten As Bitmap
                PWagenSchatten = New Bitmap(PCarSchatten.Image)
                Dim Reifen1 As Bitmap
                Reifen1 = New Bitmap(Me.PReifen1.Image)
                Dim Reifen2 As Bitmap
                Reifen2 = New Bitmap(Me.PReifen2.Image)
                Dim Felge1 As Bitmap
                Felge1 = New Bitmap(Me.PFelge1.Image)
                Dim Felge2 As Bitmap
                Felge2 = New Bitmap(Me.PFelge2.Image)
                Dim Ergebnis As Bitmap
                Ergebnis = New Bitmap(377, 198)

                Dim PosFV As Integer
                Dim PosFH As Integer
                Dim PosFVx As Integer
                Dim PosFHx As Integer
                ' Same rim-width lookup as in saving.
                Select Case Me.PFelge1.Size.Width
                    Case 43
                        PosFV = 43 : PosFH = 103 : PosFVx = 278 : PosFHx = 103
                    Case 45
                        PosFV = 42 : PosFH = 102 : PosFVx = 277 : PosFHx = 102
                    Case 47
                        PosFV = 41 : PosFH = 101 : PosFVx = 276 : PosFHx = 101
                    Case 49
                        PosFV = 40 : PosFH = 100 : PosFVx = 275 : PosFHx = 100
                End Select

                Using grfcover As Graphics = Graphics.FromImage(Ergebnis)
                    grfcover.DrawImage(PWagenSchatten, New Point(0, 0))

                    'Reifen 1 X,Y
                    grfcover.DrawImage(Reifen1, New Point(36, 97 - PosY))

                    'Reifen 2 X,Y
                    grfcover.DrawImage(Reifen2, New Point(271, 97 - PosY))

                    'Felge 1 X,Y
                    grfcover.DrawImage(Felge1, PosFV, PosFH - PosY, Me.PFelge1.Size.Width, Me.PFelge1.Size.Height)

                    'Felge 2 X,Y
                    grfcover.DrawImage(Felge2, PosFVx, PosFHx - PosY, Me.PFelge2.Size.Width, Me.PFelge2.Size.Height)

                    'Fahrzeug X,Y
                    grfcover.DrawImage(PWagen, New Point(0, 0))

                End Using

                For Each Bild As Bitmap In {PWagen, PWagenSchatten, Reifen1, Reifen2, Felge1, Felge2}
                    Bild.Dispose()
                Next
                If Me.PResult.Image IsNot Nothing Then Me.PResult.Image.Dispose()
                Me.PResult.Image = Ergebnis

                'VERZEICHNIS FILES
                Dim myfolder As String = Application.StartupPath & "\files"

                'BILD ERSTELLEN
                Me.PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68157.png"), System.Drawing.Imaging.ImageFormat.Png)

                'ANZAHL FILES ZÄHLEN
                d = 0
                ' Counts only the top-level files of the files folder; subfolders are not
                ' included.
                For Each file As String In Directory.GetFiles(myfolder, "*.*")
                    d = d + 1
                Next

                ' Everything from copying to deleting the temporary image is guarded; the
                ' composite write above lies outside it.
                Try

                    'COPY files
                    CopyDirectoryContents(myfolder & "\_screens", Laufwerk & "_screens")
                    ' The progress step is derived from the file count d.
                    ProgressBar1.Value += ((100 / d) - 0.5).ToString("00")
                    CopyDirectoryContents(myfolder & "\_utils", Laufwerk & "_utils")
                    CopyDirectoryContents(myfolder & "\backup", Laufwerk & "backup")
                    ' This copy includes the composite just written into HMICarD4.
                    CopyDirectoryContents(myfolder & "\HMICarD4", Laufwerk & "HMICarD4")
                    CopyDirectoryContents(myfolder & "\splashscreens", Laufwerk & "splashscreens")
                    ' The top-level files go last. CopyDirectoryContents does not recurse, so each
                    ' subfolder is copied by its own call above.
                    CopyDirectoryContents(myfolder, Laufwerk)
                    ProgressBar1.Value = ProgressBar1.Maximum

                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." & vbCr & vbCr & "- GALRAVIO mindestens 2 Minuten laufen lassen" & vbCr & "- SD-Karte einstecken und Anweisungen folgen" & vbCr & "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    ' Resets the bar after the user confirms the message.
                    ProgressBar1.Value = 0

                    'File löschen
                    Dim TargetFile As String = myfolder & "\HMICarD4\68157.png"

                    ' The temporary composite is removed from the program folder after a
                    ' successful export; the copy in the target folder remains.
                    If (File.Exists(TargetFile)) Then
                        File.Delete(TargetFile)
                    End If

                Catch ex As Exception
                    ' On failure the message shows the exception text, and the temporary image and
                    ' progress value are left as they are.
                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message, "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If

            .Dispose()

        End With

    End Sub

    'COPY FILES
    Private Sub CopyDirectoryContents(ByVal sourcePath As String, ByVal destinationPath As String)

        Dim sourceInfo As FileInfo
        Dim destinationFileName As String
        Dim sourceFileName As String

        ' A missing source folder is skipped without an error.
        If (Not (Directory.Exists(sourcePath))) Then Exit Sub
        If (Not (Directory.Exists(destinationPath))) Then Directory.CreateDirectory(destinationPath)

        ' Copies only the files directly inside the folder. A file that already exists at the
        ' destination is left untouched, never overwritten.
        For Each sourceFileName In Directory.GetFiles(sourcePath, "*.*", SearchOption.TopDirectoryOnly)
            sourceInfo = New FileInfo(sourceFileName)
            destinationFileName = Path.Combine(destinationPath, sourceInfo.Name)
            If (Not (File.Exists(destinationFileName))) Then
                File.Copy(sourceFileName, destinationFileName)
            End If
        Next

    End Sub

    'ROUNDCORNERS
    Private Sub roundCorners(ByVal obj As System.Windows.Forms.Panel)

        ' Clips the panel to a rounded outline: corner arcs joined by straight edges, with a black
        ' back colour.
        obj.BackColor = Color.Black
        Dim path As New Drawing2D.GraphicsPath
        path.StartFigure()
        ' The top-left arc starts at 180 degrees and sweeps 90; each later arc continues clockwise
        ' around the panel.
        path.AddArc(New Rectangle(0, 0, 15, 15), 180, 90)
        path.AddLine(15, 0, obj.Width - 15, 0)
        path.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        path.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        path.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        path.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        path.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)
        path.CloseFigure()
        ' The Region limits both painting and mouse hit-testing to the path.
        obj.Region = New Region(path)

    End Sub

End Class
