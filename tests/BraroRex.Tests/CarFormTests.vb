''' <summary>The jobs of the nine car forms, each tried on every form.</summary>
Public Class CarFormTests

    ' Form, code of the exported picture, name of its bodies in My.Resources.
    Public Shared ReadOnly Models As New TheoryData(Of String, String, String) From {
        {"FormA4Limo", "68158", "68158"}, {"Form_A4Avant", "68157", "68157"},
        {"Form_A4Cabrio", "68169", "68169"}, {"Form_A4Allroad", "68167", "68167"},
        {"Form_A5", "68168", "68168"}, {"Form_A6Limo", "68153", "a6_68153_"},
        {"Form_A6Avant", "68152", "a6_68152_"}, {"Form_A6Allroad", "68158", "a6_68158_"},
        {"Form_Q5", "68159", "68159"}}

    ''' <summary>
    ''' Opaque colour painted into the imported rim. Because alpha is 255, a pixel read back after
    ''' the PNG round trip can be compared exactly.
    ''' </summary>
    Private Shared ReadOnly RimColour As Color = Color.FromArgb(255, 200, 20, 40)

    ' Runs body on the form as Main shows it, and closes the form again.
    Private Shared Sub WithForm(name As String, body As Action(Of Form))
        ' Ui.Run executes the body on the single UI thread and rethrows its failure here. The
        ' Finally closes the default instance even when an assertion fails, so the next test does
        ' not find it open.
        Ui.Run(Sub()
                   Dim form = Ui.Open(name)
                   Try
                       body(form)
                   Finally
                       form.Close()
                   End Try
               End Sub)
    End Sub

    Private Shared Sub Click(form As Form, button As String)
        Ui.Part(Of Button)(form, button).PerformClick()
    End Sub

    ' A rim picture, transparent but for a small block in its centre, picked in the open dialog.
    Private Shared Sub ImportRim(form As Form)
        ' A fresh GUID name keeps runs from finding an older file. The file is not deleted
        ' afterwards.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".png")
        ' 43×40 is the smallest rim size in RimSizesKeepTheRimCentre. A new bitmap starts fully
        ' transparent, and the block covers x 18–24 and y 17–22, so it holds pixel (21, 20) while
        ' (2, 2) stays transparent.
        Using rim As New Bitmap(43, 40)
            Using g = Graphics.FromImage(rim)
                g.FillRectangle(New SolidBrush(RimColour), 18, 17, 7, 6)
            End Using
            rim.Save(path, Imaging.ImageFormat.Png)
        End Using
        ' The answer is queued before the click: the open dialog is modal, so the Ui timer picks
        ' the file while BtnOpen's handler waits.
        Ui.Choose(path)
        Click(form, "BtnOpen")
    End Sub

    <Theory, MemberData(NameOf(Models))>
    Public Sub RaiseAndLowerMoveBodyAndShadowBetweenTheLimits(name As String, code As String, body As String)
        WithForm(name, Sub(form)
                           Dim car = Ui.Part(Of PictureBox)(form, "PCar")
                           Dim shadow = Ui.Part(Of PictureBox)(form, "PCarSchatten")
                           Dim hoch = Ui.Part(Of Button)(form, "BtnHoch")
                           Dim runter = Ui.Part(Of Button)(form, "BtnRunter")
                           ' Starting at the highest position, BtnHoch is disabled. Each BtnRunter
                           ' click lowers the car 2 px, and after five clicks BtnRunter is
                           ' disabled, so with top 100 the car moves through 102…110 and back to
                           ' 100. The shadow must keep its distance all the way.
                           Dim top = car.Top, gap = shadow.Top - car.Top
                           Assert.False(hoch.Enabled)
                           For steps = 1 To 5
                               Assert.True(runter.Enabled)
                               runter.PerformClick()
                               Assert.Equal(top + 2 * steps, car.Top)
                               Assert.Equal(gap, shadow.Top - car.Top)
                           Next
                           Assert.False(runter.Enabled)
                           For steps = 4 To 0 Step -1
                               Assert.True(hoch.Enabled)
                               hoch.PerformClick()
                               Assert.Equal(top + 2 * steps, car.Top)
                               Assert.Equal(gap, shadow.Top - car.Top)
                           Next
                           Assert.False(hoch.Enabled)
                           Assert.True(runter.Enabled)
                       End Sub)
    End Sub

    <Theory, MemberData(NameOf(Models))>
    Public Sub RimSizesKeepTheRimCentre(name As String, code As String, body As String)
        WithForm(name, Sub(form)
                           Dim rims = {Ui.Part(Of PictureBox)(form, "PFelge1"), Ui.Part(Of PictureBox)(form, "PFelge2")}
                           ' Doubling the centre avoids halving odd sizes. Each size step is 2 px
                           ' smaller, so the rim must move 1 px: with Left L and width 49, 2L+49
                           ' equals 2(L+1)+47.
                           Dim centres = rims.Select(Function(rim) New Point(2 * rim.Left + rim.Width, 2 * rim.Top + rim.Height)).ToList()
                           ' Btn21, Btn20, Btn19 and Btn18 give these sizes in order, each 2 px
                           ' smaller in both width and height.
                           Dim sizes = {New Size(49, 46), New Size(47, 44), New Size(45, 42), New Size(43, 40)}
                           Dim buttons = {"Btn21", "Btn20", "Btn19", "Btn18"}
                           For i = 0 To 3
                               Click(form, buttons(i))
                               For r = 0 To 1
                                   Assert.Equal(sizes(i), rims(r).Size)
                                   Assert.Equal(centres(r), New Point(2 * rims(r).Left + rims(r).Width, 2 * rims(r).Top + rims(r).Height))
                               Next
                           Next
                       End Sub)
    End Sub

    <Theory, MemberData(NameOf(Models))>
    Public Sub ColourButtonsShowTheModelsBodies(name As String, code As String, body As String)
        WithForm(name, Sub(form)
                           Dim car = Ui.Part(Of PictureBox)(form, "PCar")
                           For Each colour In {"Dunkel", "Hell"}
                               Dim before = car.Image
                               Click(form, "Car" & colour)
                               ' The resource name is the body prefix from Models plus "dunkel" or
                               ' "hell". Only the size is compared with the resource, not the
                               ' object.
                               Dim expected = CType(Global.BraroRex.My.Resources.ResourceManager.GetObject(body & colour.ToLower()), Image)
                               Assert.NotNull(car.Image)
                               ' Dunkel is clicked first, then Hell, so each click must replace
                               ' the image shown before it.
                               Assert.NotSame(before, car.Image)
                               Assert.Equal(expected.Size, car.Image.Size)
                           Next
                       End Sub)
    End Sub

    <Theory, MemberData(NameOf(Models))>
    Public Sub ImportedRimIsShownOnBothRims(name As String, code As String, body As String)
        WithForm(name, Sub(form)
                           ImportRim(form)
                           For Each rim In {"PFelge1", "PFelge2"}
                               Dim picture = CType(Ui.Part(Of PictureBox)(form, rim).Image, Bitmap)
                               ' The opaque centre and the transparent corner must both survive,
                               ' so the imported picture is not flattened onto a background.
                               Assert.Equal(RimColour, picture.GetPixel(21, 20))
                               Assert.Equal(0, picture.GetPixel(2, 2).A)
                           Next
                       End Sub)
    End Sub

    ' Lowers the car one step, picks 20" rims and saves the composite into a new file.
    Private Shared Function Save(form As Form) As String
        ' Lowering the car and picking 20" rims moves both away from the start layout, so the
        ' composite must follow the preview's current positions.
        Click(form, "BtnRunter")
        Click(form, "Btn20")
        ImportRim(form)
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".png")
        Ui.Choose(path)
        Click(form, "BtnSave")
        Return path
    End Function

    <Theory, MemberData(NameOf(Models))>
    Public Sub SaveComposesTheCarAtTheBodysSize(name As String, code As String, body As String)
        WithForm(name, Sub(form)
                           Dim path = Save(form)
                           Dim car = Ui.Part(Of PictureBox)(form, "PCar")
                           Dim result = CType(Ui.Part(Of PictureBox)(form, "PResult").Image, Bitmap)
                           ' The result has the body image's size, not the size of the PCar
                           ' control.
                           Assert.Equal(car.Image.Size, result.Size)
                           ' Each rim lies on the body where the preview shows it.
                           For Each rim In {Ui.Part(Of PictureBox)(form, "PFelge1"), Ui.Part(Of PictureBox)(form, "PFelge2")}
                               ' The rim's centre is moved into body image coordinates by
                               ' subtracting PCar's position. With rim Left 130, car Left 100 and
                               ' width 47, that gives 30 + 47 \ 2 = 53.
                               Dim centre = New Point(rim.Left - car.Left + rim.Width \ 2, rim.Top - car.Top + rim.Height \ 2)
                               Assert.Equal(RimColour, result.GetPixel(centre.X, centre.Y))
                           Next
                           Using saved = Image.FromFile(path)
                               ' The saved file must really be encoded as PNG, not only carry the
                               ' extension.
                               Assert.Equal(Imaging.ImageFormat.Png.Guid, saved.RawFormat.Guid)
                               Assert.Equal(result.Size, saved.Size)
                           End Using
                       End Sub)
    End Sub

    ' Exports into card, answering the folder dialog and the closing message.
    Private Shared Function Export(form As Form, card As String) As String
        ' Both the folder answer and the message answer are queued before the click. BtnExport is
        ' fetched only as a Control, so its Click is raised through OnClick. The message text is
        ' read after the click returns.
        Ui.Choose(card)
        Dim message = Ui.Confirm()
        Ui.RaiseClick(Ui.Part(Of Control)(form, "BtnExport"))
        Return message()
    End Function

    <Theory, MemberData(NameOf(Models))>
    Public Sub ExportPutsThePictureAndTheFilesIntoTheChosenFolder(name As String, code As String, body As String)
        WithForm(name, Sub(form)
                           Dim saved = Save(form)
                           Dim card = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
                           Directory.CreateDirectory(card)
                           ' The picture is named after the model's code. FormA4Limo and
                           ' Form_A6Allroad share 68158.
                           Dim picture = IO.Path.Combine(card, "HMICarD4", code & ".png")
                           Dim script = IO.Path.Combine(card, "update.sh")

                           Assert.StartsWith("Export auf SD-Karte erfolgreich", Export(form, card))
                           Assert.True(File.Exists(script))
                           Assert.True(File.Exists(picture))
                           ' The export writes the picture to the card only, with no copy in the
                           ' application's own files folder.
                           Assert.False(File.Exists(IO.Path.Combine(Application.StartupPath, "files", "HMICarD4", code & ".png")))
                           ' The exported picture is the saved one.
                           Using expected As New Bitmap(saved), actual As New Bitmap(picture)
                               Assert.Equal(expected.Size, actual.Size)
                               For x = 0 To expected.Width - 1
                                   For y = 0 To expected.Height - 1
                                       Assert.Equal(expected.GetPixel(x, y), actual.GetPixel(x, y))
                                   Next
                               Next
                           End Using

                           ' A file already on the card stays as it is.
                           File.WriteAllText(script, "already on the card")
                           ' A second export onto the same card must not overwrite update.sh.
                           Export(form, card)
                           Assert.Equal("already on the card", File.ReadAllText(script))
                       End Sub)
    End Sub

    <Theory, MemberData(NameOf(Models))>
    Public Sub ClosingHidesTheFormAndMainStaysOpen(name As String, code As String, body As String)
        ' Main stays open while the model form is closed, and opening the form by name again must
        ' give a form that still reacts: one BtnRunter click lowers it 2 px from wherever it now
        ' starts.
        Ui.Run(Sub()
                   Dim main = Ui.Open("Main")
                   Dim form = Ui.Open(name)
                   form.Close()
                   Assert.False(form.Visible)
                   Assert.True(main.Visible)
                   ' Opened again from Main, it works again.
                   Dim again = Ui.Open(name)
                   Dim car = Ui.Part(Of PictureBox)(again, "PCar")
                   Dim top = car.Top
                   Click(again, "BtnRunter")
                   Assert.Equal(top + 2, car.Top)
                   again.Close()
               End Sub)
    End Sub

End Class
