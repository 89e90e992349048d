''' <summary>
''' Runs the licensing check at startup and returns whether the program may continue. It loads the
''' library through DkBuild and accepts a verified key outright. Otherwise it checks the remaining
''' trials and offers activation, looping over the activation prompt until the key verifies or the
''' user cancels. Remaining trials set the result to True before activation is offered, though a
''' failed activation attempt resets it; a library load failure returns False.
''' </summary>
Public Class dreamKey

    Public Shared Function runDreamKey() As Boolean
        Dim isActivated As Boolean, keyFound As Boolean
        keyFound = False
        Dim tryActivation As Boolean
        Dim promptResult As Integer, loadResult As Integer
        Dim answer As Integer

        Dim trialsPermitted As Integer

        'How many trials the user gets before the prompt.
        trialsPermitted = 3

        Dim trialsLeft As Integer

        Dim activationUrl As String

        Dim activateNotes As String

        tryActivation = True

        promptResult = -100

        isActivated = False

        answer = 1

        activationUrl = "www.vendor.example"

        'Create a new instance of DkBuild so we can access functions from it
        Dim dkb As New DkBuild()

        'initialise and load the dreamKey
        loadResult = dkb.loadDreamKey()

        ' loadDreamKey returns 1, -1 or -2, so only a matching library version passes this test.
        If loadResult > 0 Then

            keyFound = dkb.CheckDreamKey()

            If keyFound Then

                isActivated = True

            Else

                trialsLeft = dkb.CheckTrialsLeft(trialsPermitted)
                If trialsLeft > 0 Then

                    ' Remaining trials let the program run now, so isActivated is set before
                    ' asking; the Yes/No answer only decides whether activation is offered.
                    isActivated = True

                    activateNotes = "You may only use this software another " & trialsLeft & " times after which it must be activated." & vbCrLf & vbCr & _
                    "                     Would you like to activate this software now?"
                    answer = MessageBox.Show(activateNotes, "Activate Software?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    ' 7 is DialogResult.No. Choosing No skips the activation loop and returns with
                    ' isActivated already True.
                    If answer = 7 Then
                        'if selected then don't try DreamKey activation
                        tryActivation = False
                    End If
                Else

                    ' With trials exhausted, tryActivation stays True, so the activation loop
                    ' always follows this message.
                    If trialsPermitted > 0 Then
                        MessageBox.Show("Sorry, you may no longer use this software without first activating it.", "Please Activate Software", MessageBoxButtons.OK)
                    End If

                End If

                If tryActivation = True Then

                    ' Repeats while the key is not verified and answer is not 2
                    ' (DialogResult.Cancel); Retry from either failure dialog repeats. While
                    ' trials remain, isActivated is already True, so the loop repeats only after
                    ' CheckDreamKey has set it to False.
                    Do

                        'Will attempt to activate the dreamKey here, it shows
                        'a message box
                        promptResult = dkb.PromptDreamKey(activationUrl)

                        If promptResult > 0 Then

                            'Now the dream key activation has been attempted
                            'by the user, check whether activation
                            'was successful
                            isActivated = dkb.CheckDreamKey()

                            If isActivated = True Then

                                'User has successfully activated
                                MessageBox.Show("Congratulations, the activation was successful, you may now use this software whenever you wish.", "Activation Successful", MessageBoxButtons.OK)
                            Else

                                'The user entered the wrong code
                                answer = MessageBox.Show("Sorry, The Activation Code was incorrect, click 'Retry' to try again or 'Cancel' to abort.", "Activation Failed", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
                            End If
                        Else

                            If promptResult = 0 Then

                                ' Setting answer to 2, the Cancel value, ends the loop after a
                                ' cancelled prompt without asking again.
                                answer = 2
                                MessageBox.Show("The software has not been activated. Next time you run this software follow the simple steps to activate it.", "Activation Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else

                                'There was a dream key error, a negative value was returned
                                answer = MessageBox.Show("Sorry, an error occurred while activating your software. Click 'Retry' to try again, if the problem persists restart your computer. Please notify us of this error, we apologise for any inconvenience.", "Activation Error", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
                            End If
                        End If
                    Loop While isActivated = False And answer <> 2
                End If
            End If
        Else
            Call MessageBox.Show("Sorry, a problem occurred while attempting to activate this software. Please check that the DreamKey slss.dll is provided and is the correct version, we apologise for any inconvenience caused.", "Activation DLL Problem!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Reached on every path, including after a failed load.
        Call dkb.unloadDreamKey()

        Return isActivated

    End Function

End Class
