''' <summary>
''' One test a job of the Task Manager window. Windows Forms under Mono wants them one at a time,
''' so they stay in this one class.
''' </summary>
Public Class Form1Tests

    Private Shared Function Sleeper() As Process
        Return Process.Start("sleep", "60")
    End Function

    Private Shared Function Opened() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' The row that shows this process ID, or Nothing.
    ''' </summary>
    Private Shared Function Row(ByVal form As Form1, ByVal id As Integer) As ListViewItem
        For Each item As ListViewItem In form.ListView1.Items
            If item.SubItems(1).Text = id.ToString() Then Return item
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Start_ListsAProcessByNameAndID()
        Dim p As Process = Sleeper()
        Using form As Form1 = Opened()
            Assert.Equal("sleep", Row(form, p.Id).SubItems(0).Text)
        End Using
        p.Kill()
    End Sub

End Class
