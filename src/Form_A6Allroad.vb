' Builds a preview of a car out of stacked picture boxes (body, shadow, two tyres, two rims) and
' lets the user raise or lower the body in 2-pixel steps, pick one of four rim sizes, swap the
' body image and import a PNG that both rim boxes share. The save and export handlers redraw that
' on-screen stack into a 380×198 bitmap, and the body's Y offset from 33 and the first rim's width
' decide where the wheels land. Saving writes the composite to a chosen PNG file. Exporting places
' the composite inside the application's "files" tree and copies that tree's folders and top-level
' files into a user-chosen folder.
Imports System.IO

Public Class Form_A6Allroad

    ''' <summary>
    ''' Backing field for the most recently imported rim image, which both rim boxes display; it is
    ''' kept so the next import can dispose it once nothing shows it any more.
    ''' </summary>
    Private _PicCopy As Image
    Private Property PicCopy As Image
        Get
            Return _PicCopy
        End Get
        Set(value As Image)
            _PicCopy = value
        End Set
    End Property
    ''' <summary>
    ''' Number of files directly inside the application's "files" folder; it is recounted on every
    ''' export and used only for the progress-bar step.
    ''' </summary>
    Private d As Integer
    Private myFileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

    'Form closed
    Private Sub Form_A6Allroad_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Sets Main.IsAccessible back to True and hides the form; the FormClosing event arguments
        ' are left unchanged.
        Main.IsAccessible = True
        Me.Hide()
    End Sub

    'Form load
    Private Sub Form_A6Allroad_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' An alpha of 30 out of 255 makes the panel a faint white veil over whatever lies behind
        ' it.
        Panel2.BackColor = Color.FromArgb(30, Color.White)

        Me.Text = "GALRAVIO-Cardesigner | Audi A6 (4G) Allroad"
        copyright.Text = "© 2023 cardesign.example | V" & myFileVersionInfo.FileVersion

        ' Y = 33 is the upper limit enforced by the up/down handlers, so a body placed there in
        ' the designer starts with only the down button usable.
        If PCar.Location.Y = 33 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Body and shadow move together so the shadow stays aligned. Both buttons are enabled first,
    ''' then the one that would pass a limit is disabled; e.g. from Y = 35 one click gives 33, which
    ''' disables BtnHoch.
    ''' </summary>
    Private Sub BtnHoch_Click(sender As Object, e As EventArgs) Handles BtnHoch.Click
        PCar.Top = PCar.Top - 2

        PCarSchatten.Top = PCarSchatten.Top - 2


        BtnHoch.Enabled = True
        BtnRunter.Enabled = True

        If PCar.Location.Y = 33 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 43 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Mirror of BtnHoch_Click with the lower limit 43; e.g. from Y = 41 one click gives 43, which
    ''' disables BtnRunter. From 33, five clicks reach 43.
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

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The four rim presets each grow the boxes by 2 px in both dimensions and shift them 1 px up
    ''' and left, which keeps each rim's centre fixed: 43×40 at (77,136) and 45×42 at (76,135) both
    ''' centre on (98.5,156). The second rim always sits 1 px lower than the first.
    ''' </summary>
    Private Sub Btn18_Click(sender As Object, e As EventArgs) Handles Btn18.Click

        PFelge1.Size = New Size(43, 40)
        PFelge1.Location = New Point(77, 136)

        PFelge2.Size = New Size(43, 40)
        PFelge2.Location = New Point(311, 137)

        Me.Refresh()
    End Sub

    Private Sub Btn19_Click(sender As Object, e As EventArgs) Handles Btn19.Click

        PFelge1.Size = New Size(45, 42)
        PFelge1.Location = New Point(76, 135)


        PFelge2.Size = New Size(45, 42)
        PFelge2.Location = New Point(310, 136)

        Me.Refresh()
    End Sub

    Private Sub Btn20_Click(sender As Object, e As EventArgs) Handles Btn20.Click
        PFelge1.Size = New Size(47, 44)
        PFelge1.Location = New Point(75, 134)


        PFelge2.Size = New Size(47, 44)
        PFelge2.Location = New Point(309, 135)

        Me.Refresh()
    End Sub

    Private Sub Btn21_Click(sender As Object, e As EventArgs) Handles Btn21.Click
        PFelge1.Size = New Size(49, 46)
        PFelge1.Location = New Point(74, 133)


        PFelge2.Size = New Size(49, 46)
        PFelge2.Location = New Point(308, 134)

        Me.Refresh()
    End Sub

    'Export Vorschau 
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        ' How far the body has been lowered from its top limit, 0 to 10. In the composite the body
        ' stays at the origin, so the wheels are drawn deltaY pixels higher to keep the same
        ' relative offset seen on screen.
        Dim deltaY = PCar.Location.Y - 33

        Dim sourceCarBitmap As New Bitmap(PCar.Image)
        Dim sourceCarSchattenBitmap As New Bitmap(PCarSchatten.Image)
        Dim sourceReifenBitmap As New Bitmap(PReifen1.Image)
        Dim sourceReifenBitmap2 As New Bitmap(PReifen2.Image)
        Dim sourceFelgeBitmap1 As New Bitmap(PFelge1.Image)
        Dim sourceFelgeBitmap2 As New Bitmap(PFelge2.Image)
        ' Fixed canvas size of the composite image.
        Dim coverBitmap As New Bitmap(380, 198)

        Dim f1F As Integer
        Dim f1H As Integer

        Dim f2F As Integer
        Dim f2H As Integer

        ' Maps the chosen preset, identified by PFelge1's width, to draw positions that follow the
        ' same 1-px-per-step shift as the buttons; e.g. width 47 puts the first rim at (42, 101 −
        ' deltaY) and the second at (276, 101 − deltaY). Any other width leaves all four values at
        ' 0.
        If PFelge1.Size.Width = 43 Then
            f1F = 44
            f1H = 103

            f2F = 278
            f2H = 103
        ElseIf PFelge1.Size.Width = 45 Then
            f1F = 43
            f1H = 102

            f2F = 277
            f2H = 102
        ElseIf PFelge1.Size.Width = 47 Then
            f1F = 42
            f1H = 101

            f2F = 276
            f2H = 101
        ElseIf PFelge1.Size.Width = 49 Then
            f1F = 41
            f1H = 100

            f2F = 275
            f2H = 100
        End If

        ' Drawing order is the layering: shadow at the bottom, then tyres, then rims scaled to
        ' their current box size. The body goes last, so it covers everything beneath it except
        ' where its own pixels are transparent.
        Using graph As Graphics = Graphics.FromImage(coverBitmap)

            graph.DrawImage(sourceCarSchattenBitmap, New Point(0, 0))
            graph.DrawImage(sourceReifenBitmap, New Point(37, 97 - deltaY))
            graph.DrawImage(sourceReifenBitmap2, New Point(271, 97 - deltaY))

            graph.DrawImage(sourceFelgeBitmap1, f1F, f1H - deltaY, PFelge1.Size.Width, PFelge1.Size.Height)

            graph.DrawImage(sourceFelgeBitmap2, f2F, f2H - deltaY, PFelge2.Size.Width, PFelge2.Size.Height)

            graph.DrawImage(sourceCarBitmap, New Point(0, 0))


        End Using

        ' Only the working copies are disposed. The composite becomes PResult's image, and the
        ' previous image there is disposed first so it is not leaked.
        For Each Bild As Bitmap In {sourceCarBitmap, sourceCarSchattenBitmap, sourceReifenBitmap, sourceReifenBitmap2, sourceFelgeBitmap1, sourceFelgeBitmap2}
            Bild.Dispose()
        Next
        If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
        PResult.Image = coverBitmap

        With SaveFileDialog1
            .RestoreDirectory = True
            .FileName = "68158.png"
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            .Title = "Fahrzeug speichern - GALRAVIO-Cardesigner"

            If .ShowDialog() = DialogResult.OK Then
                ' Saves PResult.Image, which is the composite just built. Cancelling the dialog
                ' still leaves the preview updated but writes no file.
                PResult.Image.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
            End If
        End With

    End Sub

    'Felgen importieren 
    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click
        ' A new dialog is created on each click and disposed after use below.
        Dim OpenFileDialog4 As New OpenFileDialog

        With OpenFileDialog4
            .RestoreDirectory = True
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .InitialDirectory = Application.StartupPath & "\felgenbeispiele"
            .FilterIndex = 1
            .Title = "Felgen importieren - GALRAVIO-Cardesigner"

            If .ShowDialog() = DialogResult.OK Then

                ' The old image is held until both boxes point to the new one and only then
                ' disposed, so neither box is ever left showing a disposed image. Image.FromFile
                ' keeps the chosen file locked while the image is alive.
                Dim previousRim As Image = PicCopy
                PicCopy = Image.FromFile(.FileName)

                PFelge1.Image = PicCopy
                PFelge2.Image = PicCopy
                If previousRim IsNot Nothing Then previousRim.Dispose()
            End If

            .Dispose()
        End With
        Me.Refresh()

    End Sub

    Private Sub CarHell_Click(sender As Object, e As EventArgs) Handles CarHell.Click
        ' The resource is looked up by name. GetObject returns Nothing for a missing name, which
        ' would leave the body box empty.
        PCar.Image = My.Resources.ResourceManager.GetObject("a6_68158_hell")
    End Sub


    Private Sub CarDunkel_Click(sender As Object, e As EventArgs) Handles CarDunkel.Click
        PCar.Image = My.Resources.ResourceManager.GetObject("a6_68158_dunkel")
    End Sub

    ''' <summary>
    ''' Composites the preview exactly as BtnSave_Click does, then copies the application's "files"
    ''' content onto the chosen folder.
    ''' </summary>
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click

        Dim FolderBrowser1 As New FolderBrowserDialog

        With FolderBrowser1
            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:"

            If .ShowDialog = DialogResult.OK Then

                Dim selectedFolderPath As String = FolderBrowser1.SelectedPath
                ' A trailing separator is appended so that the concatenations below, such as &
                ' "_screens", form child paths. A drive root such as "E:\" already ends with one.
                If Not selectedFolderPath.EndsWith(IO.Path.DirectorySeparatorChar) Then selectedFolderPath &= IO.Path.DirectorySeparatorChar

                Dim deltaY = PCar.Location.Y - 33

                Dim sourceCarBitmap As New Bitmap(PCar.Image)
                Dim sourceCarSchattenBitmap As New Bitmap(PCarSchatten.Image)
                Dim sourceReifenBitmap As New Bitmap(PReifen1.Image)
                Dim sourceReifenBitmap2 As New Bitmap(PReifen2.Image)
                Dim sourceFelgeBitmap1 As New Bitmap(PFelge1.Image)
                Dim sourceFelgeBitmap2 As New Bitmap(PFelge2.Image)
                Dim coverBitmap As New Bitmap(380, 198)

                Dim f1F As Integer
                Dim f1H As Integer

                Dim f2F As Integer
                Dim f2H As Integer

                If PFelge1.Size.Width = 43 Then
                    f1F = 44
                    f1H = 103

                    f2F = 278
                    f2H = 103
                ElseIf PFelge1.Size.Width = 45 Then
                    f1F = 43
                    f1H = 102

                    f2F = 277
                    f2H = 102
                ElseIf PFelge1.Size.Width = 47 Then
                    f1F = 42
                    f1H = 101

                    f2F = 276
                    f2H = 101
                ElseIf PFelge1.Size.Width = 49 Then
                    f1F = 41
                    f1H = 100

                    f2F = 275
                    f2H = 100
                End If

                Using graph As Graphics = Graphics.FromImage(coverBitmap)

                    graph.DrawImage(sourceCarSchattenBitmap, New Point(0, 0))
                    graph.DrawImage(sourceReifenBitmap, New Point(37, 97 - deltaY))
                    graph.DrawImage(sourceReifenBitmap2, New Point(271, 97 - deltaY))

                    graph.DrawImage(sourceFelgeBitmap1, f1F, f1H - deltaY, PFelge1.Size.Width, PFelge1.Size.Height)

                    graph.DrawImage(sourceFelgeBitmap2, f2F, f2H - deltaY, PFelge2.Size.Width, PFelge2.Size.Height)

                    graph.DrawImage(sourceCarBitmap, New Point(0, 0))


                End Using

                For Each Bild As Bitmap In {sourceCarBitmap, sourceCarSchattenBitmap, sourceReifenBitmap, sourceReifenBitmap2, sourceFelgeBitmap1, sourceFelgeBitmap2}
                    Bild.Dispose()
                Next
                If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
                PResult.Image = coverBitmap

                Dim filesPath = Application.StartupPath & "\files"

                ' The composite is written into files\HMICarD4 so that it travels with that
                ' folder's copy; the success path deletes it again afterwards.
                PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68158.png"), System.Drawing.Imaging.ImageFormat.Png)

                d = 0
                ' Counts only top-level files, not those in subfolders.
                For Each file As String In System.IO.Directory.GetFiles(filesPath, "*.*")
                    d = d + 1
                Next


                Try
                    CopyDirectoryContents(filesPath & "\_screens", selectedFolderPath & "_screens")


                    ProgressBar1.Value += (100 / d - 0.5).ToString("00")

                    CopyDirectoryContents(filesPath & "\_utils", selectedFolderPath & "_utils")

                    CopyDirectoryContents(filesPath & "\backup", selectedFolderPath & "backup")

                    CopyDirectoryContents(filesPath & "\HMICarD4", selectedFolderPath & "HMICarD4")
                    CopyDirectoryContents(filesPath & "\splashscreens", selectedFolderPath & "splashscreens")


                    ' CopyDirectoryContents is not recursive, so the subfolders are copied by the
                    ' explicit calls above and this call adds only the loose top-level files.
                    CopyDirectoryContents(filesPath, selectedFolderPath)

                    ProgressBar1.Value = ProgressBar1.Maximum

                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." _
                                                      & vbCr & vbCr & "- GALRAVIO mindestens 2 Minuten laufen lassen" _
                                                      & vbCr & "- SD-Karte einstecken und Anweisungen folgen" _
                                                      & vbCr & "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen",
                                           "GALRAVIO-Cardesigner",
                                           System.Windows.Forms.MessageBoxButtons.OK,
                                           System.Windows.Forms.MessageBoxIcon.Information)

                    Me.ProgressBar1.Value = 0

                    ' Removal happens only after a successful copy. If an exception occurs, the
                    ' composite remains in HMICarD4 until the next export overwrites it.
                    Dim filePath = String.Concat(filesPath, "\HMICarD4\68158.png")

                    If File.Exists(filePath) Then
                        File.Delete(filePath)
                    End If

                Catch ex As Exception
                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message, "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
        End With

        FolderBrowser1.Dispose()
    End Sub

    ''' <summary>
    ''' Copies only the top-level files of sourcePath. A missing source is silently skipped, and a
    ''' missing destination is created. Files that already exist at the destination are left
    ''' untouched rather than overwritten.
    ''' </summary>
    Private Sub CopyDirectoryContents(sourcePath As String, destinationPath As String)
        If Not System.IO.Directory.Exists(sourcePath) Then
            Return
        End If

        If Not System.IO.Directory.Exists(destinationPath) Then
            System.IO.Directory.CreateDirectory(destinationPath)
        End If

        ' Kopieren Sie alle Dateien
        For Each filePath As String In System.IO.Directory.GetFiles(sourcePath, "*.*", System.IO.SearchOption.TopDirectoryOnly)
            Dim fileInfo As New System.IO.FileInfo(filePath)
            Dim destinationFilePath As String = System.IO.Path.Combine(destinationPath, fileInfo.Name)
            If Not System.IO.File.Exists(destinationFilePath) Then
                System.IO.File.Copy(filePath, destinationFilePath)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Clips the panel to a rounded rectangle with 15-px arcs at three corners and a 20-px arc at
    ''' the bottom-right, and turns its background black.
    ''' </summary>
    Private Sub roundCorners(obj As Panel)
        obj.BackColor = Color.Black

        Dim graphicsPath As New System.Drawing.Drawing2D.GraphicsPath()
        graphicsPath.StartFigure()
        graphicsPath.AddArc(New Rectangle(0, 0, 15, 15), 180, 90)
        graphicsPath.AddLine(15, 0, obj.Width - 15, 0)
        graphicsPath.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        graphicsPath.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        graphicsPath.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        graphicsPath.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        graphicsPath.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)
        graphicsPath.CloseFigure()
        obj.Region = New Region(graphicsPath)
    End Sub


End Class
