' A form for designing a car picture: the user moves a car and its shadow up or down, picks one of
' four rim sizes, can import a rim PNG and can switch between two car bodies. The save and export
' handlers then build the same 378x195 composite from the picture boxes. The car's Top sets the
' vertical offset of the tyres and rims, and the front rim box's width selects their drawing
' positions. The composite is kept in PResult and is either saved through a dialog or written into
' the "files" folder beside the program. For export, that folder tree is then copied to a folder
' the user chooses.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.IO

Public Class Form_A5

    Private myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
    ''' <summary>
    ''' Holds the last imported rim image, which is shared by both rim boxes; it is kept so it can
    ''' be disposed when a new rim replaces it.
    ''' </summary>
    Private Property PicCopy As Image
    ''' <summary>
    ''' The number of top-level files in the "files" folder, counted again on each export and used
    ''' as the divisor for the progress step.
    ''' </summary>
    Dim d As Integer


    ''' <summary>
    ''' Sets the flag on Main before hiding the form; e.Cancel is not set here.
    ''' </summary>
    Private Sub Form_A5_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Main.IsAccessible = True

        Me.Hide()
    End Sub

    Private Sub Form_A5_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' An alpha of 30 out of 255 gives the panel a faint white tint over what lies behind it.
        Panel2.BackColor = Color.FromArgb(30, 255, 255, 255)
        Me.Text = "GALRAVIO-Cardesigner | Audi A5 (8F) Coupé"
        copyright.Text = "© 2023 Tuning-Portal.example | V" & myFileVersionInfo.FileVersion
        ' Only the upper limit is checked at load, so the raise button starts disabled only if the
        ' designer placed the car at Top 37.
        If PCar.Location.Y = 37 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If
    End Sub

    Private Sub BtnHoch_Click(sender As Object, e As EventArgs) Handles BtnHoch.Click
        ' Car and shadow move together by 2 pixels so the shadow stays aligned under the body.
        PCar.Top = PCar.Top - 2
        PCarSchatten.Top = PCarSchatten.Top - 2

        ' Both buttons are re-enabled first, and then at most one is disabled, so any Top strictly
        ' between 37 and 47 leaves both usable. The limits are hit exactly only in steps of 2; for
        ' example, from 41 two raises reach 37 and disable raise.
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        If PCar.Location.Y = 37 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 47 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If

        Refresh()
    End Sub

    Private Sub BtnRunter_Click(sender As Object, e As EventArgs) Handles BtnRunter.Click
        ' This mirrors the raise handler: from 37, five clicks reach 47, and lowering is then
        ' disabled.
        PCar.Top = PCar.Top + 2
        PCarSchatten.Top = PCarSchatten.Top + 2

        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        If PCar.Location.Y = 37 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 47 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If

        Refresh()
    End Sub

    Private Sub Btn18_Click(sender As Object, e As EventArgs) Handles Btn18.Click
        ' Each larger size grows both rim boxes by 2 pixels in each direction and moves them 1
        ' pixel left and up, which keeps the centre fixed. For example, 43x40 at (76,136) and
        ' 45x42 at (75,135) both centre on (97.5,156). The widths 43, 45, 47 and 49 are the keys
        ' that the save and export handlers look up.
        PFelge1.Size = New Size(43, 40)
        PFelge1.Location = New Point(76, 136)
        PFelge2.Size = New Size(43, 40)
        PFelge2.Location = New Point(312, 137)

        Refresh()
    End Sub

    Private Sub Btn19_Click(sender As Object, e As EventArgs) Handles Btn19.Click
        PFelge1.Size = New Size(45, 42)
        PFelge1.Location = New Point(75, 135)
        PFelge2.Size = New Size(45, 42)
        PFelge2.Location = New Point(311, 136)

        Refresh()
    End Sub

    Private Sub Btn20_Click(sender As Object, e As EventArgs) Handles Btn20.Click
        PFelge1.Size = New Size(47, 44)
        PFelge1.Location = New Point(74, 134)
        PFelge2.Size = New Size(47, 44)
        PFelge2.Location = New Point(310, 135)
        Refresh()
    End Sub

    Private Sub Btn21_Click(sender As Object, e As EventArgs) Handles Btn21.Click
        PFelge1.Size = New Size(49, 46)
        PFelge1.Location = New Point(73, 133)
        PFelge2.Size = New Size(49, 46)
        PFelge2.Location = New Point(309, 134)
        Refresh()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Dim kopie As Bitmap

        ' offset is how far the car sits below its highest position plus 4, so it runs from 4
        ' (Top 37) to 14 (Top 47). Tyres and rims stay fixed on screen, so in the composite they
        ' move up as the car is lowered: 97 - offset = 130 - PCar.Top, e.g. Top 41 gives tyre y
        ' 89.
        Dim offset = PCar.Location.Y - 33
        ' Each layer is copied into its own Bitmap so the copies can be disposed after drawing
        ' while the picture boxes keep their images.
        kopie = New Bitmap(PCar.Image)

        Dim schatten As Bitmap
        schatten = New Bitmap(PCarSchatten.Image)

        Dim reifen1 As Bitmap
        reifen1 = New Bitmap(PReifen1.Image)

        Dim reifen2 As Bitmap
        reifen2 = New Bitmap(PReifen2.Image)

        Dim felge1 As Bitmap
        felge1 = New Bitmap(PFelge1.Image)

        Dim felge2 As Bitmap
        felge2 = New Bitmap(PFelge2.Image)

        Dim ergebnis As Bitmap
        ' The canvas size is fixed, and the layers drawn at (0,0) are not scaled to it.
        ergebnis = New Bitmap(378, 195)

        Dim x1, y1, x2, y2 As Integer

        ' These offsets must match the sizes and positions set by the rim-size buttons. The x
        ' values are the rim box Left minus 33, and for the front rim y1 - offset equals
        ' PFelge1.Top - PCar.Top. Any other width leaves all four at 0 and draws the rims in the
        ' corner.
        If PFelge1.Size.Width = 43 Then
            x1 = 43
            y1 = 103
            x2 = 279
            y2 = 103
        ElseIf PFelge1.Size.Width = 45 Then
            x1 = 42
            y1 = 102
            x2 = 278
            y2 = 102
        ElseIf PFelge1.Size.Width = 47 Then
            x1 = 41
            y1 = 101
            x2 = 277
            y2 = 101
        ElseIf PFelge1.Size.Width = 49 Then
            x1 = 40
            y1 = 100
            x2 = 276
            y2 = 100
        End If

        Using g As Graphics = Graphics.FromImage(ergebnis)

            ' Layers are drawn from the bottom up: shadow, tyres, rims, then the car, so the tyres
            ' and rims show only where the car image is transparent.
            g.DrawImage(schatten, New Point(0, 0))

            ' With Top 41 the offset is 8, so both tyres land at y 89.
            g.DrawImage(reifen1, New Point(36, 97 - offset))
            g.DrawImage(reifen2, New Point(272, 97 - offset))

            ' The rims are scaled to their box size rather than their natural size, so an imported
            ' rim of any resolution fills the chosen size. A check with width 47 and Top 41: y1 -
            ' offset = 101 - 8 = 93, which equals PFelge1.Top 134 minus 41.
            g.DrawImage(felge1, x1, y1 - offset, PFelge1.Size.Width, PFelge1.Size.Height)
            g.DrawImage(felge2, x2, y2 - offset, PFelge2.Size.Width, PFelge2.Size.Height)

            g.DrawImage(kopie, New Point(0, 0))

        End Using

        ' Only the temporary copies are disposed; ergebnis lives on as PResult's image.
        For Each Bild As Bitmap In {kopie, schatten, reifen1, reifen2, felge1, felge2}
            Bild.Dispose()
        Next
        ' The previous composite is disposed before it is replaced, so repeated saves do not pile
        ' up bitmaps.
        If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
        PResult.Image = ergebnis

        SaveFileDialog1.RestoreDirectory = True

        SaveFileDialog1.FileName = "68168.png"
        SaveFileDialog1.Filter = "PNG-Bilddatei (*.png)|*.png"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        SaveFileDialog1.Title = "Fahrzeug speichern - GALRAVIO-Cardesigner"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then

            ' This writes the composite just built, because PResult.Image was set to ergebnis
            ' above.
            PResult.Image.Save(SaveFileDialog1.FileName, ImageFormat.Png)

        End If

    End Sub

    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click
        Dim filedialog As New OpenFileDialog()

        With filedialog
            .RestoreDirectory = True
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .InitialDirectory = Application.StartupPath & "\felgenbeispiele"
            .FilterIndex = 1
            .Title = "Felgen importieren - GALRAVIO-Cardesigner"

            If (.ShowDialog() = DialogResult.OK) Then

                Dim previousRim As Image = PicCopy
                ' Image.FromFile keeps the file open until the image is disposed. The old rim is
                ' disposed only after both boxes point at the new one, so neither box is left
                ' showing a disposed image.
                PicCopy = Image.FromFile(filedialog.FileName)

                PFelge1.Image = PicCopy
                PFelge2.Image = PicCopy
                If previousRim IsNot Nothing Then previousRim.Dispose()

            End If

            .Dispose()

        End With

        Refresh()
    End Sub

    Private Sub CarHell_Click(sender As Object, e As EventArgs) Handles CarHell.Click
        ' Only the body image changes; the shadow, tyres and rims keep their positions.
        PCar.Image = My.Resources.ResourceManager.GetObject("68168hell")
    End Sub

    Private Sub CarDunkel_Click(sender As Object, e As EventArgs) Handles CarDunkel.Click
        PCar.Image = My.Resources.ResourceManager.GetObject("68168dunkel")
    End Sub

    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        ' Export builds the same composite as BtnSave, writes it into files\HMICarD4, and copies
        ' the "files" tree to the chosen folder. After a successful copy it deletes that PNG
        ' again.
        Dim fbd As New FolderBrowserDialog
        With fbd

            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:"

            If .ShowDialog() = DialogResult.OK Then

                Dim targetFolder = fbd.SelectedPath
                ' A trailing separator is added so that concatenations such as targetFolder +
                ' "_screens" form a child path; "E:\" stays as it is, while "E:\x" becomes
                ' "E:\x\".
                If Not targetFolder.EndsWith(IO.Path.DirectorySeparatorChar) Then targetFolder &= IO.Path.DirectorySeparatorChar

                Dim kopie As Bitmap

                Dim offset = PCar.Location.Y - 33
                kopie = New Bitmap(PCar.Image)

                Dim schatten As Bitmap
                schatten = New Bitmap(PCarSchatten.Image)

                Dim reifen1 As Bitmap
                reifen1 = New Bitmap(PReifen1.Image)

                Dim reifen2 As Bitmap
                reifen2 = New Bitmap(PReifen2.Image)

                Dim felge1 As Bitmap
                felge1 = New Bitmap(PFelge1.Image)

                Dim felge2 As Bitmap
                felge2 = New Bitmap(PFelge2.Image)

                Dim ergebnis As Bitmap
                ergebnis = New Bitmap(378, 195)

                Dim x1, y1, x2, y2 As Integer

                If PFelge1.Size.Width = 43 Then
                    x1 = 43
                    y1 = 103
                    x2 = 279
                    y2 = 103
                ElseIf PFelge1.Size.Width = 45 Then
                    x1 = 42
                    y1 = 102
                    x2 = 278
                    y2 = 102
                ElseIf PFelge1.Size.Width = 47 Then
                    x1 = 41
                    y1 = 101
                    x2 = 277
                    y2 = 101
                ElseIf PFelge1.Size.Width = 49 Then
                    x1 = 40
                    y1 = 100
                    x2 = 276
                    y2 = 100
                End If

                Using g As Graphics = Graphics.FromImage(ergebnis)

                    g.DrawImage(schatten, New Point(0, 0))

                    g.DrawImage(reifen1, New Point(36, 97 - offset))
                    g.DrawImage(reifen2, New Point(272, 97 - offset))

                    g.DrawImage(felge1, x1, y1 - offset, PFelge1.Size.Width, PFelge1.Size.Height)
                    g.DrawImage(felge2, x2, y2 - offset, PFelge2.Size.Width, PFelge2.Size.Height)

                    g.DrawImage(kopie, New Point(0, 0))

                End Using

                For Each Bild As Bitmap In {kopie, schatten, reifen1, reifen2, felge1, felge2}
                    Bild.Dispose()
                Next
                If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
                PResult.Image = ergebnis

                Dim filesFolder As String = Application.StartupPath & "\files"
                ' The PNG is written before any copying so the HMICarD4 copy includes it.
                PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68168.png"), ImageFormat.Png)

                d = 0
                ' Only top-level files are counted; files in subfolders do not add to d.
                For Each filePath As String In Directory.GetFiles(filesFolder, "*.*")

                    d += 1

                Next

                Try

                    CopyDirectoryContents(filesFolder + "\_screens", targetFolder + "_screens")
                    ' The bar advances once, after the first folder. For example, with d = 8 the
                    ' step is 12.5 - 0.5 = 12, which is formatted as "12" and converted back for
                    ' the addition.
                    ProgressBar1.Value += (100 / d - 0.5).ToString("00")

                    CopyDirectoryContents(filesFolder + "\_utils", targetFolder + "_utils")
                    CopyDirectoryContents(filesFolder + "\backup", targetFolder + "backup")
                    CopyDirectoryContents(filesFolder + "\HMICarD4", targetFolder + "HMICarD4")
                    CopyDirectoryContents(filesFolder + "\splashscreens", targetFolder + "splashscreens")
                    ' The listed subfolders are copied explicitly above because
                    ' CopyDirectoryContents does not recurse; this final call copies only the
                    ' loose top-level files.
                    CopyDirectoryContents(filesFolder, targetFolder)

                    ' After all the copies the bar jumps to full, and it is reset to 0 once the
                    ' message is closed.
                    ProgressBar1.Value = ProgressBar1.Maximum
                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." & vbCr & vbCr & "- GALRAVIO mindestens 2 Minuten laufen lassen" & vbCr & "- SD-Karte einstecken und Anweisungen folgen" & vbCr & "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ProgressBar1.Value = 0

                    Dim fileName As String = filesFolder + "\HMICarD4\68168.png"

                    If (File.Exists(fileName)) Then
                        ' Deleting the composite leaves the "files" folder as it was before the
                        ' export; this step is reached only when every copy has succeeded.
                        File.Delete(fileName)

                    End If

                Catch ex As Exception

                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message, "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try

            End If

            .Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Copies only the top-level files of sourcePath, and a missing source is skipped without
    ''' error. A file already present at the destination is left untouched, so copying into a
    ''' non-empty target keeps the older file of the same name.
    ''' </summary>
    Private Sub CopyDirectoryContents(ByVal sourcePath As String, ByVal destinationPath As String)
        If Not Directory.Exists(sourcePath) Then
            Exit Sub
        End If

        If Not Directory.Exists(destinationPath) Then
            Directory.CreateDirectory(destinationPath)
        End If

        For Each sourceFile As String In Directory.GetFiles(sourcePath, "*.*", SearchOption.TopDirectoryOnly)
            Dim fileInfo As New IO.FileInfo(sourceFile)
            Dim destFile As String = IO.Path.Combine(destinationPath, fileInfo.Name)
            If File.Exists(destFile) = False Then
                File.Copy(sourceFile, destFile)
            End If
        Next
    End Sub

    Private Sub roundCorners(obj As Panel)
        ' Builds a closed outline with 15-pixel arcs at three corners and a 20-pixel arc at the
        ' bottom right, then sets it as the panel's Region. Anything outside the outline is
        ' clipped from both drawing and mouse input.
        obj.BackColor = Color.Black
        Dim p As New GraphicsPath
        p.StartFigure()

        p.AddArc(New Rectangle(0, 0, 15, 15), 180, 90)
        p.AddLine(15, 0, obj.Width - 15, 0)
        p.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        p.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        p.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        p.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        p.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)

        p.CloseFigure()
        obj.Region = New Region(p)
    End Sub

End Class
