' Stand-in for the WinToolZone library, which reads the Windows CE process table. This one reads
' this machine's processes through System.Diagnostics.Process, with only the members Form1 calls.
Namespace WinToolZone

    ''' <summary>
    ''' One row of the process table: the executable's name and its ID.
    ''' </summary>
    Public Class Process
        Public ReadOnly Property ProcessEXE As String
        Public ReadOnly Property ProcessID As UInteger

        Friend Sub New(ByVal exe As String, ByVal id As UInteger)
            ProcessEXE = exe
            ProcessID = id
        End Sub

        ''' <summary>
        ''' The running processes, or Nothing when the table can't be read.
        ''' </summary>
        Public Shared Function CEProcessList() As ProcessCollection
            Dim all() As System.Diagnostics.Process
            Try
                all = System.Diagnostics.Process.GetProcesses()
            Catch ex As Exception
                Return Nothing
            End Try
            Dim list As New ProcessCollection
            For Each p As System.Diagnostics.Process In all
                Try
                    list.Add(New Process(p.ProcessName, CUInt(p.Id)))
                Catch ex As InvalidOperationException
                    ' It ended while the table was read: leave it out.
                End Try
            Next
            Return list
        End Function

        ''' <summary>
        ''' Ends the process with this ID and waits until the table no longer holds it.
        ''' </summary>
        Public Shared Sub Kill(ByVal processID As UInteger)
            Try
                Using p As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessById(CInt(processID))
                    p.Kill()
                End Using
            Catch ex As ArgumentException
                ' No process with this ID runs: no error, as on the device.
            Catch ex As InvalidOperationException
                ' It ended before Kill reached it.
            End Try
            ' Mono's WaitForExit does not wait for a process it did not start: wait, at most five
            ' seconds, until the table that CEProcessList reads no longer holds the ID.
            For i As Integer = 1 To 500
                If Not Array.Exists(System.Diagnostics.Process.GetProcesses(), Function(x) x.Id = processID) Then Exit For
                Threading.Thread.Sleep(10)
            Next
        End Sub
    End Class

    Public Class ProcessCollection
        Inherits List(Of Process)
    End Class

End Namespace
