' Lists the processes returned by WinToolZone.Process.CEProcessList in a two-column list view
' (executable name, process ID) and lets the user end the focused one. Form load, Button1 and
' MenuItem4 each take a fresh process list and fill the view from it. Button2 and MenuItem5 kill
' the process whose ID sits in the focused row and then rebuild the view the same way. MenuItem6
' hides the form behind a tray icon, and clicking that icon brings the form back. Column order
' matters, since every kill handler reads the ID from sub-item index 1.
Imports System.Windows.Forms
Public Class Form1

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Entry point: Application.Run shows the form and keeps the message loop running until the
    ''' form closes, which MenuItem2 triggers.
    ''' </summary>
    Shared Sub Main()
        Application.Run(New Form1)

    End Sub

#End Region
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim plist As WinToolZone.ProcessCollection = WinToolZone.Process.CEProcessList
        ' A Nothing list means no snapshot was returned; the form stays open with an empty view
        ' after the message.
        If plist Is Nothing Then
            MessageBox.Show("Unable to start Task Manager.")
            Exit Sub
        End If
        Dim p As WinToolZone.Process
        ' Load does not clear the view first because it starts empty, unlike the refresh handlers.
        For Each p In plist
            Dim name As String = p.ProcessEXE.ToString
            Dim pid As String = p.ProcessID.ToString
            ListView1.Items.Add(New ListViewItem(New String() {name, pid}))
            ' Repainting after each row makes the list fill visibly while the loop runs.
            ListView1.Update()
        Next
  
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' With no focused row there is no ID to read, so the handler returns before parsing.
        If ListView1.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim removeid As UInteger
        ' The ID is parsed back from the displayed text of column 1, so a row showing "123" yields
        ' 123; CUInt throws if that text is not a valid unsigned number.
        removeid = CUInt(ListView1.FocusedItem.SubItems(1).Text)
        WinToolZone.Process.Kill(removeid)
        
        ' Re-reading after the kill lets the ended process drop out of the view. The view is
        ' cleared only after the new list is known not to be Nothing, so a failure leaves the old
        ' rows shown.
        Dim plist As WinToolZone.ProcessCollection = WinToolZone.Process.CEProcessList
        If plist Is Nothing Then
            MessageBox.Show("error!")
            Exit Sub
        End If
        ListView1.Items.Clear()
        Dim k As WinToolZone.Process
        For Each k In plist
            Dim name As String = k.ProcessEXE.ToString
            Dim pid As String = k.ProcessID.ToString
            ListView1.Items.Add(New ListViewItem(New String() {name, pid}))
            ListView1.Update()
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim plist As WinToolZone.ProcessCollection = WinToolZone.Process.CEProcessList
        If plist Is Nothing Then
            MessageBox.Show("error!")
            Exit Sub
        End If
        ListView1.Items.Clear()

        Dim p As WinToolZone.Process
        For Each p In plist
            Dim name As String = p.ProcessEXE.ToString
            Dim pid As String = p.ProcessID.ToString
            ListView1.Items.Add(New ListViewItem(New String() {name, pid}))
            ListView1.Update()
        Next
        
    End Sub

    ''' <summary>
    ''' Menu counterpart of Button2, running the same kill-then-refresh steps.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If ListView1.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim removeid As UInteger
        removeid = CUInt(ListView1.FocusedItem.SubItems(1).Text)
        WinToolZone.Process.Kill(removeid)
        
        Dim plist As WinToolZone.ProcessCollection = WinToolZone.Process.CEProcessList
        If plist Is Nothing Then
            MessageBox.Show("error!")
            Exit Sub
        End If
        ListView1.Items.Clear()
        Dim k As WinToolZone.Process
        For Each k In plist
            Dim name As String = k.ProcessEXE.ToString
            Dim pid As String = k.ProcessID.ToString
            ListView1.Items.Add(New ListViewItem(New String() {name, pid}))
            ListView1.Update()
        Next
    End Sub

    ''' <summary>
    ''' Menu counterpart of Button1, rebuilding the view from a fresh list.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim plist As WinToolZone.ProcessCollection = WinToolZone.Process.CEProcessList
        If plist Is Nothing Then
            MessageBox.Show("error!")
            Exit Sub
        End If
        ListView1.Items.Clear()

        Dim p As WinToolZone.Process
        For Each p In plist
            Dim name As String = p.ProcessEXE.ToString
            Dim pid As String = p.ProcessID.ToString
            ListView1.Items.Add(New ListViewItem(New String() {name, pid}))
            ListView1.Update()
        Next
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        MessageBox.Show("Task Manager" & vbCrLf & "Version: 1.0" _
        & vbCrLf & "By: Ixrerix", "About....")
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        ' The first tray action creates the icon; assigning the WithEvents field hooks
        ' notifyicon1_click to it. Later tray actions show the same icon again.
        If notifyIcon1 Is Nothing Then notifyIcon1 = New OpenNETCF.Windows.Forms.NotifyIcon
        notifyIcon1.Visible = True
        ' Hiding rather than closing keeps the form and its message loop alive, so the tray click
        ' can show it again.
        Me.Hide()

    End Sub
    Public Sub notifyicon1_click(ByVal sender As Object, ByVal e As EventArgs) Handles notifyIcon1.Click
        Me.Show()
        ' The icon is hidden once the form is back, so the form and the icon are not shown at the
        ' same time.
        notifyIcon1.Visible = False
    End Sub
End Class
