''' <summary>
''' Drives BackgroundWizard.Form1 through controls found by name and checks the registry values and
''' picture files its buttons leave behind. Each test gets a fresh shown form and clicks Button1,
''' Button2, Button3 or CheckBox1. ClickAnswering answers the modal dialogs a click opens from a
''' timer, and Answer supplies the replies to the picker and the message box. Results are read
''' through ThemeValues and from back.jpg, up.jpg and down.jpg in the current directory, which all
''' the tests share.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' Key where the home-screen value is read and CachedBackgroundPath is seeded.
    ''' </summary>
    Private Const Manila = "HKEY_CURRENT_USER\Software\HTC\Manila"

    Private Shared Function Shown() As BackgroundWizard.Form1
        Dim f As New BackgroundWizard.Form1()
        f.Show()
        ' Pumps pending messages so the form's start-up work has run before a test inspects the
        ' registry or the buttons.
        Application.DoEvents()
        Return f
    End Function

    ' The three values that a picture sets and a restore blanks.
    Private Shared Function ThemeValues() As Object()
        ' Order is soft-key bar, task bar, home screen, so after a picture the expected array is
        ' down.jpg, up.jpg, back.jpg.
        Return {Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Today\Softkeybar", "SoftkeyBarThemeImage", Nothing),
                Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Today\Taskbar", "TaskBarThemeImage", Nothing),
                Registry.GetValue(Manila, "HomeBackgroundPath", Nothing)}
    End Function

    Private Shared Sub AssertEnabled(f As Form, button1 As Boolean, button2 As Boolean)
        Assert.Equal(button1, f.Controls("Button1").Enabled)
        Assert.Equal(button2, f.Controls("Button2").Enabled)
    End Sub

    ' A user's click: CheckBox.OnClick checks the box, then raises Click.
    Private Shared Sub ClickCheckBox(f As Form)
        ' Control.OnClick is protected and CheckBox has no PerformClick, so it is reached by
        ' reflection; Invoke dispatches virtually, so CheckBox's override runs.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Controls("CheckBox1"), {EventArgs.Empty})
    End Sub

    Private Shared Function Find(Of T As Control)(parent As Control, match As Func(Of T, Boolean)) As T
        For Each c As Control In parent.Controls
            Dim hit = TryCast(c, T)
            ' Depth-first: a control that is not a T, or fails match, has its own children
            ' searched; the first hit in Controls order wins, and Nothing means none below parent.
            If hit Is Nothing OrElse Not match(hit) Then hit = Find(c, match)
            If hit IsNot Nothing Then Return hit
        Next
        Return Nothing
    End Function

    ' Clicks a button of f; each modal form that the click opens is handed to answer.
    Private Shared Sub ClickAnswering(f As Form, button As String, answer As Action(Of Form))
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   ' Runs on the UI thread inside the message loop of the click's
                                   ' modal dialog, before PerformClick returns; any visible form
                                   ' other than f counts as the modal.
                                   Dim modal = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o IsNot f AndAlso o.Visible)
                                   If modal IsNot Nothing Then answer(modal)
                               End Sub
            t.Start()
            ' Blocks until the dialogs the click opened have closed; the Using then stops the
            ' timer.
            CType(f.Controls(button), Button).PerformClick()
        End Using
    End Sub

    ' Answers the picker with path and Open, or with Cancel where path is Nothing, and the message box
    ' with OK; each button pressed is added to pressed.
    Private Shared Function Answer(path As String, pressed As List(Of String)) As Action(Of Form)
        Return Sub(d)
                   ' The first empty ComboBox is taken as the file-name box; where none is found,
                   ' path is not typed.
                   Dim box = Find(Of ComboBox)(d, Function(c) c.Text = "")
                   If box IsNot Nothing AndAlso path IsNot Nothing Then box.Text = path
                   ' Whichever matching button comes first depth-first is pressed; if none is
                   ' found, b is Nothing and the next line throws.
                   Dim b = Find(Of Button)(d, Function(x) x.Text = If(path Is Nothing, "Cancel", "Open") OrElse x.Text = "OK")
                   pressed.Add(b.Text)
                   b.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub StartClearsCachedBackgroundPathAndDisablesSoftReset()
        Registry.SetValue(Manila, "CachedBackgroundPath", "old.jpg")
        Using f = Shown()
            Assert.Equal("", Registry.GetValue(Manila, "CachedBackgroundPath", Nothing))
            AssertEnabled(f, True, False)
        End Using
    End Sub

    <Fact>
    Public Sub RestoreSwitchesWhichButtonIsEnabled()
        Using f = Shown()
            ' Checking turns Button1 off and Button2 on; unchecking reverses it.
            ClickCheckBox(f)
            AssertEnabled(f, False, True)
            ClickCheckBox(f)
            AssertEnabled(f, True, False)
        End Using
    End Sub

    <Fact>
    Public Sub PictureIsStretchedCutAndNamedAndSoftResetWithoutRestoreKeepsIt()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "wizard-test.png")
        ' Red top and blue bottom bands, 40 rows each, around a green middle, so strips cut from
        ' either edge can be told apart by colour.
        Using pic As New Bitmap(240, 320), g = Graphics.FromImage(pic)
            g.Clear(Color.Green)
            g.FillRectangle(Brushes.Red, 0, 0, 240, 40)
            g.FillRectangle(Brushes.Blue, 0, 280, 240, 40)
            pic.Save(path, Imaging.ImageFormat.Png)
        End Using
        Using f = Shown()
            ClickAnswering(f, "Button1", Answer(path, New List(Of String)))
            Using back As New Bitmap("back.jpg"), up As New Bitmap("up.jpg"), down As New Bitmap("down.jpg")
                Assert.Equal(New Size(480, 800), back.Size)
                Assert.Equal(New Size(480, 52), up.Size)
                Assert.Equal(New Size(480, 52), down.Size)
                ' Stretching 320 rows to 800 makes each band 100 rows tall, so a 52-row strip from
                ' an edge lies wholly in one band; row 26 is its middle, and >200 allows for JPEG
                ' loss.
                Assert.True(up.GetPixel(240, 26).R > 200, "up.jpg is not red")
                Assert.True(down.GetPixel(240, 26).B > 200, "down.jpg is not blue")
            End Using
            Assert.Equal({"down.jpg", "up.jpg", "back.jpg"}, ThemeValues())
            AssertEnabled(f, False, True)

            ' Soft reset with the box unchecked must leave the values as the picture set them.
            CType(f.Controls("Button2"), Button).PerformClick()
            Assert.Equal({"down.jpg", "up.jpg", "back.jpg"}, ThemeValues())
        End Using
    End Sub

    <Fact>
    Public Sub CancelledChoiceOrFailedSaveShowsTheErrorMessage()
        ' Removed first so its absence later shows the cancelled choice wrote nothing.
        IO.File.Delete("back.jpg")
        Dim pressed As New List(Of String)
        Using f = Shown()
            ClickAnswering(f, "Button1", Answer(Nothing, pressed))
            Assert.Equal({"Cancel", "OK"}, pressed)
            AssertEnabled(f, True, False)
            Assert.False(IO.File.Exists("back.jpg"))

            ' A picture that can't be saved: a folder stands where back.jpg goes.
            Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "wizard-small.png")
            Using pic As New Bitmap(8, 8)
                pic.Save(path, Imaging.ImageFormat.Png)
            End Using
            pressed.Clear()
            ' A folder named back.jpg makes saving there fail.
            IO.Directory.CreateDirectory("back.jpg")
            ' Finally removes the folder even if the click throws, so later tests can write
            ' back.jpg.
            Try
                ClickAnswering(f, "Button1", Answer(path, pressed))
            Finally
                IO.Directory.Delete("back.jpg")
            End Try
            Assert.Equal({"Open", "OK"}, pressed)
            AssertEnabled(f, True, False)
        End Using
    End Sub

    <Fact>
    Public Sub SoftResetWithRestoreBlanksTheThreeValues()
        Using f = Shown()
            ClickCheckBox(f)
            CType(f.Controls("Button2"), Button).PerformClick()
            ' Restore writes a single space into each value, not an empty string.
            Assert.Equal({" ", " ", " "}, ThemeValues())
        End Using
    End Sub

    ' Application.Run takes the quit message that Application.Exit posts, so no later dialog sees it.
    <Fact>
    Public Sub ExitEndsTheProgramsForms()
        Dim f As New BackgroundWizard.Form1()
        Dim stuck = False
        ' If Exit leaves Run waiting, the tick closes f after ten seconds and sets stuck, so the
        ' test fails instead of hanging.
        Using t As New Timer With {.Interval = 10000}
            AddHandler t.Tick, Sub()
                                   stuck = True
                                   f.Close()
                               End Sub
            AddHandler f.Shown, Sub() CType(f.Controls("Button3"), Button).PerformClick()
            t.Start()
            Application.Run(f)
        End Using
        Assert.False(stuck)
        Assert.Empty(Application.OpenForms)
    End Sub
End Class
