' A Windows Forms editor that stacks picture boxes (body, shadow, two tyres, two rims) and lets
' the user raise or lower the body in 2-pixel steps between Y 35 and 45, choose one of four rim
' sizes or load a PNG rim, and switch between two body images. Saving and exporting both flatten
' the parts onto a 378×195 bitmap, using the body's Y position as an offset so that the wheels
' follow the ride height, and show the result in PResult. Export then writes that composite into
' the files\HMICarD4 folder under the startup path and copies the files tree to a chosen folder
' without overwriting anything. After a successful copy it deletes the written PNG again.
Imports System.IO
Imports System.Drawing.Imaging

Public Class Form_A6Limo
    ''' <summary>
    ''' Holds the most recently imported rim image, which both rim boxes share; it is kept so that
    ''' BtnOpen_Click can dispose the old image once both boxes show the new one.
    ''' </summary>
    Private Property PicCopy As Image
    ''' <summary>
    ''' Count of top-level files in the files folder, set during export and used only as the divisor
    ''' for the progress step.
    ''' </summary>
    Private d As Integer
    ''' <summary>
    ''' Declared without As, so the field is typed Object and FileVersion is read late-bound in the
    ''' Load handler.
    ''' </summary>
    Private myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

    Private Sub Form_A6Limo_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Clears the flag on Main before hiding; the close itself is not cancelled here.
        Main.IsAccessible = True
        Me.Hide()

    End Sub

    Private Sub Form_A6Limo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Transparente Panels ermöglichen
        Panel2.BackColor = Color.FromArgb(30, 255, 255, 255)
        Me.Text = "GALRAVIO-Cardesigner | Audi A6 (4G) Limousine"
        ' The label ends with the executable's file version, read from its version resource.
        copyright.Text = "© 2023 WelreRia.com | V" & myFileVersionInfo.FileVersion

        ' Grenze für heben und senken der Fahrgestellhöhe
        If PCar.Location.Y = 35 Then
            ' On load only the upper stop is checked, so if the designer places the body at Y 35,
            ' raising is blocked from the start.
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If
    End Sub

    Private Sub BtnHoch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHoch.Click

        ' Auto höherlegen
        PCar.Top = PCar.Top - 2
        PCarSchatten.Top = PCarSchatten.Top - 2
        ' Both buttons are enabled first and a limit then disables one, so any height strictly
        ' between 35 and 45 leaves both usable. Example: from Y 37 a click gives 35 and disables
        ' BtnHoch. The stops use exact equality, so they rely on positions reached in 2-pixel
        ' steps.
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        ' Grenze für heben und senken der Fahrgestellhöhe
        If PCar.Location.Y = 35 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 45 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If
        ' Forces an immediate repaint of the form and its children so the moved boxes redraw
        ' together.
        Refresh()
    End Sub

    Private Sub BtnRunter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRunter.Click

        ' Auto runterlegen
        PCar.Top = PCar.Top + 2
        PCarSchatten.Top = PCarSchatten.Top + 2
        ' Mirror of BtnHoch_Click: a higher Top moves the body down, e.g. from Y 43 one click
        ' gives 45, which disables BtnRunter.
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        ' Grenze für heben und senken der Fahrgestellhöhe
        If PCar.Location.Y = 35 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 45 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If
        Refresh()
    End Sub

    Private Sub Btn18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn18.Click

        ' Felgen 18"
        PFelge1.Size = New Size(43, 40)
        ' Each size step grows both rims by 2×2 and shifts them 1 pixel up and left, so the centre
        ' stays put: 18" is 43×40 at (77,136), 19" is 45×42 at (76,135). The right rim sits one
        ' pixel lower than the left. The width set here is the key that save and export use to
        ' choose canvas positions.
        PFelge1.Location = New Point(77, 136)
        PFelge2.Size = New Size(43, 40)
        PFelge2.Location = New Point(311, 137)
        Refresh()
    End Sub

    Private Sub Btn19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn19.Click

        ' Felgen 19"
        PFelge1.Size = New Size(45, 42)
        ' 19" step: 2 pixels larger and 1 pixel up-left compared with 18".
        PFelge1.Location = New Point(76, 135)
        PFelge2.Size = New Size(45, 42)
        PFelge2.Location = New Point(310, 136)
        Refresh()
    End Sub

    Private Sub Btn20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn20.Click

        ' Felgen 20"
        PFelge1.Size = New Size(47, 44)
        ' 20" step, continuing the same 2-pixel growth.
        PFelge1.Location = New Point(75, 134)
        PFelge2.Size = New Size(47, 44)
        PFelge2.Location = New Point(309, 135)
        Refresh()
    End Sub

    Private Sub Btn21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn21.Click

        ' Felgen 21"
        PFelge1.Size = New Size(49, 46)
        ' 21" step, the largest size the save and export tables handle.
        PFelge1.Location = New Point(74, 133)
        PFelge2.Size = New Size(49, 46)
        PFelge2.Location = New Point(308, 134)
        Refresh()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click

        ' Offset zur Höhe des Fahrzeugs berechnen, sodass Schatten und Reifen immer passend dazu
        Dim ycar As Integer
        Dim offset As Integer
        ycar = PCar.Location.Y
        ' The offset is 2 at the top stop (Y 35) and 12 at the bottom (Y 45). The body is drawn at
        ' (0,0) on the canvas, so the tyres go to 97-2=95 or 97-12=85. A lower body therefore
        ' pulls the wheels up into the arches relative to it.
        offset = ycar - 33

        ' Positionen der einzelnen Parts festlegen
        Dim bitAuto As Bitmap = New Bitmap(PCar.Image)
        Dim bitSchatten As Bitmap = New Bitmap(PCarSchatten.Image)
        Dim bitReifen1 As Bitmap = New Bitmap(PReifen1.Image)
        Dim bitReifen2 As Bitmap = New Bitmap(PReifen2.Image)
        Dim bitFelge1 As Bitmap = New Bitmap(PFelge1.Image)
        Dim bitFelge2 As Bitmap = New Bitmap(PFelge2.Image)

        ' Neuen Canvas erstellen
        Dim bitErgebnis As Bitmap = New Bitmap(378, 195)

        ' Verschiedene Felgengrössen
        Dim PTX1 As Integer   ' X-Container Felge 1
        Dim PTY1 As Integer   ' Y-Container Felge 1
        Dim PTX2 As Integer   ' X-Container Felge 2
        Dim PTY2 As Integer   ' Y-Container Felge 2

        ' The canvas rim positions are the on-screen positions minus 33 (left: 77-33=44,
        ' 136-33=103), with the right rim's Y shifted one more pixel to match the left. A width
        ' other than the four sizes leaves all four values at 0, which puts both rims at the
        ' top-left corner.
        If PFelge1.Size.Width = 43 Then
            PTX1 = 44
            PTY1 = 103
            PTX2 = 278
            PTY2 = 103
        ElseIf PFelge1.Size.Width = 45 Then
            PTX1 = 43
            PTY1 = 102
            PTX2 = 277
            PTY2 = 102
        ElseIf PFelge1.Size.Width = 47 Then
            PTX1 = 42
            PTY1 = 101
            PTX2 = 276
            PTY2 = 101
        ElseIf PFelge1.Size.Width = 49 Then
            PTX1 = 41
            PTY1 = 100
            PTX2 = 275
            PTY2 = 100
        End If

        ' The drawing order sets the layering: shadow, then tyres, then rims, and the body last so
        ' it covers the tops of the wheels. Using disposes the Graphics before the bitmap is
        ' shown.
        Using canvas As Graphics = Graphics.FromImage(bitErgebnis)
            ' Schatten unter Fahrzeug
            canvas.DrawImage(bitSchatten, New Point(0, 0)) 'x,y

            ' Reifen links und rechts (hinten)
            canvas.DrawImage(bitReifen1, New Point(37, 97 - offset)) 'x,y
            canvas.DrawImage(bitReifen2, New Point(271, 97 - offset)) 'x,y

            ' Felgen links und rechts (hinten)
            canvas.DrawImage(bitFelge1, PTX1, PTY1 - offset, PFelge1.Size.Width, PFelge1.Size.Height) 'man könnte hier "PFelge1.Image.Width, PFelge1.Image.Height" einsetzen, dann nimmt es die Original-Bildgrösse
            canvas.DrawImage(bitFelge2, PTX2, PTY2 - offset, PFelge2.Size.Width, PFelge2.Size.Height) 'x,y

            ' Fahrzeug
            canvas.DrawImage(bitAuto, New Point(0, 0)) 'x,y
        End Using

        ' Only the temporary copies are released; bitErgebnis lives on as PResult.Image.
        For Each Bild As Bitmap In {bitAuto, bitSchatten, bitReifen1, bitReifen2, bitFelge1, bitFelge2}
            Bild.Dispose()
        Next
        ' The previous composite is disposed before it is replaced, so repeated saves do not keep
        ' old bitmaps alive.
        If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
        ' Bild anzeigen
        PResult.Image = bitErgebnis

        With SaveFileDialog1
            .RestoreDirectory = True
            .FileName = "68153"
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            .Title = "Fahrzeug speichern - GALRAVIO-Cardesigner"

            ' The file is saved from PResult.Image, i.e. the composite just built; cancelling the
            ' dialog still leaves that composite on display.
            If .ShowDialog() = DialogResult.OK Then

                ' Fahrzeug speichern
                PResult.Image.Save(SaveFileDialog1.FileName, ImageFormat.Png)
            End If
        End With
    End Sub

    Private Sub BtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpen.Click

        ' Felgenbild einfügen
        Dim myFile As New OpenFileDialog
        With myFile
            .RestoreDirectory = True
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            ' The dialog starts in the felgenbeispiele folder next to the executable.
            .InitialDirectory = Application.StartupPath & "\felgenbeispiele"
            .FilterIndex = 1
            .Title = "Felgen importieren - GALRAVIO-Cardesigner"

            If .ShowDialog() = DialogResult.OK Then

                Dim previousRim As Image = PicCopy
                ' Image.FromFile keeps the file open while the image lives, so only one rim file
                ' is held at a time. Both boxes get the new image before the old one is disposed,
                ' so neither box ever shows a disposed image.
                PicCopy = Image.FromFile(.FileName)
                PFelge1.Image = PicCopy
                PFelge2.Image = PicCopy
                If previousRim IsNot Nothing Then previousRim.Dispose()
            End If
            ' The dialog is disposed whether or not a file was chosen.
            .Dispose()
        End With
        Refresh()
    End Sub

    Private Sub CarHell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarHell.Click

        ' Helle Carbilder
        PCar.Image = My.Resources.ResourceManager.GetObject("a6_68153_hell")
    End Sub

    Private Sub CarDunkel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarDunkel.Click

        ' Dunkle Carbilder
        PCar.Image = My.Resources.ResourceManager.GetObject("a6_68153_dunkel")
    End Sub

    Private Sub BtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExport.Click

        ' Export

        ' 1. Ordner auswählen, zu welchem der Export erfolgen soll
        Dim fbd As New FolderBrowserDialog
        With fbd
            .RootFolder = System.Environment.SpecialFolder.MyComputer
            ' False hides the new-folder button, so the target must already exist.
            .ShowNewFolderButton = False 'Macht einen "Neuen Ordner" erstellen Button
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:" 'Unterschrift zum Ordner, der geöffnet werden soll
            If .ShowDialog() = DialogResult.OK Then

                Dim folder As String = fbd.SelectedPath
                ' Later paths append names directly to folder, so a trailing separator is ensured:
                ' "E:\" stays as it is, while "E:\sub" becomes "E:\sub\".
                If Not folder.EndsWith(IO.Path.DirectorySeparatorChar) Then folder &= IO.Path.DirectorySeparatorChar

                ' 2. Fahrzeug speichern

                ' Offset zur Höhe des Fahrzeugs berechnen, sodass Schatten und Reifen immer passend dazu
                Dim ycar As Integer
                Dim offset As Integer
                ' Same compositing as BtnSave_Click, so any change to offsets, sizes or positions
                ' must be made in both places.
                ycar = PCar.Location.Y
                offset = ycar - 33

                ' Positionen der einzelnen Parts festlegen
                Dim bitAuto As Bitmap = New Bitmap(PCar.Image)
                Dim bitSchatten As Bitmap = New Bitmap(PCarSchatten.Image)
                Dim bitReifen1 As Bitmap = New Bitmap(PReifen1.Image)
                Dim bitReifen2 As Bitmap = New Bitmap(PReifen2.Image)
                Dim bitFelge1 As Bitmap = New Bitmap(PFelge1.Image)
                Dim bitFelge2 As Bitmap = New Bitmap(PFelge2.Image)

                ' Neuen Canvas erstellen
                Dim bitErgebnis As Bitmap = New Bitmap(378, 195)

                ' Verschiedene Felgengrössen
                Dim PTX1 As Integer   ' X-Container Felge 1
                Dim PTY1 As Integer   ' Y-Container Felge 1
                Dim PTX2 As Integer   ' X-Container Felge 2
                Dim PTY2 As Integer   ' Y-Container Felge 2

                If PFelge1.Size.Width = 43 Then
                    PTX1 = 44
                    PTY1 = 103
                    PTX2 = 278
                    PTY2 = 103
                ElseIf PFelge1.Size.Width = 45 Then
                    PTX1 = 43
                    PTY1 = 102
                    PTX2 = 277
                    PTY2 = 102
                ElseIf PFelge1.Size.Width = 47 Then
                    PTX1 = 42
                    PTY1 = 101
                    PTX2 = 276
                    PTY2 = 101
                ElseIf PFelge1.Size.Width = 49 Then
                    PTX1 = 41
                    PTY1 = 100
                    PTX2 = 275
                    PTY2 = 100
                End If

                Using canvas As Graphics = Graphics.FromImage(bitErgebnis)
                    ' Schatten unter Fahrzeug
                    canvas.DrawImage(bitSchatten, New Point(0, 0)) 'x,y

                    ' Reifen links und rechts (hinten)
                    canvas.DrawImage(bitReifen1, New Point(37, 97 - offset)) 'x,y
                    canvas.DrawImage(bitReifen2, New Point(271, 97 - offset)) 'x,y

                    ' Felgen links und rechts (hinten)
                    canvas.DrawImage(bitFelge1, PTX1, PTY1 - offset, PFelge1.Size.Width, PFelge1.Size.Height) 'man könnte hier "PFelge1.Image.Width, PFelge1.Image.Height" einsetzen, dann nimmt es die Original-Bildgrösse
                    canvas.DrawImage(bitFelge2, PTX2, PTY2 - offset, PFelge2.Size.Width, PFelge2.Size.Height) 'x,y

                    ' Fahrzeug
                    canvas.DrawImage(bitAuto, New Point(0, 0)) 'x,y
                End Using

                For Each Bild As Bitmap In {bitAuto, bitSchatten, bitReifen1, bitReifen2, bitFelge1, bitFelge2}
                    Bild.Dispose()
                Next
                If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
                ' Bild anzeigen
                PResult.Image = bitErgebnis

                ' Fahrzeug in HMICar-Ordner exportieren
                Dim filesPath As String = Application.StartupPath & "\files"
                ' The composite is written into files\HMICarD4 so that it is copied along with
                ' that folder; this Save lies outside the Try.
                PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68153.png"), ImageFormat.Png)

                ' 3. Jetzt geht es mit meinem Beispielskript weiter.
                ' Das Bild im HMICar-Ordner dann in andere VAG-Dateien einfügen

                ' Ordnerinhalt zählen
                ' Only top-level files are counted; subfolders are not.
                d = 0
                ' d feeds the progress step below: 3 files give 100/3-0.5≈32.83, which is
                ' formatted as "33" and converted back to the number 33.
                For Each file As String In Directory.GetFiles(filesPath, "*.*")
                    d = d + 1

                Next

                Try

                    ' Kopiervorgang mit ProgressBar-Simulation
                    CopyDirectoryContents(filesPath & "\_screens", folder & "_screens")
                    ' The bar advances only once, after the first folder; it is then set to
                    ' Maximum and reset after the message.
                    ProgressBar1.Value = ProgressBar1.Value + (100 / d - 0.5).ToString("00")
                    CopyDirectoryContents(filesPath & "\_utils", folder & "_utils")
                    CopyDirectoryContents(filesPath & "\backup", folder & "backup")
                    CopyDirectoryContents(filesPath & "\HMICarD4", folder & "HMICarD4")
                    CopyDirectoryContents(filesPath & "\splashscreens", folder & "splashscreens")
                    ' CopyDirectoryContents does not recurse, so each subfolder is listed above
                    ' and the root's own files come last.
                    CopyDirectoryContents(filesPath, folder)

                    ProgressBar1.Value = ProgressBar1.Maximum
                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." & vbNewLine & vbNewLine & "- GALRAVIO mindestens 2 Minuten laufen lassen" & vbNewLine & "- SD-Karte einstecken und Anweisungen folgen" & vbNewLine & "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ProgressBar1.Value = 0

                    ' The temporary PNG is removed only on this success path; after an error it
                    ' stays in HMICarD4.
                    Dim FILE_NAME As String = filesPath & "\HMICarD4\68153.png"

                    If System.IO.File.Exists(FILE_NAME) = True Then
                        System.IO.File.Delete(FILE_NAME)
                    End If

                Catch ex As Exception
                    ' Any I/O failure ends the copy at that point, which can leave the target
                    ' folder partly filled; the message shows the exception text.
                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message, "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
            ' Disposed whether or not a folder was chosen.
            .Dispose()
        End With

    End Sub

    Private Sub CopyDirectoryContents(ByVal sourcePath As String, ByVal destinationPath As String)

        ' A missing source folder is skipped silently rather than treated as an error.
        If Not Directory.Exists(sourcePath) Then
            Return
        End If

        If Not Directory.Exists(destinationPath) Then
            Directory.CreateDirectory(destinationPath)
        End If

        ' Only the files directly in sourcePath are copied; subfolders are ignored.
        For Each fileName As String In Directory.GetFiles(sourcePath, "*.*", SearchOption.TopDirectoryOnly)
            Dim fi As New FileInfo(fileName)

            Dim newFile As String = Path.Combine(destinationPath, fi.Name)
            ' Existing files in the target are never overwritten, so re-running an export keeps
            ' whatever files are already there.
            If File.Exists(newFile) Then
                Continue For
            End If
            File.Copy(fileName, newFile)
        Next

    End Sub

    Private Sub roundCorners(ByVal obj As Panel)

        ' The colour fills the panel area that the Region keeps.
        obj.BackColor = Color.Black

        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        gp = New System.Drawing.Drawing2D.GraphicsPath
        gp.StartFigure() 'You use start figure because
        'You don't want the first line segment added to connect to
        'the last to begin with.  
        gp.AddArc(New Rectangle(0, 0, 15, 15), 180, 90) '90 Deg is 1/4 of a circle
        ' Straight edges join the arcs; for a 100-pixel-wide panel the top edge runs from x 15 to
        ' x 85.
        gp.AddLine(15, 0, obj.Width - 15, 0)
        gp.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        gp.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        ' The bottom-right corner uses a 20-pixel box while the others use 15, so that corner is
        ' rounder.
        gp.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        gp.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        gp.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)

        gp.CloseFigure()

        ' Once the Region is set, the panel is painted and hit-tested only inside the rounded
        ' path.
        obj.Region = New Region(gp)
    End Sub

End Class
