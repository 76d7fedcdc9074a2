Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Runs Time_Form as the program makes it (My.Forms), shown on the X display.
''' </summary>
Public Class Time_FormTests
    Public Sub New()
        ' The expected totals such as "0.5" and the TimeSpan.Parse of the printed clock assume a
        ' dot as decimal separator, so each test runs under the invariant culture.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
    End Sub

    Private Shared Function ShownForm() As Time_Form
        ' This is the program's default instance, and once a form is closed the next access to
        ' My.Forms creates a new one, so each test gets a fresh form with a total of "0".
        Dim form As Time_Form = Global.MicroTimeShift.My.MyProject.Forms.Time_Form
        form.Show()
        ' Lets the form handle its pending load and show messages before any test reads its state.
        Application.DoEvents()
        Return form
    End Function

    ' Pumps the form's messages until the label leaves the text it had, or five seconds pass.
    Private Shared Sub WaitForChange(ByVal form As Time_Form, ByVal before As String)
        Dim deadline As Date = Date.Now.AddSeconds(5)
        ' The loop ends quietly at the deadline; the caller's Assert then reports the wrong or
        ' unchanged text.
        Do While form.CommonShift.Text = before AndAlso Date.Now < deadline
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Sub PressKeys(ByVal keys As String)
        ' xdotool sends the named keys in order to the X display. WaitForExit makes sure every key
        ' has been sent before the caller starts waiting for the label.
        Process.Start("xdotool", "key " & keys).WaitForExit()
    End Sub

    ' What a click prints on standard output: the clock settings.
    Private Shared Function PrintedBy(ByVal click As Action) As String
        Dim output As New StringWriter()
        Dim standardOutput As TextWriter = Console.Out
        ' Off Windows, the SystemClock setter writes each time it sets as HH:mm:ss.fff to
        ' Console.Out, so the redirect captures them here.
        Console.SetOut(output)
        Try
            click()
        Finally
            ' The Finally restores the real output even when the click throws.
            Console.SetOut(standardOutput)
        End Try
        Return output.ToString()
    End Function

    <Fact>
    Public Sub StartShowsTheWindowWithItsButtonsAndResources()
        Dim form As Time_Form = ShownForm()
        Try
            Assert.True(form.Visible)
            Assert.True(form.TopMost)
            Assert.Equal("MicroTimeShift", form.Text.Trim())
            Assert.Equal({"- 0,5", "+ 1", "- 0,2", "+ 0,2", "Q"},
                         {form.Minus05.Text, form.Plus1.Text, form.Minus02.Text, form.Plus02.Text, form.Null.Text})
            Assert.Equal("0", form.CommonShift.Text)
            ' The placeholders have the designed sizes; the form scales its controls to the font.
            For Each button As Button In {form.Minus05, form.Plus1, form.Minus02, form.Plus02}
                Assert.Equal(New Drawing.Size(61, 28), button.Image.Size)
            Next
            Assert.Equal(New Drawing.Size(68, 28), form.Null.Image.Size)
            Assert.Equal(New Drawing.Size(203, 63), form.BackgroundImage.Size)
            Assert.Equal(16, form.Icon.Width)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub KeypadHotkeysClickTheirButtons()
        Dim form As Time_Form = ShownForm()
        Try
            ' NumPad 5 is not registered: the first change seen is NumPad 6's.
            For Each press As String() In {({"KP_5 KP_6", "1"}), ({"KP_4", "0.5"}), ({"KP_1", "0.3"}), ({"KP_3", "0.5"}), ({"KP_0", "0"})}
                Dim before As String = form.CommonShift.Text
                PressKeys(press(0))
                WaitForChange(form, before)
                Assert.Equal(press(1), form.CommonShift.Text)
            Next
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingReleasesTheKeysForTheNextForm()
        ' The second form reacts to KP_6 only if the first form's close left that key usable by
        ' it.
        ShownForm().Close()
        Dim form As Time_Form = ShownForm()
        Try
            PressKeys("KP_6")
            WaitForChange(form, "0")
            Assert.Equal("1", form.CommonShift.Text)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StepButtonsSetTheClockAndMoveTheTotal()
        Dim form As Time_Form = ShownForm()
        Try
            ' Each click moves the clock by its step from wherever it is within a second, a second click too.
            For Each [step] As Object() In {({form.Plus1, "1", 1000}), ({form.Minus05, "0.5", -500}), ({form.Plus02, "0.7", 200}), ({form.Plus02, "0.9", 200}), ({form.Minus02, "0.7", -200})}
                Dim button As Button = [step](0)
                button.Focus()
                Dim before As TimeSpan = Now.TimeOfDay
                ' Trim drops the line break, and TimeSpan.Parse reads the printed HH:mm:ss.fff as
                ' a time of day.
                Dim clockSet As TimeSpan = TimeSpan.Parse(PrintedBy(AddressOf button.PerformClick).Trim(), CultureInfo.InvariantCulture)
                Assert.Equal([step](1), form.CommonShift.Text)
                Dim missedBy As Double = (clockSet - before).TotalMilliseconds - [step](2)
                ' Example: before is 12:00:00.400 and +1 prints 12:00:01.400, so missedBy is 1000
                ' - 1000 = 0. The -1 allows for fff cutting off sub-millisecond digits, and 100
                ' allows for the time taken by the click.
                Assert.InRange(missedBy, -1, 100)
                ' After every click, focus must have moved off the step button to UnFocusBtn.
                Assert.True(form.UnFocusBtn.Focused)
            Next
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub QPutsTheTotalBackToZeroWithoutSettingTheClock()
        Dim form As Time_Form = ShownForm()
        Try
            form.Plus1.PerformClick()
            ' Empty output shows that Q did not set the clock.
            Assert.Equal("", PrintedBy(AddressOf form.Null.PerformClick))
            Assert.Equal("0", form.CommonShift.Text)
        Finally
            form.Close()
        End Try
    End Sub
End Class
