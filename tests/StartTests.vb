Imports System.Net
Imports NETSDKDLL_DOTNET

''' <summary>
''' Runs the whole program from its camera string: login, the three tabbed panels, motion loading,
''' live video to the player and release at exit, and then a start whose snapshot port serves
''' nothing.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartLogsInShowsThePanelsLoadsMotionAndReleasesAtExit()
        WeTransFunc.flagLogin = False
        Dim window As MenuSetting = Start()
        Try
            Assert.True(WaitFor(Function() WeTransFunc.flagLogin))
            Dim tabs As TabControl = Find(Of TabControl)("TabControl1", window)
            ' Each tab page holds one of the three panels as its first control, in this order.
            Assert.Equal(New Control() {WeTransFunc.netpanel, WeTransFunc.vencodePanel, WeTransFunc.motionpanel},
                         tabs.TabPages.Cast(Of TabPage)().Select(Function(page) page.Controls(0)))
            Assert.NotEqual("", Find(Of TextBox)("TextBox1").Text)
            Assert.NotNull(Find(Of PictureBox)("PictureBox1").BackgroundImage)
            ' A type-0 frame on the live handle must reach the player's counters.
            WeTransFunc.nRealDataHandle = 7
            WeTransFunc.OnRealDataCallBack(7, 0, IntPtr.Zero, 100, New FRAME_EXTDATA())
            Assert.NotEmpty(PLAYERDLL.Frames)
        Finally
            Close()
        End Try
        ' At exit the player is released and the SDK cleaned up: no more snapshot page.
        Assert.Empty(PLAYERDLL.Frames)
        Dim snapshot As WebRequest = WebRequest.Create("http://127.0.0.1:8081/cgi-bin/snapshot.cgi?loginuse=admin&loginpas=1234")
        ' A short timeout keeps the expected failure quick now that Cleanup has closed the
        ' snapshot page.
        snapshot.Timeout = 500
        Assert.ThrowsAny(Of WebException)(Function() snapshot.GetResponse())
    End Sub

    <Fact>
    Public Sub WithoutTheSnapshotAClickOnThePictureDoesNothingAndSalvaKeepsTheBlocks()
        ' The camera serves its snapshot page at 8081 alone; the camera string names 8082.
        WeTransFunc.Init()
        Dim handle As Integer = NETSDKDLL.IP_NET_DVR_Login("127.0.0.1", 8081, "admin", "1234")
        NETSDKDLL.IP_NET_DVR_SetDVRConfig(handle, 822, 0, Known, Known.Length)
        Start(Camera.Replace("8081", "8082"))
        Try
            Click(10, 10)
            OnUI(Sub() Find(Of Button)("Button4").PerformClick())
            Assert.Equal("Parametri salvati", Dialog())
            Assert.Null(Find(Of PictureBox)("PictureBox1").BackgroundImage)
        Finally
            Close()
        End Try
        ' A fresh start with the proper port reads back the saved blocks, showing the save without
        ' a picture left them as they were.
        Start()
        Try
            Assert.Equal("110000000011", Blocks(4, 3))
        Finally
            Close()
        End Try
    End Sub
End Class
