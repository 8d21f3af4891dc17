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
    Private Db As New Winapi("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(Application.StartupPath, "data.mdb"))
    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        ClientSize = New Size(400, 300)
        CloseButton.Location = New Point(ClientSize.Width - CloseButton.Width, 0)
        MinButton.Location = New Point(CloseButton.Left - MinButton.Width, 0)
        CloseButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        MinButton.Anchor = CloseButton.Anchor
        Controls.Add(CloseButton)
        Controls.Add(MinButton)
        Padding = New Padding(My.Resources.Line.Width, My.Resources.Title.Height, My.Resources.Line.Width, My.Resources.LineX.Height)
        ResultGrid.AllowUserToAddRows = False
        ResultGrid.Dock = DockStyle.Fill
        SqlBox.Dock = DockStyle.Top
        Controls.Add(ResultGrid)
        Controls.Add(SqlBox)
    End Sub
    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        Dim Edge As Integer = My.Resources.Line.Width
        Dim Bottom As Integer = My.Resources.LineX.Height
        e.Graphics.DrawImage(My.Resources.Line, 0, 0, Edge, Height)
        e.Graphics.DrawImage(My.Resources.Line, Width - Edge, 0, Edge, Height)
        e.Graphics.DrawImage(My.Resources.LineX, 0, Height - Bottom, Width, Bottom)
        e.Graphics.DrawImage(My.Resources.Title, 0, 0, Width, My.Resources.Title.Height)
    End Sub
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Close()
    End Sub
    Private Sub MinButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MinButton.Click
        WindowState = FormWindowState.Minimized
    End Sub
    Private Sub SqlBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SqlBox.KeyDown
        If e.KeyCode <> Keys.Enter Then Return
        e.SuppressKeyPress = True
        Try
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
