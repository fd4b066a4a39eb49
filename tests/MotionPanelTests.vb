Public Class MotionPanelTests
    Implements IDisposable

    Public Sub New()
        Start()
        Load(Known)
    End Sub

    ''' <summary>
    ''' Close joins the UI thread, so the next test's Start never finds an earlier window still
    ''' open.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    <Fact>
    Public Sub LoadingShowsTheCameraConfigAndItsBlocks()
        ' These come from Known in order: 61 to 64 in the four text boxes, its end time of
        ' 24:00:00 shown as 23:59, and its block string read row by row over a 4x3 grid.
        Assert.Equal({"61", "62", "63", "64"}, {"TextBox1", "TextBox2", "TextBox3", "TextBox4"}.Select(Function(name) Find(Of TextBox)(name).Text))
        Assert.Equal({1, 1}, {"ComboBox1", "ComboBox3"}.Select(Function(name) Find(Of ComboBox)(name).SelectedIndex))
        Assert.Equal("4x3", Find(Of ComboBox)("ComboBox2").SelectedItem)
        Assert.Equal("21:30", Find(Of DateTimePicker)("DateTimePicker1").Value.ToString("HH:mm"))
        Assert.Equal("23:59", Find(Of DateTimePicker)("DateTimePicker2").Value.ToString("HH:mm"))
        Assert.Equal("110000000011", Blocks(4, 3))

        ' The snapshot's grid is drawn on the window's thread.
        Dim picture As PictureBox = Find(Of PictureBox)("PictureBox1")
        Dim windowThread As Thread = Nothing
        Dim drawnOn As Thread = Nothing
        ' The window's thread is captured on that thread itself, so it can be compared with the
        ' thread that later sets the picture.
        OnUI(Sub() windowThread = Thread.CurrentThread)
        AddHandler picture.BackgroundImageChanged, Sub() If picture.BackgroundImage IsNot Nothing Then drawnOn = Thread.CurrentThread
        ' Reload clears the picture first, so the handler only records the grid drawn by this
        ' init.
        Reload()
        Assert.True(WaitFor(Function() drawnOn IsNot Nothing))
        Assert.Same(windowThread, drawnOn)
    End Sub

    <Fact>
    Public Sub MotionDetectionOffAndOnDisablesAndEnablesItsFields()
        Dim enable As ComboBox = Find(Of ComboBox)("ComboBox1")
        Dim fields As String() = {"TextBox1", "TextBox2", "ComboBox2", "ComboBox3"}
        Dim night As String() = {"TextBox3", "TextBox4", "DateTimePicker1", "DateTimePicker2"}
        ' Turning detection off disables all eight fields and draws no block red.
        OnUI(Sub() enable.SelectedIndex = 0)
        Assert.All(fields.Concat(night), Sub(name) Assert.False(Find(Of Control)(name).Enabled))
        Assert.Equal("000000000000", Blocks(4, 3))
        ' Turning it back on brings back the config's blocks, so they are kept while detection is
        ' off; the night fields are not checked here.
        OnUI(Sub() enable.SelectedIndex = 1)
        Assert.All(fields, Sub(name) Assert.True(Find(Of Control)(name).Enabled))
        Assert.Equal("110000000011", Blocks(4, 3))
    End Sub

    <Fact>
    Public Sub NightAlarmOffAndOnDisablesAndEnablesTheNightFields()
        Dim night As String() = {"TextBox3", "TextBox4", "DateTimePicker1", "DateTimePicker2"}
        OnUI(Sub() Find(Of ComboBox)("ComboBox3").SelectedIndex = 0)
        Assert.All(night, Sub(name) Assert.False(Find(Of Control)(name).Enabled))
        OnUI(Sub() Find(Of ComboBox)("ComboBox3").SelectedIndex = 1)
        Assert.All(night, Sub(name) Assert.True(Find(Of Control)(name).Enabled))
    End Sub

    <Fact>
    Public Sub GridSizeRedrawsTheGridWithTheChosenRowsAndColumns()
        ' 2x2 shows the first four blocks of the config, "1100".
        OnUI(Sub() Find(Of ComboBox)("ComboBox2").SelectedItem = "2x2")
        Assert.Equal("1100", Blocks(2, 2))
        ' A larger grid than the config's blocks: the blocks beyond them are off.
        OnUI(Sub() Find(Of ComboBox)("ComboBox2").SelectedItem = "4x4")
        ' The 16 blocks are the config's 12, "110000000011", followed by four off.
        Assert.Equal("1100000000110000", Blocks(4, 4))
    End Sub

    <Fact>
    Public Sub AClickTogglesTheBlockUnderThePointerAndSalvaSendsIt()
        Dim picture As PictureBox = Find(Of PictureBox)("PictureBox1")
        ' 4x3: 4 rows of Height / 4, 3 columns of Width / 3. Near the right and bottom of block 0.
        Click(picture.Width * 85 \ 300, picture.Height * 85 \ 400)
        ' x at 85/300 of the width falls in column 0 (0 to 1/3), and y at 85/400 of the height
        ' falls in row 0 (0 to 1/4), so block 0 turns from 1 to 0.
        Assert.Equal("010000000011", Blocks(4, 3))
        ' Near the left and top of the last block.
        Click(picture.Width - picture.Width * 85 \ 300, picture.Height - picture.Height * 85 \ 400)
        ' x at 215/300 falls in column 2 and y at 315/400 falls in row 3, so block 11 turns off.
        Assert.Equal("010000000010", Blocks(4, 3))
        OnUI(Sub() Find(Of Button)("Button4").PerformClick())
        Assert.Equal("Parametri salvati", Dialog())
        Reload()
        ' After Salva and Reload the toggled blocks come back from the camera, so the clicks were
        ' sent.
        Assert.Equal("010000000010", Blocks(4, 3))
    End Sub

    <Fact>
    Public Sub SalvaSendsValuesFrom1To100AndTellsWhetherTheCameraAnswered()
        ' 100 and 1 are the two ends of the accepted range, and both are saved.
        OnUI(Sub()
                 Find(Of TextBox)("TextBox1").Text = "100"
                 Find(Of TextBox)("TextBox4").Text = "1"
                 Find(Of Button)("Button4").PerformClick()
             End Sub)
        Assert.Equal("Parametri salvati", Dialog())
        Reload()
        Assert.Equal("100", Find(Of TextBox)("TextBox1").Text)
        Assert.Equal("1", Find(Of TextBox)("TextBox4").Text)

        ' A value outside 1-100, or none, sends nothing.
        For Each wrong As String In {"101", ""}
            OnUI(Sub()
                     ' TextBox2 changes together with the bad value, so its later reload tells
                     ' whether anything was sent.
                     Find(Of TextBox)("TextBox2").Text = "77"
                     Find(Of TextBox)("TextBox3").Text = wrong
                     Find(Of Button)("Button4").PerformClick()
                 End Sub)
            Assert.Null(Dialog())
        Next
        Reload()
        ' 62 is still Known's value, so neither bad attempt reached the camera.
        Assert.Equal("62", Find(Of TextBox)("TextBox2").Text)

        ' No answer from the camera, after a save that had one.
        WeTransFunc.nLoginHandle = -5
        OnUI(Sub() Find(Of Button)("Button4").PerformClick())
        Assert.Equal("Parametri non salvati, riprovare", Dialog())
    End Sub
End Class
