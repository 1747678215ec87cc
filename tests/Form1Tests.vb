''' <summary>
''' One test a job of the Task Manager window. Windows Forms under Mono wants them one at a time,
''' so they stay in this one class.
''' </summary>
Public Class Form1Tests

    ''' <summary>
    ''' Starts sleep as a child of the test process, so the test's own Kill and WaitForExit work on
    ''' it; it lasts 60 seconds, which is longer than any test needs it.
    ''' </summary>
    Private Shared Function Sleeper() As Process
        Return Process.Start("sleep", "60")
    End Function

    ''' <summary>
    ''' Starts a sleep whose parent ends at once, as a process that a user ends is not this
    ''' program's child, and returns its ID.
    ''' </summary>
    Private Shared Function Orphan() As Integer
        ' sh puts sleep in the background, prints its ID with $! and exits, so the sleep outlives
        ' its parent; the first line of output is that ID.
        Dim start As New ProcessStartInfo("sh", "-c ""sleep 60 & echo $!""") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using sh As Process = Process.Start(start)
            Return CInt(sh.StandardOutput.ReadLine())
        End Using
    End Function

    ''' <summary>
    ''' Show alone fills the list: the first test finds its row without clicking anything.
    ''' </summary>
    Private Shared Function Opened() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' The row that shows this process ID, or Nothing.
    ''' </summary>
    Private Shared Function Row(ByVal form As Form1, ByVal id As Integer) As ListViewItem
        ' Column 1 holds the ID as decimal text; the first row that matches is returned.
        For Each item As ListViewItem In form.ListView1.Items
            If item.SubItems(1).Text = id.ToString() Then Return item
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Start_ListsAProcessByNameAndID()
        ' Started before the form opens, so the first listing must already hold it.
        Dim p As Process = Sleeper()
        Using form As Form1 = Opened()
            Assert.Equal("sleep", Row(form, p.Id).SubItems(0).Text)
        End Using
        p.Kill()
    End Sub

    <Fact>
    Public Sub Refresh_ShowsStartedAndDropsEndedProcesses()
        Using form As Form1 = Opened()
            ' Started after the listing, so only a re-read through Button1 can show it.
            Dim p As Process = Sleeper()
            Assert.Null(Row(form, p.Id))
            form.Button1.PerformClick()
            Assert.NotNull(Row(form, p.Id))
            p.Kill()
            ' Waits until the process has gone, so the MenuItem4 re-read cannot still find it.
            p.WaitForExit()
            form.MenuItem4.PerformClick()
            Assert.Null(Row(form, p.Id))
        End Using
    End Sub

    <Fact>
    Public Sub KillProcess_EndsTheFocusedRowsProcess()
        ' One process for each kill path, Button2 and MenuItem5; each null Row check shows that
        ' the list was read again after the kill.
        Dim ids As Integer() = {Orphan(), Orphan()}
        Using form As Form1 = Opened()
            ' Kill acts on the focused row, and the next line checks that focusing it worked.
            form.ListView1.FocusedItem = Row(form, ids(0))
            Assert.Equal(ids(0).ToString(), form.ListView1.FocusedItem.SubItems(1).Text)
            form.Button2.PerformClick()
            Assert.Null(Row(form, ids(0)))
            form.ListView1.FocusedItem = Row(form, ids(1))
            Assert.Equal(ids(1).ToString(), form.ListView1.FocusedItem.SubItems(1).Text)
            form.MenuItem5.PerformClick()
            Assert.Null(Row(form, ids(1)))
        End Using
    End Sub

    <Fact>
    Public Sub KillProcess_WithNoRowFocused_EndsNothing()
        Using form As Form1 = Opened()
            ' A re-read leaves no row focused.
            form.Button1.PerformClick()
            Assert.Null(form.ListView1.FocusedItem)
            ' The list is never empty, because the test process itself is listed.
            Dim first As ListViewItem = form.ListView1.Items(0)
            Dim count As Integer = form.ListView1.Items.Count
            form.Button2.PerformClick()
            form.MenuItem5.PerformClick()
            ' Assert.Same shows the item object is unchanged, so neither kill path re-read the
            ' list when no row was focused.
            Assert.Same(first, form.ListView1.Items(0))
            Assert.Equal(count, form.ListView1.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsNameVersionAndAuthor()
        Dim caption As String = Nothing, message As String = Nothing
        ' This Windows Forms timer ticks on the UI thread, which is how it runs inside the modal
        ' box's message loop.
        Using form As Form1 = Opened(), closer As New Timer With {.Interval = 100}
            ' The box is modal: the timer reads and closes it from inside its loop.
            AddHandler closer.Tick,
                Sub()
                    ' Any open form other than the test's own form is taken to be the box.
                    For Each box As Form In Application.OpenForms
                        If box IsNot form Then
                            closer.Stop()
                            caption = box.Text
                            message = CStr(box.GetType().GetProperty("UIAMessage", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
                            box.Close()
                            Exit For
                        End If
                    Next
                End Sub
            closer.Start()
            form.MenuItem3.PerformClick()
        End Using
        Assert.Equal("About....", caption)
        Assert.Equal("Task Manager" & vbCrLf & "Version: 1.0" & vbCrLf & "By: Ixrerix", message)
    End Sub

    <Fact>
    Public Sub TrayProgram_HidesTheWindowUntilTheIconIsClicked()
        Using form As Form1 = Opened()
            ' MenuItem6 hides the window and shows the tray icon.
            form.MenuItem6.PerformClick()
            Assert.False(form.Visible)
            Assert.True(form.notifyIcon1.Visible)
            ' Clicks the icon as the tray does, through the System.Windows.Forms.NotifyIcon behind it.
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
            ' Finds the stub's private System.Windows.Forms.NotifyIcon field and calls its
            ' protected OnClick; that raises Click, which the stub hands on to Form1.
            For Each field As FieldInfo In form.notifyIcon1.GetType().GetFields(flags)
                If field.FieldType Is GetType(NotifyIcon) Then
                    GetType(NotifyIcon).GetMethod("OnClick", flags).Invoke(field.GetValue(form.notifyIcon1), {EventArgs.Empty})
                End If
            Next
            Assert.True(form.Visible)
            Assert.False(form.notifyIcon1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheWindowAndEndsTheProgram()
        ' Form1.Main runs its own message loop, so it runs on a second thread that the test can
        ' wait on with a time limit.
        Dim program As New Threading.Thread(
            Sub()
                ' Created on the program thread, so its ticks run in the loop that Main starts.
                Dim clicker As New Timer With {.Interval = 100}
                AddHandler clicker.Tick,
                    Sub()
                        clicker.Stop()
                        CType(Application.OpenForms("Form1"), Form1).MenuItem2.PerformClick()
                    End Sub
                clicker.Start()
                Form1.Main()
            End Sub)
        ' A background thread cannot keep the test run alive if Main hangs; Join then returns
        ' False after ten seconds and the test fails.
        program.IsBackground = True
        program.Start()
        Assert.True(program.Join(10000))
    End Sub

End Class
