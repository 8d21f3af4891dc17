''' <summary>
''' Tests Winapi both through Form1 and directly. The first test deletes data.mdb so each run starts
''' empty. It then types three statements into the form's box, firing Enter through the protected
''' OnKeyDown each time, and reads the grid cell by cell: qty*2 turns 3 and 5 into 6 and 10, and
''' CStr gives "6" and "10". The second test expects Query to throw on misspelt SQL and the
''' constructor to throw when the database's folder does not exist.
''' </summary>
Public Class WinapiTests
    <Fact>
    Public Sub SqlTypedIntoForm1RunsOnEnterAndFillsTheGrid()
        Dim DataFile As String = IO.Path.Combine(Application.StartupPath, "data.mdb")
        IO.File.Delete(DataFile)
        Dim Form As New Form1
        Dim Box As TextBox = Form.Controls.OfType(Of TextBox)().Single()
        Dim KeyDown As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each Sql As String In {"CREATE TABLE fruit(name TEXT, qty INT)", "INSERT INTO fruit VALUES('apple',3),('pear',5)", "SELECT name, qty*2 AS twice FROM fruit"}
            Box.Text = Sql
            KeyDown.Invoke(Box, {New KeyEventArgs(Keys.Enter)})
        Next
        Dim Grid As DataGridView = Form.Controls.OfType(Of DataGridView)().Single()
        Assert.Equal({"apple", "6", "pear", "10"}, From Row As DataGridViewRow In Grid.Rows, Cell As DataGridViewCell In Row.Cells Select CStr(Cell.Value))
        Form.Close()
        IO.File.Delete(DataFile)
    End Sub

    <Fact>
    Public Sub FailuresThrowFromOpenAndQuery()
        Dim Db As New Winapi("Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), "winapi-test.db"))
        Assert.ThrowsAny(Of Exception)(Function() Db.Query("SELEKT 1"))
        Db.Close()
        Assert.ThrowsAny(Of Exception)(Function() New Winapi("Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), "no-such-folder", "x.mdb")))
    End Sub
End Class
