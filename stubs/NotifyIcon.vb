' Stand-in for OpenNETCF.Windows.Forms.NotifyIcon, the Compact Framework's tray icon, which calls
' the device's own DLLs. This one hands on to System.Windows.Forms.NotifyIcon, with only the
' members Form1 calls.
Namespace OpenNETCF.Windows.Forms

    Public Class NotifyIcon
        Private WithEvents trayIcon As New Global.System.Windows.Forms.NotifyIcon

        Public Event Click As EventHandler

        Public Sub New()
            ' Without an icon the tray shows nothing.
            trayIcon.Icon = Global.System.Drawing.SystemIcons.Application
        End Sub

        Public Property Visible As Boolean
            Get
                Return trayIcon.Visible
            End Get
            Set(ByVal value As Boolean)
                trayIcon.Visible = value
            End Set
        End Property

        Public Sub Dispose()
            trayIcon.Dispose()
        End Sub

        Private Sub trayIcon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles trayIcon.Click
            RaiseEvent Click(Me, e)
        End Sub
    End Class

End Namespace
