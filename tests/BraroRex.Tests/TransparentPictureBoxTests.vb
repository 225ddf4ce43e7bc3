''' <summary>
''' Paints a solid red rim into FormA4Limo's PFelge1, whose centre lies inside PCar, and reads that
''' screen pixel: the body drawn above must let the red rim show through.
''' </summary>
Public Class TransparentPictureBoxTests

    <Fact>
    Public Sub RimUnderTheBodyShowsThroughIt()
        Ui.Run(Sub()
                   Dim form = CType(Ui.Open("FormA4Limo"), FormA4Limo)
                   Dim rim As New Bitmap(43, 40)
                   Using g = Graphics.FromImage(rim)
                       g.Clear(Color.Red)
                   End Using
                   form.PFelge1.Image = rim
                   ' Refresh and DoEvents get the pending paint onto the screen before
                   ' CopyFromScreen reads it.
                   form.Refresh()
                   Application.DoEvents()

                   Dim centre = form.PFelge1.PointToScreen(New Point(21, 20))
                   Assert.True(form.PCar.RectangleToScreen(form.PCar.ClientRectangle).Contains(centre))
                   Using shot As New Bitmap(1, 1)
                       Using g = Graphics.FromImage(shot)
                           g.CopyFromScreen(centre, Point.Empty, shot.Size)
                       End Using
                       Assert.Equal(Color.Red.ToArgb(), shot.GetPixel(0, 0).ToArgb())
                   End Using
                   form.Close()
               End Sub)
    End Sub

End Class
