Imports System.IO

Public Class LicenceTests
    Inherits ProgramTest

    <Fact>
    Public Sub DkBuildReadsNoKeyNoTrialsAndNoActivationNumber()
        ' A fresh DkBuild must find no key: loadDreamKey returns 1, the key check fails, no trials
        ' remain, and getActivationNumber both returns 0 and overwrites its ByRef argument with 0.
        Dim dkb As New DkBuild()
        Assert.Equal(1S, dkb.loadDreamKey())
        Assert.False(dkb.CheckDreamKey())
        Assert.Equal(0, dkb.CheckTrialsLeft(0))
        Dim activationNumber = 5
        Assert.Equal(0, dkb.getActivationNumber(activationNumber))
        Assert.Equal(0, activationNumber)
    End Sub

    <Fact>
    Public Sub RunDreamKeyRefusesAfterTheCancelledActivation()
        ' The first OK dismisses the activation prompt and the second the cancellation notice that
        ' follows; runDreamKey must then return False.
        Using user As New User("OK", "OK")
            Assert.False(dreamKey.runDreamKey())
            Assert.Equal({"Please Activate Software", "Activation Cancelled"}, user.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutALicenceProcessesNothing()
        InstallGhostscript()
        Dim folder = NewFolder()
        form.CheckedListBox1.Items.Add(MakePdf(folder, "a.pdf"))
        ' The third OK dismisses the License Error message, and no Resized folder may appear, so
        ' no file was processed.
        Using user As New User("OK", "OK", "OK")
            form.Start1.PerformClick()
            Assert.Equal({"Please Activate Software", "Activation Cancelled", "License Error"}, user.Captions)
        End Using
        Assert.False(Directory.Exists(Path.Combine(folder, "Resized")))
    End Sub

End Class
