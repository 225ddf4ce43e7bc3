''' <summary>
''' Builds a car preview from stacked picture boxes (body, shadow, two tyres, two rims) and turns it
''' into a single 379×197 PNG. The user can lower the body, pick one of four rim sizes, switch the
''' body image and import a rim image. BtnSave_Click and BtnExport_Click make the composite the same
''' way: the body's offset below Y = 33 and the rim width chosen by the size buttons decide where
''' tyres and rims are drawn. Saving writes the PNG to a path the user picks. Exporting first writes
''' it into the application's files\HMICarD4 folder, then copies the files tree to a chosen folder
''' without overwriting anything, and deletes that PNG again once the export succeeds.
''' </summary>
Public Class Form_A6Avant
    ''' <summary>
    ''' Holds the most recently imported rim image, which both rim boxes show at once; it is kept so
    ''' that the previous import can be disposed when a new one replaces it.
    ''' </summary>
    Private Property PicCopy As Image
    ''' <summary>
    ''' Set on each export to the number of top-level files in the files folder, and used only to
    ''' size the first progress-bar step.
    ''' </summary>
    Private d As Integer
    ''' <summary>
    ''' Read once when the form is created; only its FileVersion is used, in the footer text.
    ''' </summary>
    Private myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

    ''' <summary>
    ''' Sets the main form's IsAccessible flag back to True, then hides this form.
    ''' </summary>
    Private Sub Form_A6Avant_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Forms.Main.IsAccessible = True
        Me.Hide()
    End Sub

    Private Sub Form_A6Avant_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An alpha of 30 out of 255 makes the panel a faint white overlay over whatever lies
        ' behind it.
        Panel2.BackColor = Color.FromArgb(30, 255, 255, 255)
        Me.Text = "GALRAVIO-Cardesigner | Audi A6 (4G) Avant"
        copyright.Text = "© 2023 WelreRia.com | V" & myFileVersionInfo.FileVersion

        ' Y = 33 is the body's highest position, so raising is disabled at load when the designer
        ' places the body there.
        If PCar.Location.Y = 33 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Raises the body and its shadow together by 2 pixels. Both buttons are re-enabled first, so
    ''' that only a range end turns one of them off again.
    ''' </summary>
    Private Sub BtnHoch_Click(sender As Object, e As EventArgs) Handles BtnHoch.Click
        PCar.Top = PCar.Top - 2
        PCarSchatten.Top = PCarSchatten.Top - 2
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True
        ' These checks compare exactly, so the ends of the 33 to 43 range are caught only while
        ' Top moves in steps of 2 from 33. For example, 35 − 2 = 33 disables raising.
        If PCar.Location.Y = 33 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 43 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Lowers the body and shadow by 2 pixels; for example, 41 + 2 = 43 disables lowering.
    ''' </summary>
    Private Sub BtnRunter_Click(sender As Object, e As EventArgs) Handles BtnRunter.Click
        PCar.Top = PCar.Top + 2
        PCarSchatten.Top = PCarSchatten.Top + 2
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True
        If PCar.Location.Y = 33 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 43 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If
        Refresh()
    End Sub


    ''' <summary>
    ''' Each size button gives both rims a preset size and keeps them centred on the tyres. Every
    ''' step up adds 2 to width and height and moves the box 1 pixel left and up: 18 gives 43×40 at
    ''' (77,136), and 19 gives 45×42 at (76,135).
    ''' </summary>
    Private Sub Btn18_Click(sender As Object, e As EventArgs) Handles Btn18.Click
        PFelge1.Size = New System.Drawing.Size(43, 40)
        PFelge1.Location = New Point(77, 136)
        PFelge2.Size = New System.Drawing.Size(43, 40)
        PFelge2.Location = New Point(311, 137)
        Refresh()
    End Sub

    Private Sub Btn19_Click(sender As Object, e As EventArgs) Handles Btn19.Click
        PFelge1.Size = New System.Drawing.Size(45, 42)
        PFelge1.Location = New Point(76, 135)
        PFelge2.Size = New System.Drawing.Size(45, 42)
        PFelge2.Location = New Point(310, 136)
        Refresh()
    End Sub

    Private Sub Btn20_Click(sender As Object, e As EventArgs) Handles Btn20.Click
        PFelge1.Size = New System.Drawing.Size(47, 44)
        PFelge1.Location = New Point(75, 134)
        PFelge2.Size = New System.Drawing.Size(47, 44)
        PFelge2.Location = New Point(309, 135)
        Refresh()
    End Sub

    Private Sub Btn21_Click(sender As Object, e As EventArgs) Handles Btn21.Click
        PFelge1.Size = New System.Drawing.Size(49, 46)
        PFelge1.Location = New Point(74, 133)
        PFelge2.Size = New System.Drawing.Size(49, 46)
        PFelge2.Location = New Point(308, 134)
        Refresh()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' lowering is how far the body has been lowered from Y = 33, from 0 to 10. The composite
        ' draws the body at (0,0), so the tyres and rims are drawn that much higher instead. For
        ' example, Top = 37 gives lowering = 4, and the tyres are drawn at y = 93.
        Dim lowering As Integer = PCar.Location.Y - 33
        ' Each layer is copied into its own Bitmap for drawing; all six copies are disposed once
        ' the composite is finished.
        Dim car As Bitmap = New Bitmap(PCar.Image)
        Dim shadow As Bitmap = New Bitmap(PCarSchatten.Image)
        Dim R1 As Bitmap = New Bitmap(PReifen1.Image)
        Dim R2 As Bitmap = New Bitmap(PReifen2.Image)
        Dim F1 As Bitmap = New Bitmap(PFelge1.Image)
        Dim F2 As Bitmap = New Bitmap(PFelge2.Image)
        Dim result As Bitmap = New Bitmap(379, 197)
        Dim F1x, F2x, F1y, F2y As Integer
        ' The composite positions follow the same 1-pixel shift per size step, so width 47 draws
        ' the rims at (42,101) and (276,101) before lowering. A width other than these four leaves
        ' all four coordinates at 0.
        If PFelge1.Size.Width = 43 Then
            F1x = 44
            F1y = 103
            F2x = 278
            F2y = 103
        ElseIf PFelge1.Size.Width = 45 Then
            F1x = 43
            F1y = 102
            F2x = 277
            F2y = 102
        ElseIf PFelge1.Size.Width = 47 Then
            F1x = 42
            F1y = 101
            F2x = 276
            F2y = 101
        ElseIf PFelge1.Size.Width = 49 Then
            F1x = 41
            F1y = 100
            F2x = 275
            F2y = 100
        End If
        ' Draw order sets the stacking: shadow, then tyres, then rims scaled to their box size,
        ' and the body last so it covers them. Tyres and rims move up by lowering while the body
        ' stays at (0,0).
        Using g As Graphics = Graphics.FromImage(result)
            g.DrawImage(shadow, New Point(0, 0))
            g.DrawImage(R1, New Point(37, 97 - lowering))
            g.DrawImage(R2, New Point(271, 97 - lowering))
            g.DrawImage(F1, F1x, F1y - lowering, PFelge1.Size.Width, PFelge1.Size.Height)
            g.DrawImage(F2, F2x, F2y - lowering, PFelge2.Size.Width, PFelge2.Size.Height)
            g.DrawImage(car, New Point(0, 0))
        End Using

        For Each Bild As Bitmap In {car, shadow, R1, R2, F1, F2}
            Bild.Dispose()
        Next
        ' The previous composite is disposed before PResult takes the new one, so repeated saves
        ' do not pile up bitmaps.
        If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
        PResult.Image = result

        ' PResult shows the new composite even if the dialog is cancelled; only OK writes the PNG.
        With SaveFileDialog1
            .RestoreDirectory = True
            .FileName = "68152.png"
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            .Title = "Fahrzeug speichern - GALRAVIO-Cardesigner"
            If .ShowDialog() = DialogResult.OK Then
                PResult.Image.Save(SaveFileDialog1.FileName, Drawing.Imaging.ImageFormat.Png)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The chosen file becomes the image of both rim boxes. The old import is disposed only after
    ''' both boxes point at the new one, so neither box is left showing a disposed image.
    ''' Image.FromFile keeps the file open for as long as the image lives.
    ''' </summary>
    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click
        Dim OD As OpenFileDialog = New OpenFileDialog()
        With OD
            .RestoreDirectory = True
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .InitialDirectory = Application.StartupPath & "\felgenbeispiele"
            .FilterIndex = 1
            .Title = "Felgen importieren - GALRAVIO-Cardesigner"

            If .ShowDialog() = DialogResult.OK Then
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

    Private Sub CarHell_Click(sender As Object, e As EventArgs) Handles CarHell.Click
        ' Only the body image changes; lowering and rim size stay as they are, so the next
        ' composite uses them unchanged.
        PCar.Image = My.Resources.ResourceManager.GetObject("a6_68152_hell")
    End Sub

    Private Sub CarDunkel_Click(sender As Object, e As EventArgs) Handles CarDunkel.Click
        PCar.Image = My.Resources.ResourceManager.GetObject("a6_68152_dunkel")
    End Sub

    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        Dim FBD As FolderBrowserDialog = New FolderBrowserDialog()
        With FBD
            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:"
            If .ShowDialog() = DialogResult.OK Then
                Dim newFolder = FBD.SelectedPath
                ' A trailing separator is added so the plain concatenations below land inside the
                ' chosen folder. For example, D:\Card becomes D:\Card\, and _screens then goes to
                ' D:\Card\_screens.
                If Not newFolder.EndsWith(IO.Path.DirectorySeparatorChar) Then newFolder &= IO.Path.DirectorySeparatorChar
                ' Builds the same composite as BtnSave_Click and replaces PResult's image in the
                ' same way.
                Dim lowering As Integer = PCar.Location.Y - 33
                Dim car As Bitmap = New Bitmap(PCar.Image)
                Dim shadow As Bitmap = New Bitmap(PCarSchatten.Image)
                Dim R1 As Bitmap = New Bitmap(PReifen1.Image)
                Dim R2 As Bitmap = New Bitmap(PReifen2.Image)
                Dim F1 As Bitmap = New Bitmap(PFelge1.Image)
                Dim F2 As Bitmap = New Bitmap(PFelge2.Image)
                Dim result As Bitmap = New Bitmap(379, 197)
                Dim F1x, F2x, F1y, F2y As Integer
                If PFelge1.Size.Width = 43 Then
                    F1x = 44
                    F1y = 103
                    F2x = 278
                    F2y = 103
                ElseIf PFelge1.Size.Width = 45 Then
                    F1x = 43
                    F1y = 102
                    F2x = 277
                    F2y = 102
                ElseIf PFelge1.Size.Width = 47 Then
                    F1x = 42
                    F1y = 101
                    F2x = 276
                    F2y = 101
                ElseIf PFelge1.Size.Width = 49 Then
                    F1x = 41
                    F1y = 100
                    F2x = 275
                    F2y = 100
                End If
                Using g As Graphics = Graphics.FromImage(result)
                    g.DrawImage(shadow, New Point(0, 0))
                    g.DrawImage(R1, New Point(37, 97 - lowering))
                    g.DrawImage(R2, New Point(271, 97 - lowering))
                    g.DrawImage(F1, F1x, F1y - lowering, PFelge1.Size.Width, PFelge1.Size.Height)
                    g.DrawImage(F2, F2x, F2y - lowering, PFelge2.Size.Width, PFelge2.Size.Height)
                    g.DrawImage(car, New Point(0, 0))
                End Using
                For Each Bild As Bitmap In {car, shadow, R1, R2, F1, F2}
                    Bild.Dispose()
                Next
                If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
                PResult.Image = result
                Dim strPath As String = Application.StartupPath & "\files"
                ' Written into files\HMICarD4 so that the HMICarD4 copy below carries it to the
                ' target folder.
                PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68152.png"), Drawing.Imaging.ImageFormat.Png)

                d = 0
                ' Counts only the top-level files of files; the files in its subfolders are not
                ' included.
                For Each foundFile In IO.Directory.GetFiles(strPath, "*.*")
                    d += 1
                Next foundFile

                Try
                    ' Each named subfolder is copied one level deep. A missing source folder is
                    ' skipped without error.
                    CopyDirectoryContents(strPath & "\_screens", newFolder & "_screens")
                    ProgressBar1.Value += (100 / d - 0.5).ToString("00")
                    CopyDirectoryContents(strPath & "\_utils", newFolder & "_utils")
                    CopyDirectoryContents(strPath & "\backup", newFolder & "backup")
                    CopyDirectoryContents(strPath & "\HMICarD4", newFolder & "HMICarD4")
                    CopyDirectoryContents(strPath & "\splashscreens", newFolder & "splashscreens")
                    ' The top-level files of files go last, straight into the root of the chosen
                    ' folder.
                    CopyDirectoryContents(strPath, newFolder)
                    ProgressBar1.Value = ProgressBar1.Maximum
                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." & vbCr & vbCr & "- GALRAVIO mindestens 2 Minuten laufen lassen" & vbCr & "- SD-Karte einstecken und Anweisungen folgen" & vbCr & "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen", "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ProgressBar1.Value = 0
                    ' The PNG is removed from files\HMICarD4 only after a successful export; if
                    ' any copy throws, the Catch runs instead and the file stays there.
                    Dim delfile = strPath & "\HMICarD4\68152.png"
                    If IO.File.Exists(delfile) Then IO.File.Delete(delfile)
                Catch ex As Exception
                    ' Every failure during copying, such as a full or read-only target, ends up in
                    ' this message, and the remaining steps are skipped.
                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message, "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Copies only the files directly inside sourcePath, without recursion, and creates the
    ''' destination if needed. A destination file that already exists is kept rather than
    ''' overwritten, so exporting again to a non-empty folder does not update it.
    ''' </summary>
    Private Sub CopyDirectoryContents(sourcePath As String, destinationPath As String)
        If Not IO.Directory.Exists(sourcePath) Then Return
        If Not IO.Directory.Exists(destinationPath) Then
            IO.Directory.CreateDirectory(destinationPath)
        End If
        For Each sourceFile In IO.Directory.GetFiles(sourcePath, "*.*", IO.SearchOption.TopDirectoryOnly)
            Dim fi As IO.FileInfo = New IO.FileInfo(sourceFile)
            Dim destfile = IO.Path.Combine(destinationPath, fi.Name)
            If IO.File.Exists(destfile) Then
                Continue For
            End If
            IO.File.Copy(sourceFile, destfile)
        Next
    End Sub

    ''' <summary>
    ''' Clips the panel to a rounded outline by setting its Region. The top-left, top-right and
    ''' bottom-left corners use 15×15 arcs, and the bottom-right uses a 20×20 arc. Anything outside
    ''' the path is not painted.
    ''' </summary>
    Private Sub roundCorners(obj As System.Windows.Forms.Panel)
        obj.BackColor = Color.Black
        Dim gp As New Drawing2D.GraphicsPath()
        gp.StartFigure()
        gp.AddArc(New Rectangle(0, 0, 15, 15), 180, 90)
        gp.AddLine(15, 0, obj.Width - 15, 0)
        gp.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        gp.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        gp.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        gp.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        gp.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)
        gp.CloseFigure()
        obj.Region = New Region(gp)
    End Sub
End Class
