Imports WindowsApplication1.XLControls
' Mono's Windows Forms crashes when controls are made on several threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Public Class Form1Tests
    Private Shared Sub Click(ByVal button As Control)
        ' OnClick is protected, so it is invoked through reflection to raise Click without real
        ' mouse input.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TitleBarButtonsMinimizeAndClose()
        Dim Form As New Form1
        ' Sorting by Left puts Min first and Close second, because Min is placed to the left of
        ' Close.
        Dim Buttons() As XLButton = Form.Controls.OfType(Of XLButton)().OrderBy(Function(b) b.Left).ToArray()
        Assert.Equal(2, Buttons.Length)
        Click(Buttons(0))
        Assert.Equal(FormWindowState.Minimized, Form.WindowState)
        Click(Buttons(1))
        Assert.True(Form.IsDisposed)
    End Sub
End Class
