Imports WindowsApplication1.XLControls
Public Class XLButtonTests
    ''' <summary>
    ''' Exposes the protected mouse handlers so the test can drive each button state without real
    ''' input.
    ''' </summary>
    Private Class PressedButton
        Inherits XLButton
        Public Sub New(ByVal img As Bitmap)
            MyBase.New(img)
        End Sub
        Public Sub Press(ByVal button As MouseButtons)
            OnMouseDown(New MouseEventArgs(button, 1, 5, 5, 0))
        End Sub
        Public Sub Release()
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        End Sub
        Public Sub LeaveButton()
            OnMouseLeave(EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' Frame colours by index; the test bitmap lays them out left to right, each 25 pixels wide.
    ''' </summary>
    Private Shared ReadOnly Frames() As Color = {Color.Red, Color.Lime, Color.Blue, Color.Yellow}

    Private Shared Function Shown(ByVal button As Control) As Integer
        Dim Shot As New Bitmap(button.Width, button.Height)
        button.DrawToBitmap(Shot, New Rectangle(0, 0, Shot.Width, Shot.Height))
        ' Pixel (12, 9) is near the middle of a 25 by 18 frame, so its colour tells which frame
        ' the button drew; -1 means none matched.
        Return Array.FindIndex(Frames, Function(c) c.ToArgb() = Shot.GetPixel(12, 9).ToArgb())
    End Function

    <Fact>
    Public Sub ShowsTheFrameOfEachMouseState()
        Dim Img As New Bitmap(100, 18)
        Using g As Graphics = Graphics.FromImage(Img)
            For i As Integer = 0 To 3
                g.FillRectangle(New SolidBrush(Frames(i)), i * 25, 0, 25, 18)
            Next
        End Using
        Dim Button As New PressedButton(Img)
        ' A fresh button shows frame 1, and a left press switches it to frame 2.
        Assert.Equal(1, Shown(Button))
        Button.Press(MouseButtons.Left)
        Assert.Equal(2, Shown(Button))
        Button.Release()
        Assert.Equal(1, Shown(Button))
        ' After release it returns to frame 1, and leaving the button drops it to frame 0.
        Button.LeaveButton()
        Assert.Equal(0, Shown(Button))
        Button.Press(MouseButtons.Right)
        ' A right-button press is expected to leave frame 0 showing.
        Assert.Equal(0, Shown(Button))
    End Sub
End Class
