Imports NETSDKDLL_DOTNET

''' <summary>
''' Drives WeTransFunc's callbacks directly as the SDK would. Reply hands a code and xml to the aux
''' callback from a thread of its own, and the tests check which panel list each reply fills, which
''' codes bring which message, how flagconf swallows one reply, how status codes set flagLogin, and
''' how live video reaches the player's channels. Each test runs against a window that is opened in
''' the constructor and closed in Dispose.
''' </summary>
Public Class WeTransFuncTests
    Implements IDisposable

    Public Sub New()
        Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    ''' <summary>
    ''' The list's items as drawParam writes them, "name = value".
    ''' </summary>
    Private Function Listed(ByVal panel As Control, ByVal list As String) As String()
        Return Find(Of ListBox)(list, panel).Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub RepliesReachTheirPanels()
        Reply(305, "<NetParam IPAddress=""127.0.0.1"" HttpPort=""8081"" />")
        Assert.Equal({"IPAddress = 127.0.0.1", "HttpPort = 8081"}, Listed(WeTransFunc.netpanel, "ListBox1"))
        Reply(600, "<CodecParam AudioCodec=""G711"" />")
        Assert.Equal({"AudioCodec = G711"}, Listed(WeTransFunc.netpanel, "ListBox2"))
        Reply(1031, "<H264Ability MaxWidth=""1280"" />")
        Assert.Equal({"MaxWidth = 1280"}, Listed(WeTransFunc.vencodePanel, "ListBox1"))
        Reply(501, "<VideoEncode BitRate=""2048"" />")
        Assert.Equal({"BitRate = 2048"}, Listed(WeTransFunc.vencodePanel, "ListBox2"))
        ' Codes 325 and 523 report a save and 620 and 524 a failure; each Reply closes its box
        ' before the next one shows.
        Assert.Equal({"Parametri salvati", "Parametri non salvati, riprovare", "Parametri salvati", "Parametri non salvati, riprovare"},
                     {325, 620, 523, 524}.Select(Function(code) Reply(code)))
    End Sub

    <Fact>
    Public Sub WhileFlagconfIsSetTheNextReplyReachesNoPanel()
        For Each kept In {New With {.code = 600, .panel = CType(WeTransFunc.netpanel, Control), .list = "ListBox2"},
                          New With {.code = 1031, .panel = CType(WeTransFunc.vencodePanel, Control), .list = "ListBox1"},
                          New With {.code = 501, .panel = CType(WeTransFunc.vencodePanel, Control), .list = "ListBox2"}}
            ' flagconf set before each reply makes that reply leave its list empty and clears the
            ' flag, so exactly one reply is held back.
            WeTransFunc.flagconf = True
            Reply(kept.code, "<Param Value=""1"" />")
            Assert.Empty(Listed(kept.panel, kept.list))
            Assert.False(WeTransFunc.flagconf)
        Next
        WeTransFunc.flagconf = True
        ' With the flag set, 620 shows no box: Dialog stops waiting once the reply's thread ends
        ' without one.
        Assert.Null(Reply(620))
        Assert.False(WeTransFunc.flagconf)
        ' A code with its top byte set reaches nothing.
        Reply(&H1000000 Or 305, "<NetParam IPAddress=""127.0.0.1"" />")
        Assert.Empty(Listed(WeTransFunc.netpanel, "ListBox1"))
    End Sub

    <Fact>
    Public Sub Status4SetsFlagLogin()
        WeTransFunc.flagLogin = False
        ' Status 3 leaves flagLogin false, and 4 sets it.
        WeTransFunc.OnStatusEventCallBack(1, 3, IntPtr.Zero, IntPtr.Zero)
        Assert.False(WeTransFunc.flagLogin)
        WeTransFunc.OnStatusEventCallBack(1, 4, IntPtr.Zero, IntPtr.Zero)
        Assert.True(WeTransFunc.flagLogin)
    End Sub

    <Fact>
    Public Sub LiveVideoOfType0GoesToThePlayerChannelOfItsStream()
        ' The counters are cleared first, so only this test's frames are counted.
        PLAYERDLL.IP_TPS_ReleaseAll()
        WeTransFunc.nRealDataHandle = 11
        WeTransFunc.nRealDataHandleS = 12
        WeTransFunc.OnRealDataCallBack(11, 0, IntPtr.Zero, 1000, New FRAME_EXTDATA())
        WeTransFunc.OnRealDataCallBack(12, 0, IntPtr.Zero, 200, New FRAME_EXTDATA())
        WeTransFunc.OnRealDataCallBack(11, 2, IntPtr.Zero, 50, New FRAME_EXTDATA())
        WeTransFunc.OnRealDataCallBack(13, 0, IntPtr.Zero, 50, New FRAME_EXTDATA())
        Assert.Equal({1, 1}, {PLAYERDLL.Frames(1), PLAYERDLL.Frames(2)})
        Assert.Equal({1000, 200}, {PLAYERDLL.Bytes(1), PLAYERDLL.Bytes(2)})
        ' Handle 11 goes to channel 1 and 12 to channel 2, one frame each, with 1000 and 200
        ' bytes; type 2 on 11 and type 0 on the unknown 13 count nothing, so only two channels
        ' exist.
        Assert.Equal(2, PLAYERDLL.Frames.Count)
    End Sub
End Class
