Imports System.IO
Imports System.Threading

Public Class ResizeTests
    Inherits ProgramTest

    ''' <summary>
    ''' Each test here runs Ghostscript from its fixed install path, so the installer runs first
    ''' whenever that executable is missing.
    ''' </summary>
    Public Sub New()
        InstallGhostscript()
    End Sub

    ''' <summary>
    ''' Where the program must write its output: folder/a.pdf becomes folder/Resized/a_Resized.pdf.
    ''' </summary>
    Private Shared Function Resized(ByVal folder As String, ByVal name As String) As String
        Return Path.Combine(folder, "Resized", name & "_Resized.pdf")
    End Function

    <Fact>
    Public Sub RunProcessWritesEveryListedFileIntoResized()
        Dim folder = NewFolder()
        form.CheckedListBox1.Items.AddRange({MakePdf(folder, "a.pdf"), MakePdf(folder, "b.pdf", 400, 100)})
        ' Yes confirms processing, and No answers the later question and keeps the files in the
        ' list.
        Using user As New User("Yes", "No")
            form.RunProcess()
            Assert.Equal({"Continue to Process?", "Confirm Remove PDF Files"}, user.Captions)
        End Using
        For Each name In {"a", "b"}
            Dim pdf = IO.File.ReadAllText(Resized(folder, name))
            ' Both the 200x300 and the 400x100 point pages must come out at the default 8.5x11
            ' inch paper, which at 72 points per inch is 612x792.
            Assert.Contains("/MediaBox [0 0 612 792]", pdf)
            Assert.Contains("/Creator(PDF Simple Scaler)", pdf)
        Next
        Assert.Contains("TASK COMPLETE", form.OutputTextBox1.Text)
    End Sub

    <Fact>
    Public Sub RunProcessWritesACustomSize()
        Dim folder = NewFolder()
        form.CheckedListBox1.Items.Add(MakePdf(folder, "a.pdf"))
        form.NumericUpDown1.Value = 4
        form.NumericUpDown2.Value = 5
        Using user As New User("Yes", "Yes")
            form.RunProcess()
        End Using
        ' A 4 by 5 custom size gives 288x360 points (4 × 72, 5 × 72), and the second Yes removes
        ' the processed files, emptying the list.
        Assert.Contains("/MediaBox [0 0 288 360]", IO.File.ReadAllText(Resized(folder, "a")))
        Assert.Equal(0, form.CheckedListBox1.Items.Count)
    End Sub

    <Fact>
    Public Sub StopEndsTheRunningFileAndLeavesTheFilesAfterItUnprocessed()
        Dim folder = NewFolder()
        ' A page that takes Ghostscript about a second, so Stop comes while it runs.
        Dim slow = MakePdf(folder, "a.pdf", drawing:=String.Concat(Enumerable.Repeat("0 0 m 100 100 l 50 0 l h f" & vbLf, 300000)))
        form.CheckedListBox1.Items.AddRange({slow, MakePdf(folder, "b.pdf"), MakePdf(folder, "c.pdf")})
        ' The stopper clicks Stop as soon as the run enables it; the separate command prompt must
        ' still be running afterwards, so Stop may end only the program's own processes.
        Using otherPrompt = Process.Start("cmd.exe", "/k sleep 30"), user As New User("Yes", "No"), stopper As New Windows.Forms.Timer With {.Interval = 20}
            AddHandler stopper.Tick, Sub() If form.StopButton1.Enabled Then form.StopButton1.PerformClick()
            stopper.Start()
            form.RunProcess()
            Assert.False(form.BackgroundWorker1.IsBusy)
            Assert.False(otherPrompt.HasExited)
            otherPrompt.Kill()
        End Using
        Assert.Contains("Processes Ended", form.OutputTextBox1.Text)
        Assert.DoesNotContain("TASK COMPLETE", form.OutputTextBox1.Text)
        ' c.pdf comes after the stopped file, so it must have no output.
        Assert.False(IO.File.Exists(Resized(folder, "c")))
    End Sub

    <Fact>
    Public Sub StartOffersToInstallAMissingGhostscript()
        ' With the executable deleted, the first Start is answered No and terminates; the second
        ' is answered Yes, and the installer must recreate the file within ten seconds.
        IO.File.Delete(Ghostscript)
        Using user As New User("No", "Yes")
            form.Start1.PerformClick()
            Assert.Contains("Process TERMINATED", form.OutputTextBox1.Text)
            form.Start1.PerformClick()
            Assert.Contains("GhostScript is being installed", form.OutputTextBox1.Text)
            Assert.Equal({"Program Does Not Exsist!", "Program Does Not Exsist!"}, user.Captions)
        End Using
        Assert.True(SpinWait.SpinUntil(Function() IO.File.Exists(Ghostscript), 10000))
    End Sub

End Class
