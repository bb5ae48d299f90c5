' Changes the primary display's resolution through user32 calls, testing each mode with
' ChangeDisplaySettings before applying it. SetDisplayMode starts from an enumerated mode,
' overwrites size and frequency, and on a failed test retries once at 60 Hz. ApplyTestMode and
' RestoreDisplayMode work as a pair around GameState.IsFullScreen: the first stores the enumerated
' mode in savedMode and switches to 1024x768 at 32 bits, and the second reapplies savedMode. Each
' of the two returns early when the flag already holds the state it would set.
Imports System.Runtime.InteropServices

Module DisplaySettings
    Private testMode As DevMode
    ''' <summary>
    ''' Filled by ApplyTestMode and reapplied by RestoreDisplayMode. It keeps its default value
    ''' until ApplyTestMode gets past its full-screen check.
    ''' </summary>
    Private savedMode As DevMode
    ''' <summary>
    ''' The ANSI aliases match the fixed 32-character strings in DevMode, which the calls fill in
    ''' place.
    ''' </summary>
    Private Declare Function EnumDisplaySettings Lib "user32" Alias "EnumDisplaySettingsA" (ByVal deviceName As Integer, ByVal modeNum As Integer, ByRef devMode As DevMode) As Boolean
    Private Declare Function ChangeDisplaySettings Lib "user32" Alias "ChangeDisplaySettingsA" (ByRef devMode As DevMode, ByVal flags As Integer) As Integer
    Private Declare Function ExitWindowsEx Lib "user32" Alias "ExitWindowsEx" (ByVal flags As Integer, ByVal reason As Integer) As Integer
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Long

    ''' <summary>
    ''' Example: (800, 600, 75) fails its test, so it is retried as 800x600 at 60. If that test also
    ''' fails, the error message still shows 800, 600 and 75, because String.Format uses the
    ''' parameters, not mode.
    ''' </summary>
    Public Sub SetDisplayMode(ByVal width As Integer, ByVal height As Integer, ByVal frequency As Integer)
        Dim lParam As Integer
        Dim wParam As Integer
        Dim mode As DevMode
        mode = New DevMode()
        wParam = &H20
        Dim result As Integer = CInt(EnumDisplaySettings(0, 0, mode))
        ' The Fields mask replaces the enumerated value rather than being combined with it.
        mode.Fields = 5767168
        mode.PelsWidth = width
        mode.PelsHeight = height
        mode.DisplayFrequency = frequency
        ' Flag 2 (CDS_TEST) only checks the mode. 0 means it can be applied now, and 1 means a
        ' restart is needed.
        result = ChangeDisplaySettings(mode, 2)
        Select Case result
            Case 1
                Dim answer As MsgBoxResult = MsgBox(StringTable.GetString(-820904936), MsgBoxStyle.YesNo Or MsgBoxStyle.SystemModal, StringTable.GetString(-820904836))
                If answer = MsgBoxResult.Yes Then
                    ExitWindowsEx(2, 0)
                End If
            Case 0
                ' Applies with flag 1, not the 0 used by ApplyTestMode, then sends the message
                ' with wParam &H20 and lParam left at 0.
                ChangeDisplaySettings(mode, 1)
                SendMessage(New IntPtr(&HFFFF), &H7E, wParam, lParam)
            Case Else
                ' Only the frequency is lowered. Width and height stay as requested for the second
                ' test-then-apply pass.
                mode.DisplayFrequency = 60
                Select Case ChangeDisplaySettings(mode, 2)
                    Case 1
                        Dim answer As MsgBoxResult = MsgBox(StringTable.GetString(-820904936), MsgBoxStyle.YesNo Or MsgBoxStyle.SystemModal, StringTable.GetString(-820904836))
                        If answer = MsgBoxResult.Yes Then
                            ExitWindowsEx(2, 0)
                        End If
                    Case 0
                        ChangeDisplaySettings(mode, 1)
                        SendMessage(New IntPtr(&HFFFF), &H7E, wParam, lParam)
                    Case Else
                        MsgBox(String.Format(StringTable.GetString(-820904860), width, height, frequency), MsgBoxStyle.SystemModal, StringTable.GetString(-820904716))
                End Select
        End Select
    End Sub

    Public Sub ApplyTestMode()
        If GameState.IsFullScreen Then Exit Sub
        EnumDisplaySettings(0, -1, savedMode)
        EnumDisplaySettings(0, -1, testMode)
        testMode.Fields = 6029312
        testMode.PelsWidth = 1024
        testMode.PelsHeight = 768
        testMode.BitsPerPel = 32
        ' Only a test result of 0 switches modes. Any other result leaves the display unchanged
        ' and the flag False.
        Dim result As Integer = ChangeDisplaySettings(testMode, 2)
        If result = 0 Then
            result = ChangeDisplaySettings(testMode, 0)
            Dim modeValue As Integer = 50332672
            ' The flag is set without checking the result of the apply call above.
            GameState.IsFullScreen = True
        Else
            GameState.IsFullScreen = False
        End If
    End Sub

    Public Sub RestoreDisplayMode()
        If Not GameState.IsFullScreen Then Exit Sub
        Dim modeValue As Integer
        ' An empty DevMode is sent with flag 0 first, then savedMode is applied.
        Dim emptyMode As DevMode = CType(Nothing, DevMode)
        ChangeDisplaySettings(emptyMode, 0)
        ChangeDisplaySettings(savedMode, 0)
        modeValue = CInt(savedMode.PelsHeight * 65536.0 + savedMode.PaperWidth)
        GameState.IsFullScreen = False
    End Sub

    ''' <summary>
    ''' The loop repeats the same enumeration ten times, so the frequency from the last call is
    ''' returned.
    ''' </summary>
    Public Function GetRefreshRate() As Integer
        Dim mode As DevMode = New DevMode()
        For i As Integer = 0 To 9 Step 1
            EnumDisplaySettings(0, -1, mode)
        Next
        Return mode.DisplayFrequency
    End Function

    ''' <summary>
    ''' Shows the width, height and frequency of enumerated mode 0, one message box each.
    ''' </summary>
    Public Sub ShowDisplayMode()
        Dim mode As DevMode = New DevMode()

        For i As Integer = 0 To 9 Step 1
            EnumDisplaySettings(0, 0, mode)
        Next

        MsgBox(mode.PelsWidth)
        MsgBox(mode.PelsHeight)
        MsgBox(mode.DisplayFrequency)

    End Sub

    ''' <summary>
    ''' Field order and widths mirror the native structure the calls write into. Reordering or
    ''' resizing any member, including the two 32-character strings, shifts the offsets of the
    ''' fields read after it.
    ''' </summary>
    Private Structure DevMode
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)>
        <VBFixedString(32)>
        Private DeviceName As String
        Public SpecVersion As Short
        Public DriverVersion As Short
        Public Size As Short
        Public DriverExtra As Short
        Public Fields As Integer
        Public Orientation As Short
        Public PaperSize As Short
        Public PaperLength As Short
        Public PaperWidth As Short
        Public Scale As Short
        Public Copies As Short
        Public DefaultSource As Short
        Public PrintQuality As Short
        Public Color As Short
        Public Duplex As Short
        Public YResolution As Short
        Public TTOption As Short
        Public Collate As Short
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)>
        <VBFixedString(32)>
        Private FormName As String
        Public LogPixels As Short
        Public BitsPerPel As Short
        Public PelsWidth As Integer
        Public PelsHeight As Integer
        Public DisplayFlags As Integer
        Public DisplayFrequency As Integer
    End Structure

End Module
