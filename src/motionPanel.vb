Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports MessageBoxDemo.xDialogs

Public Class motionPanel
    Private xml1 As New XmlDocument
    ''' <summary>
    ''' Maps each grid label to its BlockCount value, with the row count in the high 16 bits and the
    ''' column count in the low 16 bits: "3x2" is 3*65536+2 = 196610. Button4_Click encodes with
    ''' this table and drawMotionParam decodes the same packing, so the keys must match ComboBox2's
    ''' items.
    ''' </summary>
    Private diz As Dictionary(Of String, String)
    Private frame As Bitmap
    ''' <summary>
    ''' Label of the grid being drawn, such as "4x3"; characters 0 and 2 are parsed as row and
    ''' column counts. It is Nothing while detection is switched off.
    ''' </summary>
    Private activeGrid As String
    ''' <summary>
    ''' Written by getRisp and read by checkRisp one second after a save is sent.
    ''' </summary>
    Private rispRecv As Boolean = False
    ''' <summary>
    ''' motionX is the row count and motionY the column count of the current grid.
    ''' </summary>
    Private motionX As Integer
    Private motionY As Integer
    ''' <summary>
    ''' One '0' or '1' per cell in row-major order; clicks on the picture edit it and Button4_Click
    ''' sends it as BlockConfig.
    ''' </summary>
    Private motionBlock As String

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        diz = New Dictionary(Of String, String)()
        diz.Add("1x1", "65537")
        diz.Add("2x2", "131074")
        diz.Add("3x2", "196610")
        diz.Add("3x3", "196611")
        diz.Add("4x3", "262147")
        diz.Add("4x4", "262148")
    End Sub

    Private Sub onClose()
        xml1 = Nothing
        diz.Clear()
        diz = Nothing
    End Sub

    ''' <summary>
    ''' Asks the device for its configuration through the SDK with the shared login handle; the
    ''' call's return value is discarded.
    ''' </summary>
    Public Sub init()

        Call NETSDKDLL_DOTNET.NETSDKDLL.IP_NET_DVR_GetDVRConfig(WeTransFunc.nLoginHandle, 802, 0, Nothing, 0, 0)
    End Sub

    Private Sub setFrame()
        ' Host, port, user and password come from fields 3, 8, 1 and 2 of cameraString split on
        ' "-".
        Dim httpObj As WebRequest = HttpWebRequest.Create("http://" & MenuSetting.cameraString.Split("-")(3) & ":" & MenuSetting.cameraString.Split("-")(8) & "/cgi-bin/snapshot.cgi?stream=1&loginuse=" & MenuSetting.cameraString.Split("-")(1) & "&loginpas=" & MenuSetting.cameraString.Split("-")(2))
        ' Half a second, so a slow camera just leaves the panel without a picture.
        httpObj.Timeout = 500
        Dim response As WebResponse = Nothing
        Dim objStream As Stream
        Dim bm As Bitmap
        Try
            response = httpObj.GetResponse
            objStream = response.GetResponseStream()
            bm = New Bitmap(objStream)
        Catch ex As Exception
            ' No snapshot within the timeout, or no picture in it: the panel goes on without one.
            If response IsNot Nothing Then response.Close()
            Exit Sub
        End Try
        ' The frame and the picture belong to the panel's thread.
        Me.Invoke(Sub()
                      Try

                          If frame IsNot Nothing Then
                              frame.Dispose()
                              frame = Nothing
                              GC.Collect()
                          End If

                          ' Copies the decoded picture so frame no longer depends on the response
                          ' stream; bm is disposed either way.
                          frame = New Bitmap(bm)
                      Finally
                          bm.Dispose()
                      End Try

                      ' Redraws the active grid on the new snapshot, using the block layout
                      ' currently held in xml1.
                      If activeGrid IsNot Nothing Then
                          griglia(Integer.Parse(activeGrid(0)), Integer.Parse(activeGrid(2)), xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("BlockConfig").InnerText)
                      End If
                  End Sub)
        objStream.Dispose()
        response.Close()
        httpObj.Abort()
    End Sub

    Public Sub Button4_Click() Handles Button4.Click


        ' All four values must be whole numbers from 1 to 100; otherwise nothing is written or
        ' sent and no message appears.
        If IsNumeric(TextBox1.Text) AndAlso IsNumeric(TextBox2.Text) AndAlso IsNumeric(TextBox3.Text) AndAlso IsNumeric(TextBox4.Text) AndAlso _
            CInt(TextBox1.Text) < 101 AndAlso CInt(TextBox1.Text) > 0 AndAlso _
            CInt(TextBox2.Text) < 101 AndAlso CInt(TextBox2.Text) > 0 AndAlso _
            CInt(TextBox3.Text) < 101 AndAlso CInt(TextBox3.Text) > 0 AndAlso _
            CInt(TextBox4.Text) < 101 AndAlso CInt(TextBox4.Text) > 0 Then

            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("Sensitivity").InnerText = TextBox1.Text
            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("AlarmThreshold").InnerText = TextBox2.Text

            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("NightSensitivity").InnerText = TextBox3.Text
            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("NightAlarmThreshold").InnerText = TextBox4.Text

            ' The Enable attribute is ComboBox1's index, so index 0 is off, matching ComboBox1's
            ' handler.
            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("Enable").InnerText = ComboBox1.SelectedIndex.ToString()
            ' The selected label must be a key of diz, e.g. "4x4" becomes 262148.
            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("BlockCount").InnerText = diz.Item(ComboBox2.SelectedItem.ToString())
            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("DayNightSwitch").InnerText = ComboBox3.SelectedIndex.ToString()
            ' Blocks that no grid has shown yet stay as the camera has them.
            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("BlockConfig").InnerText = If(motionBlock, xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("BlockConfig").InnerText)
            ' Hour and minute are not zero-padded: 7:05 is written as "7:5:00".
            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("NightStartTime").InnerText = DateTimePicker1.Value.Hour.ToString() & ":" & DateTimePicker1.Value.Minute.ToString() & ":00"
            xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("NightEndTime").InnerText = DateTimePicker2.Value.Hour.ToString() & ":" & DateTimePicker2.Value.Minute.ToString() & ":00"
            ' Cleared before sending so that checkRisp reports only an answer to this request.
            rispRecv = False
            Call NETSDKDLL_DOTNET.NETSDKDLL.IP_NET_DVR_SetDVRConfig(WeTransFunc.nLoginHandle, 822, 0, xml1.OuterXml, xml1.OuterXml.Length())

            ' The wait runs on its own thread so the form stays responsive during the second's
            ' delay.
            Dim ck As New Thread(AddressOf checkRisp)
            ck.Start()
        End If


    End Sub

    Private Sub checkRisp()

        ' An answer arriving after this one-second window is reported as a failed save.
        Thread.Sleep(1000)

        If rispRecv Then
            MsgBox.Show("Parametri salvati", "Dalvidor IP Cam", MsgBox.Buttons.OK, MsgBox.MsgIcon.Info, MsgBox.AnimateStyle.FadeIn)
        Else
            MsgBox.Show("Parametri non salvati, riprovare", "Dalvidor IP Cam", MsgBox.Buttons.OK, MsgBox.MsgIcon.Error, MsgBox.AnimateStyle.FadeIn)
        End If

    End Sub

    ''' <summary>
    ''' Records the outcome of the last save for checkRisp.
    ''' </summary>
    Public Sub getRisp(p1 As Boolean)
        rispRecv = p1

    End Sub

    Private Delegate Sub drawparam(ByVal p As String)

    ''' <summary>
    ''' Re-enters itself on the UI thread, loads the XML into xml1, fills every control from the
    ''' MotionDetectAlarm attributes and then fetches a snapshot in the background.
    ''' </summary>
    Public Sub drawMotionParam(ByVal p1 As String)

        If Me.InvokeRequired Then
            Dim d As New drawparam(AddressOf drawMotionParam)
            Me.Invoke(d, New Object() {p1})
        Else
            Dim startTime As String
            Dim stopTime As String
            xml1.LoadXml(p1)
            Dim vv As Integer = CInt(xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("BlockCount").InnerText)
            ' Unpacks BlockCount into a grid label: 262147 is 0x40003, which gives "4x3".
            ComboBox2.SelectedItem = ((vv And &HFFFF0000) >> 16).ToString + "x" + (vv And &HFFFF).ToString
            ComboBox3.SelectedIndex = CInt(xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("DayNightSwitch").InnerText)
            TextBox1.Text = xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("Sensitivity").InnerText
            TextBox2.Text = xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("AlarmThreshold").InnerText
            TextBox3.Text = xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("NightSensitivity").InnerText
            TextBox4.Text = xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("NightAlarmThreshold").InnerText

            startTime = xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("NightStartTime").InnerText
            stopTime = xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("NightEndTime").InnerText
            ' Hour 24 cannot be stored in a Date, so it is shown as 23:59:59.
            If CInt(stopTime.Split(":")(0)) = 24 Then
                stopTime = "23:59:59"
            End If

            If CInt(startTime.Split(":")(0)) = 24 Then
                startTime = "23:59:59"
            End If
            ' Keeps the picker's date and replaces only its time of day.
            DateTimePicker1.Value = New Date(DateTimePicker1.Value.Year,
                                             DateTimePicker1.Value.Month,
                                             DateTimePicker1.Value.Day,
                                             CInt(startTime.Split(":")(0)),
                                             CInt(startTime.Split(":")(1)),
                                             CInt(startTime.Split(":")(2)))

            DateTimePicker2.Value = New Date(DateTimePicker2.Value.Year,
                                             DateTimePicker2.Value.Month,
                                             DateTimePicker2.Value.Day,
                                             CInt(stopTime.Split(":")(0)),
                                             CInt(stopTime.Split(":")(1)),
                                             CInt(stopTime.Split(":")(2)))

            ' Set last so that, if the index changes, ComboBox1's handler sees the other controls
            ' already filled.
            ComboBox1.SelectedIndex = CInt(xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("Enable").InnerText)
            ' The snapshot is fetched off the UI thread; setFrame draws the grid when it arrives.
            Dim check As New Thread(AddressOf setFrame)
            check.Start()
        End If

    End Sub

    ''' <summary>
    ''' Index 0 disables the settings and shows the bare snapshot; any other index enables them and
    ''' draws the grid if a snapshot exists.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        If ComboBox1.SelectedIndex = 0 Then
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            ComboBox2.Enabled = False
            ComboBox3.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False

            activeGrid = Nothing
            PictureBox1.BackgroundImage = frame
            PictureBox1.Invalidate()
        Else
            TextBox1.Enabled = True
            TextBox2.Enabled = True
            ComboBox2.Enabled = True
            ComboBox3.Enabled = True
            ' Defaults to the first grid size when none has been chosen yet.
            If ComboBox2.SelectedItem Is Nothing Then
                ComboBox2.SelectedIndex = 0
            End If
            ' The night fields are left to ComboBox3's handler.
            activeGrid = ComboBox2.SelectedItem.ToString()
            If frame IsNot Nothing Then
                griglia(Integer.Parse(ComboBox2.SelectedItem.ToString()(0)), Integer.Parse(ComboBox2.SelectedItem.ToString()(2)), xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("BlockConfig").InnerText)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Redraws from the BlockConfig held in xml1, so cells clicked on the previous grid are
    ''' replaced by the device's layout.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        activeGrid = ComboBox2.SelectedItem.ToString()

        If frame IsNot Nothing Then
            griglia(Integer.Parse(ComboBox2.SelectedItem.ToString()(0)), Integer.Parse(ComboBox2.SelectedItem.ToString()(2)), xml1.GetElementsByTagName("MotionDetectAlarm").Item(0).Attributes("BlockConfig").InnerText)
        End If

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged

        If ComboBox3.SelectedIndex = 0 Then

            TextBox3.Enabled = False
            TextBox4.Enabled = False
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False
        Else
            TextBox3.Enabled = True
            TextBox4.Enabled = True
            DateTimePicker1.Enabled = True
            DateTimePicker2.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Stores the grid size and block string, pads the string to one character per cell, draws a
    ''' red rectangle on a copy of the snapshot for each '1' cell and shows that copy in the picture
    ''' box.
    ''' </summary>
    Public Sub griglia(ByVal x As Integer, ByVal y As Integer, ByVal block As String)


        motionX = x
        motionY = y
        motionBlock = block

        ' Requires a loaded frame; callers check for it first.
        Dim img As Bitmap = frame.Clone()
        Dim gr As Graphics = Graphics.FromImage(img)
        Dim xx As Integer
        Dim yy As Integer

        ' Each rectangle is one cell minus 2 pixels, so a 640-pixel width with 4 columns gives
        ' 158.
        xx = frame.Width / y - 2
        yy = frame.Height / x - 2

        Dim i As Integer

        ' Missing cells are added as "0"; a string already long enough is left as it is.
        For i = motionBlock.Length To x * y - 1
            motionBlock += "0"
        Next

        For c As Integer = 0 To x - 1
            For cc As Integer = 0 To y - 1
                ' Row-major index: in a 4x3 grid, row 2 column 1 is character 2*3+1 = 7.
                If motionBlock(c * motionY + cc) = "1" Then

                    ' The left edge is floor(cc*width/y)+1, which keeps each rectangle one pixel
                    ' inside its cell.
                    gr.DrawRectangle(Pens.Red, New Rectangle(1 + Math.Floor((cc * frame.Width) / y),
                                                             1 + Math.Floor((c * frame.Height) / x),
                                                             xx,
                                                             yy))
                End If
            Next
        Next
        gr.Dispose()

        ' The previously shown image is disposed unless it is frame itself, which is still needed
        ' for later redraws.
        Dim shown As Image = PictureBox1.BackgroundImage
        PictureBox1.BackgroundImageLayout = ImageLayout.Stretch
        PictureBox1.BackgroundImage = img
        PictureBox1.Invalidate()
        If shown IsNot Nothing AndAlso shown IsNot frame Then shown.Dispose()


    End Sub

    ''' <summary>
    ''' Toggles the clicked cell and redraws the grid.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick

        Dim tX As Integer
        Dim tY As Integer
        ' Before the blocks and the snapshot have loaded, there is no grid to click.
        If motionBlock Is Nothing OrElse frame Is Nothing Then Exit Sub
        ' The image is stretched over the control, so control coordinates map directly to cells:
        ' width 300, 3 columns and a click at x=250 give 750\300 = 2.
        tX = motionY * e.X \ PictureBox1.Width
        tY = motionX * e.Y \ PictureBox1.Height

        Dim p As Integer

        ' Uses the same row-major index as griglia.
        p = tY * motionY + tX

        ' Replaces the one character at p with its opposite.
        If motionBlock(p) = "1" Then
            motionBlock = motionBlock.Remove(p, 1)
            motionBlock = motionBlock.Insert(p, "0")
        Else
            motionBlock = motionBlock.Remove(p, 1)
            motionBlock = motionBlock.Insert(p, "1")
        End If

        griglia(motionX, motionY, motionBlock)


    End Sub
End Class
