' Wraps a native key library's exported entry points and adds managed checks on top of them.
' loadDreamKey must run first: it fills keyTable and checks the library version. CheckDreamKey,
' VerifyKeyChars and getActivationNumber then read characters from the key, map them to 0–31 with
' DecodeChar, and compare or transform them through keyTable. Trial counts, time limits and the
' activation prompt are passed straight to the native library, and every native call uses key
' number 403.
Imports System.Runtime.InteropServices

'DreamKey DLL initialisation, activation and verification functions
'Usage Instructions:
'
'Initialise and start the DLL:
'1. Create a new instance of a DkBuild class.
'2. Initialise and start the lock, make a call to the loadDreamKey function.
'
'Verify the key exists if the application is activated: (once only)
'1. Call the CheckDreamKey function which will return true if the dream key is present and the application is activated.
'
'Check the time or trials the user has left:
'1. Call the CheckTimeLeft or CheckTrialsLeft function. Assign the variable that is returned to a variable in your program.
'
'Prompt for activation if the trials have expired or the user chooses to activate the application:
'1. Call the PromptDreamKey function. If it returns less than 0 then an error has occurred.

Public Class DkBuild

    ''' <summary>
    ''' Each declaration binds a short native export name to a managed name. SetLastError lets
    ''' Marshal.GetLastWin32Error report the native error code after a call.
    ''' </summary>
    <DllImport("slss.dll", EntryPoint:="zv", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function GetKeyVersion() As Short
    End Function

    ''' <summary>
    ''' Returns one character from the given key position and reports the read through status;
    ''' callers treat a status of 1 as a successful read.
    ''' </summary>
    <DllImport("slss.dll", EntryPoint:="zh", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function ReadKeyChar(ByVal keyNumber As Integer, ByVal position As Short, ByRef status As Short) As Char
    End Function

    <DllImport("slss.dll", EntryPoint:="zc", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function CheckKeyPresent(ByVal keyNumber As Integer) As Short
    End Function

    <DllImport("slss.dll", EntryPoint:="zu", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function PromptActivation(ByVal keyNumber As Integer, <MarshalAs(UnmanagedType.BStr)> ByVal url As String) As Short
    End Function

    <DllImport("slss.dll", EntryPoint:="zw", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function CheckTrials(ByVal keyNumber As Integer, ByVal trials As Short) As Short
    End Function

    <DllImport("slss.dll", EntryPoint:="zy", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function CheckTime(ByVal keyNumber As Integer, ByVal timeUnit As Short, ByVal amount As Integer) As Short
    End Function

    ''' <summary>
    ''' New Integer(32) creates 33 entries (indices 0–32), because VB array bounds are upper limits.
    ''' loadDreamKey fills only 0–31, so index 32 stays 0, and that is what an unrecognised
    ''' character from DecodeChar looks up. Before loadDreamKey runs, every entry is 0.
    ''' </summary>
    Private keyTable As Integer()
    Public Sub New()
        keyTable = New Integer(32) {}
    End Sub

    'This function initialises and starts the DreamKey.
    Public Function loadDreamKey() As Short
        Dim result As Short
        Dim version As Integer

        ' The table must be filled before any verification call, because VerifyKeyChars and
        ' getActivationNumber index it and would otherwise read zeros.
        keyTable(0) = 17
        keyTable(1) = 19
        keyTable(2) = 3
        keyTable(3) = 15
        keyTable(4) = 16
        keyTable(5) = 10
        keyTable(6) = 23
        keyTable(7) = 30
        keyTable(8) = 24
        keyTable(9) = 6
        keyTable(10) = 0
        keyTable(11) = 1
        keyTable(12) = 11
        keyTable(13) = 7
        keyTable(14) = 9
        keyTable(15) = 8
        keyTable(16) = 4
        keyTable(17) = 13
        keyTable(18) = 21
        keyTable(19) = 27
        keyTable(20) = 14
        keyTable(21) = 2
        keyTable(22) = 22
        keyTable(23) = 12
        keyTable(24) = 28
        keyTable(25) = 31
        keyTable(26) = 25
        keyTable(27) = 20
        keyTable(28) = 18
        keyTable(29) = 5
        keyTable(30) = 29
        keyTable(31) = 26

        version = DkBuild.GetKeyVersion

        ' Only a version of exactly 27 gives success (1); a higher one gives -1 and a lower one
        ' -2. runDreamKey treats any result of 0 or less as a load failure.
        If version > 27 Then
            result = -1
        ElseIf version < 27 Then
            result = -2
        Else
            result = 1
        End If
        loadDreamKey = result
    End Function

    ''' <summary>
    ''' Empty, but runDreamKey calls it on every path, so cleanup added here needs no change in
    ''' callers.
    ''' </summary>
    Public Sub unloadDreamKey()

    End Sub

    ''' <summary>
    ''' Maps one key character to 0–31 case-insensitively: digits first, then letters in order,
    ''' skipping I, O, S and Z. Those four decode as the lookalike digits 1, 0, 5 and 2. Anything
    ''' else, including an empty string, returns 32. For example, "k" gives 19 and "O" gives 0.
    ''' </summary>
    Private Function DecodeChar(ByVal keyChar As String) As Integer
        Dim index As Integer

        index = 32

        If keyChar = "0" Or keyChar = "O" Or keyChar = "o" Then
            index = 0
        ElseIf keyChar = "1" Or keyChar = "I" Or keyChar = "i" Then
            index = 1
        ElseIf keyChar = "2" Or keyChar = "Z" Or keyChar = "z" Then
            index = 2
        ElseIf keyChar = "3" Then
            index = 3
        ElseIf keyChar = "4" Then
            index = 4
        ElseIf keyChar = "5" Or keyChar = "S" Or keyChar = "s" Then
            index = 5
        ElseIf keyChar = "6" Then
            index = 6
        ElseIf keyChar = "7" Then
            index = 7
        ElseIf keyChar = "8" Then
            index = 8
        ElseIf keyChar = "9" Then
            index = 9
        ElseIf keyChar = "A" Or keyChar = "a" Then
            index = 10
        ElseIf keyChar = "B" Or keyChar = "b" Then
            index = 11
        ElseIf keyChar = "C" Or keyChar = "c" Then
            index = 12
        ElseIf keyChar = "D" Or keyChar = "d" Then
            index = 13
        ElseIf keyChar = "E" Or keyChar = "e" Then
            index = 14
        ElseIf keyChar = "F" Or keyChar = "f" Then
            index = 15
        ElseIf keyChar = "G" Or keyChar = "g" Then
            index = 16
        ElseIf keyChar = "H" Or keyChar = "h" Then
            index = 17
        ElseIf keyChar = "J" Or keyChar = "j" Then
            index = 18
        ElseIf keyChar = "K" Or keyChar = "k" Then
            index = 19
        ElseIf keyChar = "L" Or keyChar = "l" Then
            index = 20
        ElseIf keyChar = "M" Or keyChar = "m" Then
            index = 21
        ElseIf keyChar = "N" Or keyChar = "n" Then
            index = 22
        ElseIf keyChar = "P" Or keyChar = "p" Then
            index = 23
        ElseIf keyChar = "Q" Or keyChar = "q" Then
            index = 24
        ElseIf keyChar = "R" Or keyChar = "r" Then
            index = 25
        ElseIf keyChar = "T" Or keyChar = "t" Then
            index = 26
        ElseIf keyChar = "U" Or keyChar = "u" Then
            index = 27
        ElseIf keyChar = "V" Or keyChar = "v" Then
            index = 28
        ElseIf keyChar = "W" Or keyChar = "w" Then
            index = 29
        ElseIf keyChar = "X" Or keyChar = "x" Then
            index = 30
        ElseIf keyChar = "Y" Or keyChar = "y" Then
            index = 31
        End If

        DecodeChar = index

    End Function

    'This function will check the trials. The value passed in is checked against the
    'trials to see how many trials are left.
    Public Function CheckTrialsLeft(ByVal trials As Integer) As Integer
        Dim trialsLeft As Integer
        trialsLeft = 0
        ' A trial count of zero or less returns 0 without calling the library, which runDreamKey
        ' reads as no trials left. The Integer is narrowed to Short for the native call, so values
        ' above 32767 raise an OverflowException.
        If trials > 0 Then
            trialsLeft = DkBuild.CheckTrials(403, trials)
        End If
        CheckTrialsLeft = trialsLeft
    End Function

    Public Function CheckTimeLeft(ByVal timeUnit As String, ByVal amount As Long) As Integer
        Dim timeLeft As Integer
        Dim unitCode As Integer
        timeLeft = 0
        ' Asc uses only the first character of timeUnit, so "d" gives 100 as the unit code, and an
        ' empty string makes Asc throw. amount is narrowed from Long to Integer for the native
        ' call.
        unitCode = Asc(timeUnit)
        timeLeft = DkBuild.CheckTime(403, unitCode, amount)
        CheckTimeLeft = timeLeft
    End Function

    ''' <summary>
    ''' Checks three character pairs: position 1 with 4, 2 with 5 and 3 with 6. For each pair, the
    ''' second character's decoded index selects a keyTable entry, which must equal the first
    ''' character's decoded index. The result counts mismatched pairs, and CheckDreamKey accepts
    ''' only 0.
    ''' </summary>
    Private Function VerifyKeyChars() As Integer
        Dim secondChar As String
        Dim firstChar As String
        Dim secondIndex As Integer
        Dim expected As Integer
        Dim firstIndex As Integer
        Dim matchCount As Integer
        Dim position As Byte
        Dim status As Integer
        Dim mismatchCount As Integer
        Dim secondPosition As Short
        mismatchCount = 0
        matchCount = 0

        For position = 1 To 3
            ' status is declared Integer but passed to a Short ByRef parameter, so VB converts it
            ' and copies the returned value back after the call.
            firstChar = CStr(DkBuild.ReadKeyChar(403, position, status))
            If status = 1 Then
                firstIndex = DecodeChar(firstChar)
                secondPosition = position + 3
                secondChar = CStr(DkBuild.ReadKeyChar(403, secondPosition, status))
                secondIndex = DecodeChar(secondChar)
                'find the bytes at the given locations to do key verification
                expected = keyTable(secondIndex)
                If expected <> firstIndex Then
                    mismatchCount = mismatchCount + 1
                Else
                    matchCount = matchCount + 1
                End If
            Else
                ' A failed read of the first character sets the count to -1 instead of
                ' incrementing it, and later positions keep counting from that value.
                mismatchCount = -1
            End If
        Next position

        VerifyKeyChars = mismatchCount

    End Function

    'CheckDreamKey returns true if the dream key is attached to the computer
    Public Function CheckDreamKey() As Boolean
        Dim verifyResult As Integer, passCount As Integer, presentResult As Integer
        Dim failCount As Integer
        Dim result As Boolean
        failCount = 0
        passCount = 0

        ' The presence check counts as passed only when the library returns 0.
        presentResult = DkBuild.CheckKeyPresent(403)
        If presentResult <> 0 Then
            failCount = failCount + 1
        Else
            passCount = passCount + 1
        End If

        ' Character verification runs even when the presence check failed; the result is True only
        ' when both checks passed.
        verifyResult = VerifyKeyChars()
        If verifyResult <> 0 Then
            failCount = failCount + 1
        Else
            passCount = passCount + 1
        End If

        If failCount = 0 Then
            result = True
        Else
            result = False
        End If

        CheckDreamKey = result
    End Function

    Public Function PromptDreamKey(ByVal url As String) As Integer
        Dim activationUrl As String
        ' The -100 is always replaced by one of the two branches. runDreamKey treats a positive
        ' result as a finished attempt, 0 as cancelled and a negative one as an error. The url is
        ' marshalled as a BSTR, so an empty url arrives as an empty BSTR.
        PromptDreamKey = -100
        If url = "" Then
            PromptDreamKey = DkBuild.PromptActivation(403, "")
        Else
            activationUrl = url
            PromptDreamKey = DkBuild.PromptActivation(403, activationUrl)
        End If
    End Function

    ''' <summary>
    ''' Reads the character at position 0, and the read status becomes the return value (1 on
    ''' success). On success, ActiVarNumber receives 31 minus the keyTable entry for the decoded
    ''' character; on any other status it is set to 0. loadDreamKey must run first so the table is
    ''' filled.
    ''' </summary>
    Public Function getActivationNumber(ByRef ActiVarNumber As Integer) As Integer
        getActivationNumber = 0
        Dim keyChar As String
        keyChar = CStr(DkBuild.ReadKeyChar(403, 0, getActivationNumber))
        If getActivationNumber = 1 Then
            ActiVarNumber = DecodeChar(keyChar)
            ActiVarNumber = 31 - keyTable(ActiVarNumber)
        Else
            ActiVarNumber = 0
        End If
    End Function

End Class
