' Stand-in for the outside Lybra.Forms.Controls library: a button painted with a gradient that
' changes while the mouse is over it or presses it, with a tooltip, and a band that holds such
' buttons.
Imports System.Drawing.Drawing2D

Namespace Lybra.Forms.Controls

    Public Class HoverGradientButton
        Inherits Button

        Private ReadOnly Tip As New ToolTip
        Private Hovering, Pressing As Boolean
        Private privToolTipActive As Boolean
        Private privToolTipText As String = ""

        Public Property BackColor1 As Color = Color.White
        Public Property BackColor2 As Color = Color.LightSteelBlue
        Public Property HoverColor1 As Color = Color.White
        Public Property HoverColor2 As Color = Color.LightSkyBlue
        Public Property HoverForeColor As Color = Color.Empty
        Public Property ClickColor1 As Color = Color.LightGray
        Public Property ClickColor2 As Color = Color.WhiteSmoke
        Public Property SelectedColor1 As Color = Color.LightGray
        Public Property SelectedColor2 As Color = Color.Gray
        Public Property SelectedHoverColor1 As Color = Color.LightGray
        Public Property SelectedHoverColor2 As Color = Color.Gray
        Public Property BorderNormal As Boolean
        Public Property BorderHover As Boolean
        Public Property BorderNormalColor As Color = Color.SteelBlue
        Public Property BorderHoverColor As Color = Color.SteelBlue
        Public Property BorderSelectedColor As Color = Color.Red
        Public Property GradientMode As LinearGradientMode = LinearGradientMode.Vertical

        Public Property ToolTipActive() As Boolean
            Get
                Return privToolTipActive
            End Get
            Set(ByVal Value As Boolean)
                privToolTipActive = Value
                Tip.Active = Value
            End Set
        End Property

        Public Property ToolTipText() As String
            Get
                Return privToolTipText
            End Get
            Set(ByVal Value As String)
                privToolTipText = Value
                Tip.SetToolTip(Me, Value)
            End Set
        End Property

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            Hovering = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            Hovering = False
            Pressing = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Pressing = True
            Invalidate()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            Pressing = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim Area As Rectangle = ClientRectangle
            If Area.Width <= 0 OrElse Area.Height <= 0 Then Return
            Dim First, Second As Color
            If Pressing Then
                First = ClickColor1 : Second = ClickColor2
            ElseIf Hovering Then
                First = HoverColor1 : Second = HoverColor2
            Else
                First = BackColor1 : Second = BackColor2
            End If
            Using Fill As New LinearGradientBrush(Area, First, Second, GradientMode)
                e.Graphics.FillRectangle(Fill, Area)
            End Using
            Dim Fore As Color = If(Hovering AndAlso Not HoverForeColor.IsEmpty, HoverForeColor, ForeColor)
            TextRenderer.DrawText(e.Graphics, Text, Font, Area, Fore, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            If (Hovering AndAlso BorderHover) OrElse (Not Hovering AndAlso BorderNormal) Then
                Using Edge As New Pen(If(Focused, BorderSelectedColor, If(Hovering, BorderHoverColor, BorderNormalColor)))
                    e.Graphics.DrawRectangle(Edge, 0, 0, Area.Width - 1, Area.Height - 1)
                End Using
            End If
        End Sub
    End Class

    Public Class HoverButtonBand
        Inherits Panel
    End Class
End Namespace
