Imports System.IO
Imports System.Threading

Public Class ViewTests
    Inherits ProgramTest

    ''' <summary>
    ''' Finds viewers through each process's /proc command line, whose arguments are separated by
    ''' NUL, so a process matches only if it mentions mupdf and its last argument is exactly the
    ''' file.
    ''' </summary>
    Private Shared Function Viewers(ByVal file As String) As Process()
        Return (From p In Process.GetProcesses Let line = CommandLine(p) Where line.Contains("mupdf") AndAlso line.EndsWith(vbNullChar & file & vbNullChar) Select p).ToArray
    End Function

    Private Shared Function CommandLine(ByVal p As Process) As String
        Try
            ' An IOException, as when the process has already ended, gives an empty line, which
            ' never matches.
            Return IO.File.ReadAllText("/proc/" & p.Id & "/cmdline")
        Catch ex As IOException
            Return ""
        End Try
    End Function

    <Fact>
    Public Sub ViewHighlightedOpensTheHighlightedFileInTheViewer()
        Dim file = MakePdf(NewFolder(), "a.pdf")
        form.CheckedListBox1.Items.Add(file)
        Using user As New User("OK")
            form.View1.PerformClick()
            ' With nothing highlighted, View must refuse and start no viewer.
            Assert.Equal({"You Have Made An Invalid Selection"}, user.Captions)
        End Using
        Assert.Empty(Viewers(file))
        form.CheckedListBox1.SelectedIndex = 0
        form.View1.PerformClick()
        Try
            Assert.True(SpinWait.SpinUntil(Function() Viewers(file).Any, 10000))
        Finally
            ' Viewers are killed even when the wait fails, so none outlives the test.
            For Each viewer In Viewers(file)
                viewer.Kill()
            Next
        End Try
    End Sub

End Class
