' Stand-in for Bunifu.Framework.UI.BunifuFlatButton (outside control library, not served by any
' registry here): a flat button that draws ButtonText in Textcolor and TextFont on Normalcolor,
' OnHovercolor while the mouse is over it, and raises Click; the other members are only held.
Namespace Bunifu.Framework.UI

    Public Class BunifuFlatButton
        Inherits UserControl

        Private hovered As Boolean

        Public Property Activecolor As Color
        Public Property BorderRadius As Integer
        Public Property ButtonText As String = ""
        Public Property DisabledColor As Color
        Public Property Iconcolor As Color
        Public Property Iconimage As Image
        Public Property Iconimage_right As Image
        Public Property Iconimage_right_Selected As Image
        Public Property Iconimage_Selected As Image
        Public Property IconMarginLeft As Integer
        Public Property IconMarginRight As Integer
        Public Property IconRightVisible As Boolean
        Public Property IconRightZoom As Double
        Public Property IconVisible As Boolean
        Public Property IconZoom As Double
        Public Property IsTab As Boolean
        Public Property Normalcolor As Color
        Public Property OnHovercolor As Color
        Public Property OnHoverTextColor As Color
        Public Property selected As Boolean
        Public Property TextAlign As ContentAlignment
        Public Property Textcolor As Color
        Public Property TextFont As Font = Control.DefaultFont

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            hovered = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            hovered = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(If(hovered, OnHovercolor, Normalcolor))
            TextRenderer.DrawText(e.Graphics, ButtonText, TextFont, ClientRectangle, Textcolor,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
            MyBase.OnPaint(e)
        End Sub

    End Class

End Namespace
