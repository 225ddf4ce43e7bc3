' Lets the user assemble a side view of one car from layered picture boxes (body, shadow, two
' tyres, two rims), raise or lower the body in 2-pixel steps, pick one of four fixed rim sizes,
' import a rim PNG and switch between two body colour resources. Save and export both flatten the
' same layers onto a 327 by 187 bitmap and show it in PResult. Save writes that bitmap to a path
' the user picks. Export writes it into the application's files\HMICarD4 folder and then copies
' the files folder tree onto a chosen folder. The layer offsets depend on PCar's Y position and
' PFelge1's width, so the move and size buttons must keep those on the values the compose code
' looks up.
Imports System.Drawing.Drawing2D
Imports System.IO
Public Class Form_Q5

#Region "Constructor"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Holds the last imported rim image, which both rim boxes share, so it can be disposed once a
    ''' new import replaces it; Nothing until the first import.
    ''' </summary>
    Private Property PicCopy As Image
    ''' <summary>
    ''' Number of files directly in the files folder, recounted at each export and used only for the
    ''' progress step.
    ''' </summary>
    Private d As Integer
    'Versionsnummer:
    Dim myFileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.ExecutablePath)

    Private Sub Form_Q5_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Main.IsAccessible = True
        Me.Hide()
        'move or hide window, so you don't need to set me.visible to false
    End Sub

    Private Sub Form_Q5_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Alpha 30 of 255 gives the panel a faint white tint over whatever lies behind it.
        Panel2.BackColor = Color.FromArgb(30, 255, 255, 255) 'für TRansparente Buttons
        Me.Text = "GALRAVIO-Cardesigner | Audi Q5 (8R) SUV" 'Titel und Fahrzeug
        copyright.Text = "© 2023 WelreRia.com | V" & myFileVersionInfo.FileVersion
        'Buttons disablen
        If PCar.Location.Y = 36 Then
            ' Only the upper limit is checked here, so a body starting at Y 46 leaves both buttons
            ' enabled until the first click.
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves body and shadow up together while tyres and rims stay put, which changes the gap
    ''' between body and wheels. The limits 36 and 46 are exact matches, so the buttons only disable
    ''' themselves when the body starts on an even Y between them.
    ''' </summary>
    Private Sub BtnHoch_Click(sender As Object, e As EventArgs) Handles BtnHoch.Click
        PCar.Top = PCar.Top - 2
        PCarSchatten.Top = PCarSchatten.Top - 2
        ' Both buttons are re-enabled first so that, away from either limit, each direction is
        ' available again.
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True
        'Buttons disablen, wenn unten angekommen
        If PCar.Location.Y = 36 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 46 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Mirror of BtnHoch_Click, moving 2 pixels down; starting from 36, five clicks reach 46 and
    ''' disable this button.
    ''' </summary>
    Private Sub BtnRunter_Click(sender As Object, e As EventArgs) Handles BtnRunter.Click
        PCar.Top = PCar.Top + 2
        PCarSchatten.Top = PCarSchatten.Top + 2
        BtnHoch.Enabled = True
        BtnRunter.Enabled = True
        'Buttons disablen, wenn unten angekommen
        If PCar.Location.Y = 36 Then
            BtnHoch.Enabled = False
            BtnRunter.Enabled = True
        ElseIf PCar.Location.Y = 46 Then
            BtnHoch.Enabled = True
            BtnRunter.Enabled = False
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Each size step adds 2 to width and height and moves the box 1 pixel left and up, which keeps
    ''' the centre fixed: 43 wide at x 94 gives centre 115.5, and 45 wide at x 93 also gives 115.5.
    ''' The widths 43, 45, 47 and 49 are the keys that both compose routines look up.
    ''' </summary>
    Private Sub Btn18_Click(sender As Object, e As EventArgs) Handles Btn18.Click
        PFelge1.Size = New Size(43, 40)
        PFelge1.Location = New Point(94, 136)
        PFelge2.Size = New Size(43, 40)
        PFelge2.Location = New Point(303, 137)
        Me.Refresh()
    End Sub

    Private Sub Btn19_Click(sender As Object, e As EventArgs) Handles Btn19.Click
        PFelge1.Size = New Size(45, 42)
        PFelge1.Location = New Point(93, 135)
        PFelge2.Size = New Size(45, 42)
        PFelge2.Location = New Point(302, 136)
        Me.Refresh()
    End Sub

    Private Sub Btn20_Click(sender As Object, e As EventArgs) Handles Btn20.Click
        PFelge1.Size = New Size(47, 44)
        PFelge1.Location = New Point(92, 134)
        PFelge2.Size = New Size(47, 44)
        PFelge2.Location = New Point(301, 135)
        Me.Refresh()
    End Sub

    Private Sub Btn21_Click(sender As Object, e As EventArgs) Handles Btn21.Click
        PFelge1.Size = New Size(49, 46)
        PFelge1.Location = New Point(91, 133)
        PFelge2.Size = New Size(49, 46)
        PFelge2.Location = New Point(300, 134)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Flattens all layers into a new bitmap, shows it in PResult and then offers to save it as
    ''' PNG.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        'Fahrzeug auf Template Posieren 
        Dim intField As Integer = PCar.Location.Y 'für Yaxis des Fahrzeuges
        ' Body and shadow are always drawn at 0,0, so the wheels are shifted up by intDiff
        ' instead, keeping their offset to the body as on the form: at Y 36 the tyres land at
        ' 97-3=94, at Y 46 at 97-13=84.
        Dim intDiff As Integer = intField - 33 'Differenz bestimmen um Fahrzeug auf Template zu setzen
        Dim x1 As Integer
        Dim y1 As Integer
        Dim x2 As Integer
        Dim y2 As Integer
        ' Copies are drawn rather than the boxes' own images, so they can be disposed afterwards
        ' without touching what the form displays.
        Dim bmpAuto As New Bitmap(PCar.Image)

        Dim bmpAutoSchatt As New Bitmap(PCarSchatten.Image)
        Dim bmpReifenVa As New Bitmap(PReifen1.Image)
        Dim bmpReifenHa As New Bitmap(PReifen2.Image)
        Dim bmpFelgeVa As New Bitmap(PFelge1.Image)
        Dim bmpFelgeHa As New Bitmap(PFelge2.Image)
        Dim bmpNew As New Bitmap(327, 187) 'Größe in Pixel setzen


        'Positionspunkte für Felgen bestimmen
        If PFelge1.Size.Width = 43 Then
            ' Each set is the on-form rim position minus PCar's start position of 58,33. For 19",
            ' the form position 93,135 becomes 35,102. If the width matches none of 43/45/47/49,
            ' x1 to y2 stay 0.
            x1 = 36
            y1 = 103
            x2 = 245
            y2 = 103
        ElseIf PFelge1.Size.Width = 45 Then
            x1 = 35
            y1 = 102
            x2 = 244
            y2 = 102
        ElseIf PFelge1.Size.Width = 47 Then
            x1 = 34
            y1 = 101
            x2 = 243
            y2 = 101
        ElseIf PFelge1.Size.Width = 49 Then
            x1 = 33
            y1 = 100
            x2 = 242
            y2 = 100
        End If


        Dim graph As Graphics = Graphics.FromImage(bmpNew)

        Try

            ' Drawing order sets the stacking: shadow first, then tyres, then rims, and the body
            ' last so it lies over all wheel layers.
            graph.DrawImage(bmpAutoSchatt, New Point(0, 0))
            graph.DrawImage(bmpReifenVa, New Point(29, 97 - intDiff))
            graph.DrawImage(bmpReifenHa, New Point(238, 97 - intDiff))
            ' Rims are stretched to the current box size, so an imported PNG of any resolution is
            ' drawn at the chosen rim size.
            graph.DrawImage(bmpFelgeVa, x1, y1 - intDiff, PFelge1.Size.Width, PFelge1.Size.Height)
            graph.DrawImage(bmpFelgeHa, x2, y2 - intDiff, PFelge2.Size.Width, PFelge2.Size.Height)
            graph.DrawImage(bmpAuto, New Point(0, 0))

        Finally
            If (graph IsNot Nothing) Then
                graph.Dispose()
            End If
        End Try

        ' Only the working copies are freed; bmpNew lives on as PResult's image.
        For Each Bild As Bitmap In {bmpAuto, bmpAutoSchatt, bmpReifenVa, bmpReifenHa, bmpFelgeVa, bmpFelgeHa}
            Bild.Dispose()
        Next
        ' The previous result is disposed before being replaced, so repeated saves don't keep
        ' earlier bitmaps alive.
        If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
        PResult.Image = bmpNew

        With SaveFileDialog1
            .RestoreDirectory = True
            .FileName = "68159.png" 'Model-Designator!
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .FilterIndex = 1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) 'Pfad Speichern als
            .Title = "Fahrzeug speichern - GALRAVIO-Cardesigner" 'Windowstitel

            ' Cancelling leaves the composed image shown in PResult but writes no file.
            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                PResult.Image.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Png)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Loads a user-chosen PNG into both rim boxes as one shared Image.
    ''' </summary>
    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click

        Dim ofd As New OpenFileDialog
        With ofd
            .RestoreDirectory = True
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "PNG-Bilddatei (*.png)|*.png"
            .InitialDirectory = Application.StartupPath & "\felgenbeispiele" 'Pfad Öffnen als
            .FilterIndex = 1
            .Title = "Felgen importieren - GALRAVIO-Cardesigner" 'Windowstitel

            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                Dim previousRim As Image = PicCopy
                ' Image.FromFile keeps the file open while the image lives, so the chosen file
                ' stays locked until the next import disposes this image.
                PicCopy = Image.FromFile(.FileName)
                PFelge1.Image = PicCopy
                PFelge2.Image = PicCopy
                ' The old image is disposed only after both boxes point at the new one, so neither
                ' box is left drawing a disposed image.
                If previousRim IsNot Nothing Then previousRim.Dispose()
            End If
            .Dispose()

        End With
        Me.Refresh()

    End Sub
    'Farbwahlbuttons
    Private Sub CarHell_Click(sender As Object, e As EventArgs) Handles CarHell.Click
        ' GetObject returns Object, assigned to the Image property by late binding; it returns
        ' Nothing when no resource has that name.
        PCar.Image = My.Resources.ResourceManager.GetObject("68159hell")
    End Sub

    Private Sub CarDunkel_Click(sender As Object, e As EventArgs) Handles CarDunkel.Click
        PCar.Image = My.Resources.ResourceManager.GetObject("68159dunkel")
    End Sub


    ''' <summary>
    ''' Composes the image exactly as BtnSave_Click does, but stores it inside the source tree so
    ''' the copy step below carries it to the target.
    ''' </summary>
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click

        Dim fbd As New FolderBrowserDialog
        With fbd
            .RootFolder = System.Environment.SpecialFolder.MyComputer
            .ShowNewFolderButton = False
            .Description = "ACHTUNG! Einen LEEREN Wechseldatenträger (SD-Karte) auswählen:"
            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                Dim Zielpfad As String = fbd.SelectedPath 'für SD Karte
                ' A trailing separator is needed because the target subfolder paths below are
                ' built by plain string joining.
                If Not Zielpfad.EndsWith(IO.Path.DirectorySeparatorChar) Then Zielpfad &= IO.Path.DirectorySeparatorChar

                Dim Quellpfad As String = Application.StartupPath & "\files"
                Dim DeleteFile As String
                Dim Datei As String

                'Fahrzeug auf Template Posieren
                Dim intField As Integer = PCar.Location.Y 'für Yaxis des Fahrzeuges
                Dim intDiff As Integer = intField - 33 'Differenz bestimmen um Fahrzeug auf Template zu setzen
                Dim x1 As Integer
                Dim y1 As Integer
                Dim x2 As Integer
                Dim y2 As Integer

                Dim bmpAuto As New Bitmap(PCar.Image)
                Dim bmpAutoSchatt As New Bitmap(PCarSchatten.Image)
                Dim bmpReifenVa As New Bitmap(PReifen1.Image)
                Dim bmpReifenHa As New Bitmap(PReifen2.Image)
                Dim bmpFelgeVa As New Bitmap(PFelge1.Image)
                Dim bmpFelgeHa As New Bitmap(PFelge2.Image)
                Dim bmpNew As New Bitmap(327, 187) 'Größe in Pixel setzen

                'Positionspunkte für Felgen bestimmen
                If PFelge1.Size.Width = 43 Then
                    x1 = 36
                    y1 = 103
                    x2 = 245
                    y2 = 103
                ElseIf PFelge1.Size.Width = 45 Then
                    x1 = 35
                    y1 = 102
                    x2 = 244
                    y2 = 102
                ElseIf PFelge1.Size.Width = 47 Then
                    x1 = 34
                    y1 = 101
                    x2 = 243
                    y2 = 101
                ElseIf PFelge1.Size.Width = 49 Then
                    x1 = 33
                    y1 = 100
                    x2 = 242
                    y2 = 100
                End If

                Dim graph As Graphics = Graphics.FromImage(bmpNew)

                Try

                    graph.DrawImage(bmpAutoSchatt, New Point(0, 0))
                    graph.DrawImage(bmpReifenVa, New Point(29, 97 - intDiff))
                    graph.DrawImage(bmpReifenHa, New Point(238, 97 - intDiff))
                    graph.DrawImage(bmpFelgeVa, x1, y1 - intDiff, PFelge1.Size.Width, PFelge1.Size.Height)
                    graph.DrawImage(bmpFelgeHa, x2, y2 - intDiff, PFelge2.Size.Width, PFelge2.Size.Height)
                    graph.DrawImage(bmpAuto, New Point(0, 0))

                Finally
                    If (graph IsNot Nothing) Then
                        graph.Dispose()
                    End If
                End Try

                For Each Bild As Bitmap In {bmpAuto, bmpAutoSchatt, bmpReifenVa, bmpReifenHa, bmpFelgeVa, bmpFelgeHa}
                    Bild.Dispose()
                Next
                If PResult.Image IsNot Nothing Then PResult.Image.Dispose()
                PResult.Image = bmpNew
                'File Export Machun
                PResult.Image.Save(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", "68159.png"), Imaging.ImageFormat.Png)

                'File Counter - nicht entfernen
                d = 0
                ' Counts only files directly in the files folder, not those in its subfolders.
                For Each Datei In Directory.GetFiles(Quellpfad, "*.*")
                    d = d + 1
                Next Datei

                'File Copy Machine - Dateien löschen,überschreiben, Kopieren
                Dim TargetScreens As String = Zielpfad & "_screens"
                Dim TargetScripts As String = Zielpfad & "_utils"
                Dim TargetBackup As String = Zielpfad & "backup"
                Dim TargetHMICarD4 As String = Zielpfad & "HMICarD4"
                Dim TargetSplashscreens As String = Zielpfad & "splashscreens"
                ' Only the copy steps and the clean-up are inside this Try; a failing copy stops
                ' the remaining ones and skips deleting the composed PNG.
                Try

                    CopyDirectoryContents(Quellpfad & "\_screens", TargetScreens)
                    ' The step is computed as a Double, formatted as a two-digit string and
                    ' converted back when added: with d = 3, 100/3 - 0.5 = 32.83 gives "33".
                    ProgressBar1.Value = ProgressBar1.Value + ((100 / d) - 0.5).ToString("00")
                    CopyDirectoryContents(Quellpfad & "\_utils", TargetScripts)
                    CopyDirectoryContents(Quellpfad & "\backup", TargetBackup)
                    CopyDirectoryContents(Quellpfad & "\HMICarD4", TargetHMICarD4)
                    CopyDirectoryContents(Quellpfad & "\splashscreens", TargetSplashscreens)
                    ' The subfolders are copied first, then the top-level files;
                    ' CopyDirectoryContents does not descend into subfolders, so each one is named
                    ' explicitly.
                    CopyDirectoryContents(Quellpfad, Zielpfad)
                    ProgressBar1.Value = ProgressBar1.Maximum
                    MessageBox.Show("Export auf SD-Karte erfolgreich fertiggestellt." & vbCr & vbCr &
                                    "- GALRAVIO mindestens 2 Minuten laufen lassen" & vbCr &
                                    "- SD-Karte einstecken und Anweisungen folgen" & vbCr &
                                    "- Nach erfolgreichem Beenden, GALRAVIO-Reset durchführen", "GALRAVIO-Cardesigner",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The message box is modal, so the bar shows full until the user closes it and
                    ' only then drops back to 0.
                    ProgressBar1.Value = 0
                    'Wiederholungsschleife verhindern
                    DeleteFile = Quellpfad & "\HMICarD4\68159.png"
                    ' The composed PNG is removed from the source only after every copy succeeded,
                    ' so it is not left in files\HMICarD4; after an error it stays there.
                    If System.IO.File.Exists(DeleteFile) = True Then
                        System.IO.File.Delete(DeleteFile)
                    End If

                Catch ex As Exception
                    MessageBox.Show("Beim Erstellen ist ein Fehler aufgetreten: " & ex.Message,
                                    "GALRAVIO-Cardesigner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
            .Dispose()
        End With

    End Sub

    '###### Directory Copy Machine

    Private Sub CopyDirectoryContents(ByVal sourcePath As String, ByVal destinationPath As String)

        'Verhindert Abstürze bei nicht Hmi Directorien
        If Not System.IO.Directory.Exists(sourcePath) Then

        Else

            'Sicherstellen das Pfad vorhanden ist
            If Not System.IO.Directory.Exists(destinationPath) Then
                ' The destination is created only when the source exists, because a missing source
                ' skips the whole branch and leaves nothing on the target.
                System.IO.Directory.CreateDirectory(destinationPath)
            End If

            'Durchgehen aller Dateien im Quellpfad und checken und kopieren wenn nicht vorhanden
            For Each filePath As String In System.IO.Directory.GetFiles(sourcePath, "*.*", System.IO.SearchOption.TopDirectoryOnly)

                ' Only files directly in sourcePath are handled; subfolders are not visited.
                Dim info As New System.IO.FileInfo(filePath)
                Dim destFilePath As String = System.IO.Path.Combine(destinationPath, info.Name)

                ' Files already at the target are left untouched, never overwritten; this also
                ' keeps File.Copy, which throws when the destination exists and overwrite is not
                ' requested, from failing on a non-empty target.
                If Not System.IO.File.Exists(destFilePath) Then
                    System.IO.File.Copy(filePath, destFilePath)
                End If

            Next
        End If
    End Sub

    '##Buttons and Panels abrunden
    Private Sub roundCorners(ByVal obj As Panel)
        ' Builds a clockwise rounded outline: arcs start at 180, -90, 0 and 90 degrees for the
        ' top-left, top-right, bottom-right and bottom-left corners, joined by straight edges.
        ' Three arcs use a 15-pixel box, while the bottom-right one uses a 20-pixel box.
        obj.BackColor = Color.Black
        Dim pth As GraphicsPath = New GraphicsPath
        pth.StartFigure()
        pth.AddArc(New Rectangle(0, 0, 15, 15), 180, 90)
        pth.AddLine(15, 0, obj.Width - 15, 0)
        pth.AddArc(New Rectangle(obj.Width - 15, 0, 15, 15), -90, 90)
        pth.AddLine(obj.Width, 15, obj.Width, obj.Height - 15)
        pth.AddArc(New Rectangle(obj.Width - 20, obj.Height - 20, 20, 20), 0, 90)
        pth.AddLine(obj.Width - 15, obj.Height, 15, obj.Height)
        pth.AddArc(New Rectangle(0, obj.Height - 15, 15, 15), 90, 90)
        pth.CloseFigure()
        ' The control neither paints nor receives mouse input outside its region, so the corners
        ' become see-through.
        obj.Region = New Region(pth)
    End Sub
End Class
