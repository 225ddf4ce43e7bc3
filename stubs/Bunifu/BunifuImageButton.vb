' Stand-in for Bunifu.Framework.UI.BunifuImageButton (outside control library, not served by any
' registry here): a picture box that shows Image and raises Click, with the members the forms set.
Namespace Bunifu.Framework.UI

    Public Class BunifuImageButton
        Inherits PictureBox

        Public Property ImageActive As Image

        Public Property Zoom As Integer

    End Class

End Namespace
