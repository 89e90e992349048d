''' <summary>
''' Drives the Help menu of the main window. The About item must open exactly one About dialog,
''' centred within a pixel over the window and showing the program's title and version, and OK must
''' dispose it. The Help item must show one message whose text names the Resized output, which a
''' User answering OK records and dismisses.
''' </summary>
Public Class HelpMenuTests
    Inherits ProgramTest

    <Fact>
    Public Sub AboutBoxOpensCentredOverTheWindowAndOkClosesIt()
        form.AboutPDFSimpleScalerToolStripMenuItem1.PerformClick()
        Dim about = Application.OpenForms.OfType(Of AboutBox1).Single
        Assert.InRange(about.Left + about.Width / 2 - (form.Left + form.Width / 2), -1, 1)
        Assert.InRange(about.Top + about.Height / 2 - (form.Top + form.Height / 2), -1, 1)
        Assert.Equal("PDF Simple Scaler", about.LabelProductName.Text)
        Assert.Equal("Version 1.0.0.0", about.LabelVersion.Text)
        about.OKButton.PerformClick()
        Assert.True(about.IsDisposed)
    End Sub

    <Fact>
    Public Sub HelpShowsItsText()
        Using user As New User("OK")
            form.PDFSimpleScalerHelpToolStripMenuItem.PerformClick()
            Assert.StartsWith("PDF Simple Scaler Help: ", user.Seen.Single)
            Assert.Contains("<name>_Resized.pdf in a Resized folder", user.Seen.Single)
        End Using
    End Sub

End Class
