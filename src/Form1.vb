' Batch-rescales PDF files by running Ghostscript's pdfwrite device once for each listed file, and
' writes each result to a Resized folder beside its source. The form collects paths in
' CheckedListBox1 from a file dialog or by drag and drop. Two dictionary-bound combo boxes map a
' DPI choice to an -r switch and a paper choice to a -g pixel size. Start1_Click checks the
' prerequisites and calls RunProcess, which builds each command line and hands it to
' BackgroundWorker1. While DoWork runs the process, RunProcess polls IsBusy on the UI thread, and
' the fields stopRequested and ghostExitCode carry the Stop request and each run's result between
' the two sides.
Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Public Class Form1

    ''' <summary>
    ''' Set only by StopButton1_Click and read by the polling loop in RunProcess; RunProcess clears
    ''' it at the end so the next run does not stop at once.
    ''' </summary>
    Private stopRequested As Boolean
    ''' <summary>
    ''' Written by DoWork on the worker thread and read by RunProcess only after IsBusy turns False.
    ''' It stays -1 when no process was started.
    ''' </summary>
    Private ghostExitCode As Integer
    ''' <summary>
    ''' Shared by the Exit menu item and FormClosing. The form is disposed only when the user
    ''' answers OK; Cancel leaves it open.
    ''' </summary>
    Public Sub shutdown()


        Dim result As DialogResult = MessageBox.Show("Are you sure you want to exit this Application?", "Confirm Exit", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
        If result = DialogResult.OK Then
            Me.Dispose()
        End If
    End Sub
    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        shutdown()
    End Sub
    ''' <summary>
    ''' StopButton1 is left out of this list, so it stays usable while a run has the other controls
    ''' locked.
    ''' </summary>
    Sub disableform()
        Start1.Enabled = False
        DPIBox1.Enabled = False
        PaperSize1.Enabled = False
        AddFiles1.Enabled = False
        CheckAll1.Enabled = False
        UncheckAll1.Enabled = False
        RemoveSelected1.Enabled = False
        CheckedListBox1.Enabled = False
        MoveUpBtn.Enabled = False
        MoveDownBtn.Enabled = False
        View1.Enabled = False
    End Sub
    ''' <summary>
    ''' Mirrors disableform control for control; RunProcess calls it after a run ends or is stopped.
    ''' </summary>
    Sub enableform()
        Start1.Enabled = True
        DPIBox1.Enabled = True
        PaperSize1.Enabled = True
        AddFiles1.Enabled = True
        CheckAll1.Enabled = True
        UncheckAll1.Enabled = True
        RemoveSelected1.Enabled = True
        CheckedListBox1.Enabled = True
        MoveUpBtn.Enabled = True
        MoveDownBtn.Enabled = True
        View1.Enabled = True
    End Sub
    Private Delegate Sub AppendOutputTextDelegate(ByVal text As String)

    ''' <summary>
    ''' Lets a caller on another thread append text by calling itself again on the form's thread.
    ''' Invoke waits until that append is done, so lines keep their order.
    ''' </summary>
    Private Sub AppendOutputText(ByVal text As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If OutputTextBox1.InvokeRequired Then
            Dim d As New AppendOutputTextDelegate(AddressOf AppendOutputText)
            Me.Invoke(d, New Object() {text})
        Else
            OutputTextBox1.AppendText(text)
        End If
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list of processes with this name includes the current one, so an upper bound above 0
        ' means at least two are running. End then stops this second copy before the form appears.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            Dim result As DialogResult = MessageBox.Show("This Program is allready running!", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            If result = DialogResult.OK Then
                Me.Dispose()
                End
            End If
        End If
 
        StopButton1.Enabled = False


        ' Keys are the Ghostscript resolution switches and values are the display text. Through
        ' the BindingSource, each item is a KeyValuePair, so DisplayMember Value shows the text
        ' and ValueMember Key gives the switch.
        Dim dpis As Dictionary(Of String, String) = New Dictionary(Of String, String)()

        dpis("-r300") = "300 DPI"
        dpis("-r600") = "600 DPI"

        DPIBox1.DataSource = New BindingSource(dpis, Nothing)
        DPIBox1.DisplayMember = "Value"
        DPIBox1.ValueMember = "Key"
        ' 600 DPI is preselected, so the paper list is filled from the 600 table to match.
        DPIBox1.SelectedIndex = DPIBox1.FindStringExact("600 DPI")
        papersize600()

        ' Sizes the form to two thirds of the primary screen; a 1920x1080 screen gives 1280x720.
        ' CenterToScreen then places it in the middle.
        Me.Height = (Screen.PrimaryScreen.Bounds.Height) / 1.5
        Me.Width = (Screen.PrimaryScreen.Bounds.Width) / 1.5
        Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        Me.CenterToScreen()



    End Sub
    Private Sub DPIBox1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DPIBox1.SelectionChangeCommitted
        ' SelectedValue holds the key, so the comparison is against the -r switch and not the
        ' display text. Any value other than -r300 loads the 600 table.
        If DPIBox1.SelectedValue = "-r300" Then
            papersize300()
        Else
            papersize600()
        End If
    End Sub
    Private Sub papersize300()
        ' Each key is a -g switch of width x height in pixels, equal to inches times 300. For
        ' example, 8.5x11 Portrait gives 8.5*300 = 2550 by 11*300 = 3300. Indexer assignment
        ' replaces an existing key rather than throwing.
        Dim papers As Dictionary(Of String, String) = New Dictionary(Of String, String)()


        papers("-g2550x3300") = "8.5x11 Portrait"
        papers("-g3300x2550") = "8.5x11 Landscape"
        papers("-g3300x5100") = "11x17  Portrait"
        papers("-g5100x3300") = "11x17  Landscape"
        papers("-g5100x6600") = "17x22  Portrait"
        papers("-g6600x5100") = "17x22  Landscape"
        papers("-g6600x10200") = "22x34  Portrait"
        papers("-g10200x6600") = "22x34  Landscape"
        papers("-g10200x13200") = "34x44  Portrait"
        papers("-g13200x10200") = "34x44  Landscape"
        papers("-g8400x12000") = "28x40  Portrait"
        papers("-g12000x8400") = "28x40  Landscape"

        papers("-g2700x3600") = "9x12    Portrait"
        papers("-g3600x2700") = "9x12    Lanscape"
        papers("-g3600x5400") = "12x18  Portrait"
        papers("-g5400x3600") = "12x18  Landscape"
        papers("-g4500x6300") = "15x21  Portrait"
        papers("-g6300x4500") = "15x21  Landscape"
        papers("-g5400x7200") = "18x24  Portrait"
        papers("-g7200x5400") = "18x24  Landscape"
        papers("-g7200x10800") = "24x36  Portrait"
        papers("-g10800x7200") = "24x36  Landscape"
        papers("-g10800x14400") = "36x48  Portrait"
        papers("-g14400x10800") = "36x48  Landscape"
        papers("-g9000x12600") = "30x42  Portrait"
        papers("-g12600x9000") = "30x42  Landscape"
        ' The custom entry is added last. The NumericUpDown handlers select it by taking the last
        ' index, and RunProcess swaps this placeholder key for a size computed from the inputs.
        papers("cust300") = "Custom Size"

        PaperSize1.DataSource = New BindingSource(papers, Nothing)
        PaperSize1.DisplayMember = "Value"
        PaperSize1.ValueMember = "Key"


    End Sub
    Private Sub papersize600()
        Dim papers As Dictionary(Of String, String) = New Dictionary(Of String, String)()

        ' Same sizes as papersize300, but at 600 pixels per inch, so 8.5x11 gives 5100x6600.
        ' Rebinding replaces the whole list, and with it the current paper choice.
        papers("-g5100x6600") = "8.5x11 Portrait"
        papers("-g6600x5100") = "8.5x11 Landscape"
        papers("-g6600x10200") = "11x17  Portrait"
        papers("-g10200x6600") = "11x17  Landscape"
        papers("-g10200x13200") = "17x22  Portrait"
        papers("-g13200x10200") = "17x22  Landscape"
        papers("-g13200x20400") = "22x34  Portrait"
        papers("-g20400x13200") = "22x34  Landscape"
        papers("-g20400x26400") = "34x44  Portrait"
        papers("-g26400x20400") = "34x44  Landscape"
        papers("-g16800x24000") = "28x40  Portrait"
        papers("-g24000x16800") = "28x40  Landscape"

        papers("-g5400x7200") = "9x12    Portrait"
        papers("-g7200x5400") = "9x12    Lanscape"
        papers("-g7200x10800") = "12x18  Portrait"
        papers("-g10800x7200") = "12x18  Landscape"
        papers("-g9000x12600") = "15x21  Portrait"
        papers("-g12600x9000") = "15x21  Landscape"
        papers("-g10800x14400") = "18x24  Portrait"
        papers("-g14400x10800") = "18x24  Landscape"
        papers("-g14400x21600") = "24x36  Portrait"
        papers("-g21600x14400") = "24x36  Landscape"
        papers("-g21600x28800") = "36x48  Portrait"
        papers("-g28800x21600") = "36x48  Landscape"
        papers("-g18000x25200") = "30x42  Portrait"
        papers("-g25200x18000") = "30x42  Landscape"
        papers("cust600") = "Custom Size"

        PaperSize1.DataSource = New BindingSource(papers, Nothing)
        PaperSize1.DisplayMember = "Value"
        PaperSize1.ValueMember = "Key"


    End Sub
    ''' <summary>
    ''' Runs one Ghostscript job per list entry in list order, whether or not the entry is checked.
    ''' Each job waits on the worker before the next starts, and a Stop request jumps to ProcessEnd.
    ''' </summary>
    Public Sub RunProcess()
     
        Dim gsbinpath As String
        Dim pdfmarksfile As String
        Dim programfilespath As String

        Dim papername As String
        Dim custom300 As String
        Dim custom600 As String
        Dim selecteddpi As String

        programfilespath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)

        ' The Text values convert implicitly to numbers. A width of 8.5 inches becomes 2550 at 300
        ' DPI and 5100 at 600 DPI; 8.25 would give 2475.
        Dim width300 As String = NumericUpDown1.Text * 300
        Dim height300 As String = NumericUpDown2.Text * 300
        Dim width600 As String = NumericUpDown1.Text * 600
        Dim height600 As String = NumericUpDown2.Text * 600

        custom300 = "-g" & width300 & "x" & height300
        custom600 = "-g" & width600 & "x" & height600
        selecteddpi = DPIBox1.Text
        papername = PaperSize1.Text

        ' The prompt shows the display text of both combo boxes, while the command line below uses
        ' their keys.
        Dim cancelled As Boolean = MessageBox.Show("You are about to Resize the selected PDF(s)" & vbCrLf & "at " & selecteddpi & " Using papersize " & papername & vbCrLf & "To Continue Press 'YES'", "Continue to Process?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1 _
            , MessageBoxOptions.ServiceNotification) = DialogResult.No
        If cancelled Then Exit Sub
        

        ProgressBar1.Value = 0

        StopButton1.Enabled = True
        OutputTextBox1.Clear()
        AppendOutputText(vbCrLf & "Process Started at: " & DateString & " - " & TimeOfDay)


        Dim filename As String
        Dim selectedresolution As String
        Dim cmdline As String
        Dim selectedpaper As String


        selectedresolution = DPIBox1.SelectedValue
        selectedpaper = PaperSize1.SelectedValue
        ' The placeholder keys are not valid switches, so they are swapped for the computed -g
        ' size. For example, 10 by 12 inches at cust600 becomes -g6000x7200.
        If PaperSize1.SelectedValue = "cust300" Then
            selectedpaper = custom300
        ElseIf PaperSize1.SelectedValue = "cust600" Then
            selectedpaper = custom600

        End If

        gsbinpath = programfilespath & "\gs\gs9.02\bin"


        For Each cl In CheckedListBox1.Items


            filename = cl.ToString

            Dim OutFilename As String
            Dim outputfile As String
            Dim pdffilepath As String
            Dim startupdirectory As String
            Dim outputpath As String

            OutFilename = Path.GetFileNameWithoutExtension(filename)
            pdffilepath = Path.GetDirectoryName(filename)
            ' C:\docs\a.pdf is written to C:\docs\Resized\a_Resized.pdf. CreateDirectory does
            ' nothing when the folder already exists.
            outputpath = pdffilepath & "\Resized\" & OutFilename & "_Resized.pdf"
            My.Computer.FileSystem.CreateDirectory(pdffilepath & "\Resized")
            outputfile = "-sOutputFile=" & """" & outputpath & """"
            startupdirectory = Application.StartupPath

            pdfmarksfile = """" & startupdirectory & "\pdfmarks" & """"

            ' The input and output paths are quoted so spaces survive. At 600 DPI and 8.5x11 the
            ' result reads: -q -dNOPAUSE -dBATCH -sDEVICE=pdfwrite -g5100x6600 -r600 -dPDFFitPage
            ' -sOutputFile="...\Resized\a_Resized.pdf" "...\a.pdf" followed by the quoted pdfmarks
            ' path from the startup folder.
            cmdline = "-q -dNOPAUSE -dBATCH -sDEVICE=pdfwrite " & selectedpaper & " " & selectedresolution & " -dPDFFitPage " & outputfile & " " & """" & filename & """" & " " & pdfmarksfile

            Dim ghostInfo As New ProcessStartInfo(Path.GetFullPath(gsbinpath & "\gswin32c.exe"), cmdline)
            ghostInfo.WorkingDirectory = gsbinpath
            ghostInfo.UseShellExecute = False
            ghostInfo.CreateNoWindow = True

            ' RunWorkerAsync throws if the worker is still busy, which is why the loop below must
            ' not finish until IsBusy is False.
            BackgroundWorker1.RunWorkerAsync(ghostInfo)

            disableform()

            ' This loop runs on the UI thread. DoEvents keeps the form responsive and lets
            ' StopButton1 set stopRequested.
            While BackgroundWorker1.IsBusy

                If stopRequested = False Then
                    ' The bar is only a busy indicator: it steps about every 550 ms and wraps from
                    ' 100 back to 5, with no link to real progress.
                    If ProgressBar1.Value = 100 Then ProgressBar1.Value = 5
                    ProgressBar1.PerformStep()
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(550)
                Else
                    ' CancelAsync only sets CancellationPending. DoWork notices it within its 250
                    ' ms wait and kills the process.
                    BackgroundWorker1.CancelAsync()

                    ' The worker ends the running Ghostscript; wait for it so the next Start finds it free.
                    While BackgroundWorker1.IsBusy
                        Application.DoEvents()
                    End While
                    ' Skips the per-file and all-files messages, so a stopped run logs only the
                    ' end time.
                    GoTo ProcessEnd
                End If
            End While

            ProgressBar1.Value = 100

            ' Reads the exit code DoWork stored for this file; any nonzero value, including -1 for
            ' a process that never started, is logged as Failed.
            AppendOutputText(vbCrLf & If(ghostExitCode <> 0, "Failed", "Completed") & " Processing: " & filename & " at " & DateString & " - " & TimeOfDay)
        Next
        AppendOutputText(vbCrLf + vbCrLf + "All Files have been processed - TASK COMPLETE.")
ProcessEnd:
        AppendOutputText(vbCrLf & vbCrLf & "Processes Ended at " & DateString & " - " & TimeOfDay & " - READY" & vbCrLf)
        enableform()
        StopButton1.Enabled = False
        ' Reset here so a Stop pressed during this run cannot end the next one.
        stopRequested = False
        ProgressBar1.Value = 100

        ' Clearing is optional; answering No keeps the list, so the same files can run again.
        If MessageBox.Show("Do you want to remove all PDF files from the list?", "Confirm Remove PDF Files", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1 _
            , MessageBoxOptions.ServiceNotification) = DialogResult.Yes Then
            CheckedListBox1.Items.Clear()
            ProgressBar1.Value = 0
        End If
        End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, _
   ByVal e As System.ComponentModel.DoWorkEventArgs) _
   Handles BackgroundWorker1.DoWork

        ' Process.Start can return Nothing, so only a started process is waited on. WaitForExit
        ' blocks the worker thread, not the form; Stop ends the process. A process that did not
        ' start or end well leaves a nonzero exit code.
        ghostExitCode = -1
        ' Using releases the Process handle once the wait ends, whether the process exited or was
        ' killed.
        Using ghostProcess As Process = Process.Start(DirectCast(e.Argument, ProcessStartInfo))
            If ghostProcess IsNot Nothing Then
                Do Until ghostProcess.WaitForExit(250)
                    ' Kill may be called again on each 250 ms pass until WaitForExit finally
                    ' returns True.
                    If BackgroundWorker1.CancellationPending Then ghostProcess.Kill()
                Loop
                ghostExitCode = ghostProcess.ExitCode
            End If
        End Using

    End Sub
    Private Sub AddFiles1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFiles1.Click
        Dim Dialog As New OpenFileDialog


        Dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dialog.Filter = "PDF Files (*.pdf)|*.pdf"
        ' Only one filter is defined, so index 2 has no entry of its own.
        Dialog.FilterIndex = 2
        Dialog.RestoreDirectory = False
        Dialog.Multiselect = True
        Dialog.Title = "Browse and Select PDF files to Print"
        If Dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then


            Dim rfile As String

            ' Each chosen path is added as it stands, even if it is already in the list.
            For Each rfile In Dialog.FileNames


                CheckedListBox1.Items.Add(rfile)
            Next
        End If
    End Sub
    Private Sub moveup()
        ' Index 0 has nothing above it, and -1 (no highlight) also fails this test.
        If CheckedListBox1.SelectedIndex > 0 Then
            Dim SelectedIndex As Integer = CheckedListBox1.SelectedIndex
            Dim SelectedItem As Object = CheckedListBox1.Items(SelectedIndex)
            Dim ItemAbove As Object = CheckedListBox1.Items(SelectedIndex - 1)

            ' The higher index is removed first so the lower index still points at the item above.
            ' For [A,B,C] with C selected: removing both leaves [A], then inserting B and then C
            ' at index 1 gives [A,C,B].
            CheckedListBox1.Items.RemoveAt(SelectedIndex)
            CheckedListBox1.Items.RemoveAt(SelectedIndex - 1)
            CheckedListBox1.Items.Insert(SelectedIndex - 1, ItemAbove)
            CheckedListBox1.Items.Insert(SelectedIndex - 1, SelectedItem)
            CheckedListBox1.SelectedItem = CheckedListBox1.Items(SelectedIndex - 1)

        End If
    End Sub

    Private Sub movedown()
        ' No highlight (-1) would pass this test; MoveDownBtn_Click filters that case out first.
        If CheckedListBox1.SelectedIndex < CheckedListBox1.Items.Count - 1 Then
            Dim SelectedIndex As Integer = CheckedListBox1.SelectedIndex
            Dim SelectedItem As Object = CheckedListBox1.Items(SelectedIndex)
            Dim ItemBelow As Object = CheckedListBox1.Items(SelectedIndex + 1)

            ' Removing at the same index twice takes the selected item and then the one that
            ' shifted up into its place. For [A,B,C] with A selected: [C], then B at 0 and A at 1
            ' gives [B,A,C].
            CheckedListBox1.Items.RemoveAt(SelectedIndex)
            CheckedListBox1.Items.RemoveAt(SelectedIndex)
            CheckedListBox1.Items.Insert(SelectedIndex, ItemBelow)
            CheckedListBox1.Items.Insert(SelectedIndex + 1, SelectedItem)
            CheckedListBox1.SelectedItem = CheckedListBox1.Items(SelectedIndex + 1)

        End If
    End Sub
    Private Sub MoveUpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpBtn.Click
        ' This test keeps movedown away from a SelectedIndex of -1, which its own bounds check
        ' would let through.
        If CheckedListBox1.SelectedItem Is Nothing Then

            Exit Sub
        Else
            moveup()
        End If

    End Sub

    Private Sub MoveDownBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownBtn.Click
        If CheckedListBox1.SelectedItem Is Nothing Then

            Exit Sub
        Else
            movedown()
        End If
    End Sub

    Private Sub CheckedListBox1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CheckedListBox1.DragDrop

        Dim MyFiles() As String
        ' Assign the files to an array.

        MyFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())


        Dim f As String
        ' Loop through the array and add the strings to the ListBox.
        For Each f In MyFiles
            CheckedListBox1.Items.Add(f)
        Next f

    End Sub

    Private Sub CheckedListBox1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CheckedListBox1.DragEnter
        ' Only file drops get the Copy effect; any other data keeps the default effect, so the
        ' drop is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub CheckAll1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAll1.Click
        Dim i As Integer
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub UncheckAll1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UncheckAll1.Click
        ' CheckedIndices updates as each item is unchecked, so index 0 always names the next
        ' checked item until none remain.
        Do While CheckedListBox1.CheckedIndices.Count > 0
            CheckedListBox1.SetItemChecked(CheckedListBox1.CheckedIndices(0), False)
        Loop
    End Sub

    Private Sub RemoveSelected1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveSelected1.Click

        ' Removes the checked items, not the highlighted one; CheckedItems shrinks after each
        ' removal, so item 0 is always the next to go.
        Do While CheckedListBox1.CheckedItems.Count > 0
            CheckedListBox1.Items.Remove(CheckedListBox1.CheckedItems(0))
        Loop

    End Sub


    Private Sub Start1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Start1.Click

        Dim programfilespath As String
        programfilespath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        ' The same executable path is rebuilt in RunProcess, so both places must agree.
        If My.Computer.FileSystem.FileExists(programfilespath & "\gs\gs9.02\bin\gswin32c.exe") Then
        Else

            Dim result As DialogResult = MessageBox.Show("GhostScript does not exsist! Would you like to install it now?", "Program Does Not Exsist!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1 _
         , MessageBoxOptions.ServiceNotification)
            If result = DialogResult.Yes Then

                Dim startupdirectory As String
                Dim instalgs As String
                startupdirectory = Application.StartupPath

                instalgs = """" & startupdirectory & "\gs902w32.exe" & """"
                ' Shell runs the installer from the startup folder in a hidden console and returns
                ' at once; Start then exits, and the user must press Start again once the install
                ' is done.
                Shell("cmd.exe /k" & instalgs & "& exit", AppWinStyle.Hide, False)

                AppendOutputText(vbCrLf + vbCrLf + "GhostScript is being installed" & vbCrLf & "Please wait for installation to finish before running program.")
                Exit Sub
            Else
                AppendOutputText(vbCrLf + vbCrLf + "Process TERMINATED because GhostScript is required to run this program" & vbCrLf & "Please Install GhostScript and try again.")

                Exit Sub
            End If

        End If


        ' When this returns False, the run is refused after the message box.
        If dreamKey.runDreamKey = False Then
        
            Dim result As DialogResult = MessageBox.Show("You do not have a valid License." & vbCrLf & "You have exceeded your allowed trials." & vbCrLf & "You may purchase a license at" & vbCrLf & "www.pelterio.com", "License Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1 _
            , MessageBoxOptions.ServiceNotification)
            If result = DialogResult.OK Then
                Exit Sub
            End If
        End If


        ' An empty list is refused here, so RunProcess always gets at least one entry.
        If CheckedListBox1.Items.Count < 1 Then
            MessageBox.Show("You must add a file to process it." & vbCrLf & "Please add a file and Try Again.", "You Have Made An Invalid Selection",
            MessageBoxButtons.OK,
            MessageBoxIcon.Warning)
            Exit Sub
        Else

            RunProcess()
        End If

    End Sub

    Private Sub View1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View1.Click

        ' Uses the highlighted entry, not the checked ones.
        If CheckedListBox1.SelectedIndex >= 0 Then
            Dim viewfile As String
            Dim startupdirectory As String
            Dim viewerpath As String

            Dim viewerargs As String
            
            startupdirectory = Application.StartupPath
            viewerpath = startupdirectory & "\SumatraPDF.exe"
            viewfile = CheckedListBox1.SelectedItem.ToString

            viewerargs = "  -restrict " & """" & viewfile & """"
            ' Starts the viewer executable from the startup folder with -restrict and the quoted
            ' path, and gives the new window focus.
            Shell(viewerpath & viewerargs, AppWinStyle.NormalFocus)

        Else
            MessageBox.Show("You must Hightlight a file to view it." & vbCrLf & "Please select a file from the list and Try Again.", "You Have Made An Invalid Selection",
         MessageBoxButtons.OK,
        MessageBoxIcon.Warning)
            Exit Sub
        End If

       
        
    End Sub

    Private Sub StopButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton1.Click
        ' Only sets the flag; the polling loop in RunProcess acts on it within one 550 ms step.
        stopRequested = True
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Close is always cancelled first; shutdown then disposes the form only when the user
        ' confirms.
        e.Cancel = True
        shutdown()
    End Sub

    Private Sub AboutPDFSimpleScalerToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutPDFSimpleScalerToolStripMenuItem1.Click

        ' Centres the about box over this form. With Left 320, Width 1280 and a box 400 wide, its
        ' left edge is 320 + 440 = 760.
        Dim Left As Integer = Me.Left + (Me.Width - AboutBox1.Width) / 2

        Dim Top As Integer = Me.Top + (Me.Height - AboutBox1.Height) / 2
        AboutBox1.Show()
        AboutBox1.Location = New System.Drawing.Point(Left, Top)
    End Sub

    Private Sub PDFSimpleScalerHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDFSimpleScalerHelpToolStripMenuItem.Click
        MessageBox.Show("1. Add PDF files with 'Add File(s)' or drag and drop them onto the list." & vbCrLf & _
            "2. Choose the output DPI and a paper size, or enter a custom width and height in inches." & vbCrLf & _
            "3. Press Start. Each file is written as <name>_Resized.pdf in a Resized folder beside it." & vbCrLf & vbCrLf & _
            "Stop ends a run. View Highlighted opens the highlighted file.", "PDF Simple Scaler Help", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Editing either custom dimension selects the last entry, Custom Size, so RunProcess uses
        ' the typed size.
        PaperSize1.SelectedIndex = PaperSize1.Items.Count - 1
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        ' Same as NumericUpDown1_ValueChanged, for the height.
        PaperSize1.SelectedIndex = PaperSize1.Items.Count - 1
    End Sub
End Class
