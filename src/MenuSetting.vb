Imports NETSDKDLL_DOTNET

Public Class MenuSetting
    ''' <summary>
    ''' The camera string: "-"-separated fields, 1 user, 2 password, 3 address and 8 HTTP port.
    ''' </summary>
    Public Shared cameraString As String

    <STAThread()> _
    Public Shared Sub Main(ByVal args() As String)
        cameraString = args(0)
        WeTransFunc.Init()
        WeTransFunc.nLoginHandle = NETSDKDLL.IP_NET_DVR_Login(cameraString.Split("-")(3), CInt(cameraString.Split("-")(8)), cameraString.Split("-")(1), cameraString.Split("-")(2))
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
