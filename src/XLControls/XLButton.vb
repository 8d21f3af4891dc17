' Draws a button from one image holding a horizontal strip of four equal-width frames, picking the
' frame from the latest mouse state. Mouse handlers store that state and call RedrawIfChanged,
' which invalidates only when it differs from the last one seen; OnPaint then copies the matching
' frame to the control's top-left corner.
Imports System, System.Drawing
Imports System.Windows.Forms
Namespace XLControls
Public Class XLButton
    Inherits Control
    Private XLButtenImg As Image
    Private XLButtenState As MouseButtons = MouseButtons.None
    ''' <summary>
    ''' Starts as Right, unlike the initial None state, so the first hover or leave triggers a
    ''' repaint.
    ''' </summary>
    Private XLButtenLast As MouseButtons = MouseButtons.Right
    Private XLButtenSize As Size
    Protected Overrides ReadOnly Property DefaultSize() As System.Drawing.Size
        Get
            Return New Size(25, 18)
        End Get
    End Property
    Public Sub New(ByVal img As Bitmap)
        ' img must not be Nothing, since its size is read at once and kept for every paint.
        XLButtenImg = img
        XLButtenSize.Width = XLButtenImg.Width
        XLButtenSize.Height = XLButtenImg.Height
        BackColor = Color.White
    End Sub
    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim DestRect As New Rectangle
        Dim SrcRect As New Rectangle
        ' SrcRect picks the frame. Idle hover shows the second frame, a left press the
        ' third, and any other state the first. For example, a 100 px wide image gives 25 px
        ' frames.
        Select Case XLButtenState
            Case MouseButtons.None
                SrcRect.X = CInt(XLButtenSize.Width / 4)
            Case MouseButtons.Middle
                SrcRect.X = 0
            Case MouseButtons.Left
                SrcRect.X = CInt(XLButtenSize.Width / 2)
        End Select
        DestRect.X = 0
        DestRect.Y = 0
        DestRect.Width = XLButtenSize.Width \ 4
        DestRect.Height = XLButtenSize.Height
        SrcRect.Height = XLButtenImg.Height
        SrcRect.Width = XLButtenSize.Width \ 4
        SrcRect.Y = 0
        e.Graphics.DrawImage(XLButtenImg, DestRect, SrcRect, GraphicsUnit.Pixel)
    End Sub
    Protected Overloads Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Any button is stored; OnPaint gives only Left its own frame, so other buttons show the
        ' first one.
        XLButtenState = e.Button
        RedrawIfChanged()
    End Sub
    Protected Overloads Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        XLButtenState = MouseButtons.None
        RedrawIfChanged()
    End Sub

    Protected Overloads Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        ' Middle marks the pointer being outside the control, so leaving shows the first frame.
        XLButtenState = MouseButtons.Middle
        RedrawIfChanged()
    End Sub
    Protected Overloads Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Moves with a button held change nothing, so a held left press keeps the pressed frame
        ' while dragging.
        If (e.Button = MouseButtons.None) Then
            ' ...user moved mouse over control with no button pressed
            XLButtenState = MouseButtons.None
            RedrawIfChanged()
        End If
    End Sub
    Private Sub RedrawIfChanged()
        If (XLButtenLast <> XLButtenState) Then
            XLButtenLast = XLButtenState
            Invalidate()
        End If
    End Sub
End Class
End Namespace
