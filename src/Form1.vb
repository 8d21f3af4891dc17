''' <summary>
''' The main window. It has no system border: the Title, Line and LineX bitmaps are drawn as its
''' title bar and border lines, and two XLButtons close and minimize it. SQL typed into its box
''' runs through Winapi on Enter, on data.mdb beside the program, and the grid shows the result.
''' </summary>
Public Class Form1
    Inherits Form
    Private WithEvents CloseButton As New XLControls.XLButton(My.Resources.close)
    Private WithEvents MinButton As New XLControls.XLButton(My.Resources.Min)
    Private WithEvents SqlBox As New TextBox
    Private ResultGrid As New DataGridView
    Private TitleImage As Bitmap = My.Resources.Title
    Private LineImage As Bitmap = My.Resources.Line
    Private LineXImage As Bitmap = My.Resources.LineX
    ''' <summary>
    ''' The path is data.mdb in the program's startup folder. The Winapi constructor can throw
    ''' (WinapiTests expects it to when the folder is missing), and because this is a field
    ''' initializer, that exception escapes New Form1.
    ''' </summary>
    Private Db As New Winapi("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(Application.StartupPath, "data.mdb"))
    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        ClientSize = New Size(400, 300)
        ' Close sits flush with the right edge and Min sits just left of it. These positions use
        ' the 400-pixel width set above, and the anchors keep both buttons pinned to the right
        ' when the form is resized.
        CloseButton.Location = New Point(ClientSize.Width - CloseButton.Width, 0)
        MinButton.Location = New Point(CloseButton.Left - MinButton.Width, 0)
        CloseButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        MinButton.Anchor = CloseButton.Anchor
        Controls.Add(CloseButton)
        Controls.Add(MinButton)
        ' Reserves room for the painted border so the docked box and grid never cover it: Line's
        ' width on each side, Title's height on top and LineX's height at the bottom.
        Padding = New Padding(LineImage.Width, TitleImage.Height, LineImage.Width, LineXImage.Height)
        ResultGrid.AllowUserToAddRows = False
        ResultGrid.Dock = DockStyle.Fill
        SqlBox.Dock = DockStyle.Top
        ' SqlBox is added last, so it is docked first and takes the top strip inside the padding;
        ' the grid then fills what is left.
        Controls.Add(ResultGrid)
        Controls.Add(SqlBox)
    End Sub
    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Nearest-neighbour sampling keeps the stretched border bitmaps crisp instead of blurred.
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        e.Graphics.DrawImage(LineImage, 0, 0, LineImage.Width, Height)
        e.Graphics.DrawImage(LineImage, Width - LineImage.Width, 0, LineImage.Width, Height)
        e.Graphics.DrawImage(LineXImage, 0, Height - LineXImage.Height, Width, LineXImage.Height)
        ' Title is drawn last, so it covers the tops of both side lines.
        e.Graphics.DrawImage(TitleImage, 0, 0, Width, TitleImage.Height)
    End Sub
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Close()
    End Sub
    Private Sub MinButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MinButton.Click
        WindowState = FormWindowState.Minimized
    End Sub
    Private Sub SqlBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SqlBox.KeyDown
        If e.KeyCode <> Keys.Enter Then Return
        ' Keeps the Enter key from also being handled by the text box once the query has run.
        e.SuppressKeyPress = True
        Try
            ' A query that throws, such as misspelt SQL, is shown in a message box and leaves the
            ' grid's previous result in place.
            ResultGrid.DataSource = Db.Query(SqlBox.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Protected Overloads Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        Db.Close()
    End Sub
End Class
