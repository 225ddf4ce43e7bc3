''' <summary>
''' A picture box whose transparent pixels show what lies behind it: the parent's background and
''' the sibling controls below it in z-order that overlap it.
''' </summary>
Public Class TransparentPictureBox
    Inherits PictureBox

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        If Parent Is Nothing Then Return

        ' From the bottom of the z-order up to the control just below this one. A transparent
        ' sibling needs no background of its own: the siblings below it are painted here too.
        For i As Integer = Parent.Controls.Count - 1 To Parent.Controls.GetChildIndex(Me) + 1 Step -1
            Dim below As Control = Parent.Controls(i)
            If below.Visible AndAlso below.Bounds.IntersectsWith(Bounds) Then
                Dim state = e.Graphics.Save()
                e.Graphics.TranslateTransform(below.Left - Left, below.Top - Top)
                Dim args As New PaintEventArgs(e.Graphics, below.ClientRectangle)
                If Not TypeOf below Is TransparentPictureBox Then InvokePaintBackground(below, args)
                InvokePaint(below, args)
                e.Graphics.Restore(state)
            End If
        Next
    End Sub

End Class
