Imports NETSDKDLL_DOTNET

Public Class MenuSetting
    ''' <summary>
    ''' The camera string: "-"-separated fields, 1 user, 2 password, 3 address and 8 HTTP port.
    ''' </summary>
    Public Shared _p1 As String

    <STAThread()> _
    Public Shared Sub Main(ByVal args() As String)
        _p1 = args(0)
        WeTransFunc.Init()
        WeTransFunc.nLoginHandle = NETSDKDLL.IP_NET_DVR_Login(_p1.Split("-")(3), CInt(_p1.Split("-")(8)), _p1.Split("-")(1), _p1.Split("-")(2))
        Application.Run(New MenuSetting())
    End Sub

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        WeTransFunc.netpanel = NetPanel1
        WeTransFunc.vencodePanel = VEncodePanel1
        WeTransFunc.motionpanel = MotionPanel1
    End Sub

    Private Sub MenuSetting_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MotionPanel1.init()
    End Sub
End Class
