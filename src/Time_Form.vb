' Lets five numpad keys nudge the system clock even when the form is not focused. On load, each
' key is registered as a system-wide hotkey whose id is a global atom made from its digit string.
' WndProc maps each incoming hotkey message back to those atoms and clicks the matching button.
' Each button shifts the clock and adds its step to the running total shown in CommonShift. On
' closing, the same strings are looked up again to unregister the hotkeys and release the atoms,
' so all three places must use the same digit strings.
Imports System
Imports System.Windows.Forms


Public Class Time_Form
    ' Горячие клавиши
    Private Const WM_HOTKEY As Integer = &H312

    ' цифры
    Private Const HOTKEY_0 As String = "0"
    ''' <summary>
    ''' These digit strings become the atoms that serve as hotkey ids, and each digit matches its
    ''' numpad key.
    ''' </summary>
    Private Const HOTKEY_4 As String = "4"
    Private Const HOTKEY_1 As String = "1"
    Private Const HOTKEY_6 As String = "6"
    Private Const HOTKEY_3 As String = "3"

    Private Declare Function RegisterHotKey Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal id As Int32, ByVal fsModifiers As Int32, ByVal vk As Int32) As Int32
    Private Declare Function UnregisterHotKey Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal id As Int32) As Int32
    Private Declare Auto Function GlobalAddAtom Lib "kernel32.dll" (ByVal lpString As String) As Int32
    Private Declare Auto Function GlobalFindAtom Lib "kernel32.dll" (ByVal lpString As String) As Int32
    Private Declare Function GlobalDeleteAtom Lib "kernel32.dll" (ByVal nAtom As Int32) As Int32


    ''' <summary>
    ''' A modifier value of 0 means the bare numpad key, with no Ctrl, Alt or Shift, triggers the
    ''' hotkey.
    ''' </summary>
    Private Sub Time_Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        ' цифры
        RegisterHotKey(Me.Handle, GlobalAddAtom(HOTKEY_0), 0, Keys.NumPad0)
        RegisterHotKey(Me.Handle, GlobalAddAtom(HOTKEY_4), 0, Keys.NumPad4)
        RegisterHotKey(Me.Handle, GlobalAddAtom(HOTKEY_1), 0, Keys.NumPad1)
        RegisterHotKey(Me.Handle, GlobalAddAtom(HOTKEY_6), 0, Keys.NumPad6)
        RegisterHotKey(Me.Handle, GlobalAddAtom(HOTKEY_3), 0, Keys.NumPad3)
    End Sub

    ''' <summary>
    ''' Each hotkey is unregistered before its atom is deleted, because GlobalFindAtom must still
    ''' resolve the string to the id that was used at registration.
    ''' </summary>
    Private Sub Time_Form_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' цифры
        UnregisterHotKey(Me.Handle, GlobalFindAtom(HOTKEY_0))
        GlobalDeleteAtom(GlobalFindAtom(HOTKEY_0))
        UnregisterHotKey(Me.Handle, GlobalFindAtom(HOTKEY_4))
        GlobalDeleteAtom(GlobalFindAtom(HOTKEY_4))
        UnregisterHotKey(Me.Handle, GlobalFindAtom(HOTKEY_1))
        GlobalDeleteAtom(GlobalFindAtom(HOTKEY_1))
        UnregisterHotKey(Me.Handle, GlobalFindAtom(HOTKEY_6))
        GlobalDeleteAtom(GlobalFindAtom(HOTKEY_6))
        UnregisterHotKey(Me.Handle, GlobalFindAtom(HOTKEY_3))
        GlobalDeleteAtom(GlobalFindAtom(HOTKEY_3))
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_HOTKEY
                ' Each case recomputes the atom for its digit and compares it with WParam, and an
                ' id that matches none goes to the base handler.
                Select Case m.WParam
                    ' цифры
                    Case GlobalFindAtom(HOTKEY_0)
                        Me.Null.PerformClick()
                    Case GlobalFindAtom(HOTKEY_4)
                        Me.Minus05.PerformClick()
                    Case GlobalFindAtom(HOTKEY_1)
                        Me.Minus02.PerformClick()
                    Case GlobalFindAtom(HOTKEY_6)
                        Me.Plus1.PerformClick()
                    Case GlobalFindAtom(HOTKEY_3)
                        Me.Plus02.PerformClick()
                    Case Else
                        MyBase.WndProc(m)
                End Select
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub


    ''' <summary>
    ''' Assigning TimeOfDay writes the system clock's time of day, here half a second before the
    ''' current time. The same step is subtracted from the total, so a total of 1 becomes 0.5.
    ''' </summary>
    Private Sub Minus05_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Minus05.Click
        '- 0,5
        TimeOfDay = Now.Add(TimeSpan.FromMilliseconds(-500))
        ' The text is converted to a Double with the current culture and written back the same
        ' way, so the total round-trips in that culture's number format.
        Dim shift As Double = CommonShift.Text
        shift = shift - 0.5
        CommonShift.Text = shift
        ' Moving focus to UnFocusBtn leaves no step button focused.
        UnFocusBtn.Focus()
    End Sub

    Private Sub Plus1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Plus1.Click
        '+ 1
        TimeOfDay = Now.Add(TimeSpan.FromMilliseconds(1000))
        Dim shift As Double = CommonShift.Text
        shift = shift + 1
        CommonShift.Text = shift
        UnFocusBtn.Focus()
    End Sub

    ''' <summary>
    ''' Only the displayed total is reset, and the clock keeps every shift already applied.
    ''' </summary>
    Private Sub Null_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Null.Click
        'Null
        CommonShift.Text = 0
        UnFocusBtn.Focus()
    End Sub

    Private Sub Minus02_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Minus02.Click
        '- 0,2
        TimeOfDay = Now.Add(TimeSpan.FromMilliseconds(-200))
        Dim shift As Double = CommonShift.Text
        shift = shift - 0.2
        CommonShift.Text = shift
        UnFocusBtn.Focus()
    End Sub

    Private Sub Plus02_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Plus02.Click
        '+ 0,2
        TimeOfDay = Now.Add(TimeSpan.FromMilliseconds(200))
        Dim shift As Double = CommonShift.Text
        shift = shift + 0.2
        CommonShift.Text = shift
        UnFocusBtn.Focus()
    End Sub

    Private Sub UnFocusBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnFocusBtn.Click

    End Sub

    Private Sub TableLayoutPanel1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)

    End Sub
End Class
