Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

Public Module Helpers

    Public ReadOnly StartupFolder As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)

    Public Const Ghostscript As String = "/gs/gs9.02/bin/gswin32c.exe"

    Public Sub InstallGhostscript()
        If Not IO.File.Exists(Ghostscript) Then Process.Start(Path.Combine(StartupFolder, "gs902w32.exe")).WaitForExit()
    End Sub

    Public Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Writes a one-page PDF of the given size in points, with the given drawing on its page.</summary>
    Public Function MakePdf(ByVal folder As String, ByVal name As String, Optional ByVal width As Integer = 200, Optional ByVal height As Integer = 300, Optional ByVal drawing As String = "") As String
        Dim objects() As String = {"<</Type/Catalog/Pages 2 0 R>>", "<</Type/Pages/Kids[3 0 R]/Count 1>>",
                                   "<</Type/Page/Parent 2 0 R/MediaBox[0 0 " & width & " " & height & "]/Contents 4 0 R>>",
                                   "<</Length " & drawing.Length & ">>stream" & vbLf & drawing & vbLf & "endstream"}
        Dim pdf As New Text.StringBuilder("%PDF-1.4" & vbLf)
        Dim xref As New Text.StringBuilder("xref" & vbLf & "0 5" & vbLf & "0000000000 65535 f " & vbLf)
        For i = 0 To 3
            xref.Append(pdf.Length.ToString("0000000000") & " 00000 n " & vbLf)
            pdf.Append((i + 1) & " 0 obj" & objects(i) & "endobj" & vbLf)
        Next
        Dim start = pdf.Length
        pdf.Append(xref).Append("trailer<</Size 5/Root 1 0 R>>" & vbLf & "startxref" & vbLf & start & vbLf & "%%EOF" & vbLf)
        Dim file = Path.Combine(folder, name)
        IO.File.WriteAllText(file, pdf.ToString)
        Return file
    End Function

    ''' <summary>Raises a control's event as the control does when the user acts, e.g. OnDragDrop.</summary>
    Public Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        control.GetType.GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

End Module

''' <summary>
''' Each test has the main window as the program's start shows it, through My.Forms.Form1; it is
''' closed after the test.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    ' The test host's command line would make Application.StartupPath the host's folder; the program's
    ' own start has the folder of PDFSimpleScaler.exe, where pdfmarks and the stand-ins stand.
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv As String()) As Integer
    End Function

    Protected ReadOnly form As Form1

    Public Sub New()
        mono_runtime_set_main_args(1, {Path.Combine(StartupFolder, "PDFSimpleScaler.exe")})
        form = Global.PDFSimpleScaler.My.MyProject.Forms.Form1
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

End Class

''' <summary>
''' Acts as the user at the program's modal dialogs: each time one opens, notes its caption and
''' message and presses the next button named; where no such button is there (the file dialog), it
''' types the answer as the file name and presses the dialog's accept button.
''' </summary>
Public Class User
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As Queue(Of String)
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents ticker As New Timer With {.Interval = 20}

    Public Sub New(ByVal ParamArray answers() As String)
        Me.answers = New Queue(Of String)(answers)
        ticker.Start()
    End Sub

    Public ReadOnly Property Captions As String()
        Get
            Return Seen.Select(Function(s) s.Split(":"c)(0)).ToArray
        End Get
    End Property

    Private Sub ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        For Each dialog In Application.OpenForms.OfType(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f)).ToList
            answered.Add(dialog)
            Dim message = dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(dialog)
            Seen.Add(dialog.Text & ": " & message)
            Dim answer = If(answers.Count > 0, answers.Dequeue, Nothing)
            Dim button = dialog.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = answer)
            If button IsNot Nothing Then
                button.PerformClick()
            ElseIf answer IsNot Nothing Then
                dialog.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "").Text = answer
                dialog.AcceptButton.PerformClick()
            Else
                dialog.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub

End Class
