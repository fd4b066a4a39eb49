Imports System.Reflection
Imports System.Runtime.InteropServices
Imports NETSDKDLL_DOTNET

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as a user starts it, against the stand-in camera on 127.0.0.1, and drives it.
''' </summary>
Module Running
    Public Const Camera As String = "DravaNo-admin-1234-127.0.0.1-0-0-0-0-8081"
    ' A motion config whose values differ from the camera's factory default.
    Public Const Known As String = "<MotionDetectAlarm Enable=""1"" BlockCount=""262147"" DayNightSwitch=""1"" Sensitivity=""61"" " &
        "AlarmThreshold=""62"" NightSensitivity=""63"" NightAlarmThreshold=""64"" BlockConfig=""110000000011"" " &
        "NightStartTime=""21:30:00"" NightEndTime=""24:00:00"" />"

    Private ui As Thread
    Private window As MenuSetting

    ''' <summary>
    ''' MenuSetting.Main on a thread of its own; back once the motion panel shows its config and, for the
    ''' camera string of the stand-in camera, its picture.
    ''' </summary>
    Public Function Start(Optional ByVal cameraString As String = Camera) As MenuSetting
        Dim last As motionPanel = WeTransFunc.motionpanel
        ui = New Thread(Sub() MenuSetting.Main(New String() {cameraString}))
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        WaitFor(Function() WeTransFunc.motionpanel IsNot last AndAlso Find(Of TextBox)("TextBox1").Text <> "" AndAlso
                    (cameraString <> Camera OrElse Find(Of PictureBox)("PictureBox1").BackgroundImage IsNot Nothing))
        ' As a user does, on the motion panel's tab.
        window = WeTransFunc.motionpanel.FindForm()
        OnUI(Sub() Find(Of TabControl)("TabControl1", window).SelectedIndex = 2)
        Return window
    End Function

    Public Sub Close()
        OnUI(Sub() window.Close())
        ui.Join()
    End Sub

    ''' <summary>Makes xml the camera's config, then has the motion panel load it again.</summary>
    Public Sub Load(ByVal xml As String)
        NETSDKDLL.IP_NET_DVR_SetDVRConfig(WeTransFunc.nLoginHandle, 822, 0, xml, xml.Length)
        Reload()
    End Sub

    Public Sub Reload()
        Dim picture As PictureBox = Find(Of PictureBox)("PictureBox1")
        OnUI(Sub()
                 picture.BackgroundImage = Nothing
                 WeTransFunc.motionpanel.init()
             End Sub)
        WaitFor(Function() picture.BackgroundImage IsNot Nothing)
    End Sub

    Public Function Find(Of T As Control)(ByVal name As String, Optional ByVal parent As Control = Nothing) As T
        Return CType(If(parent, WeTransFunc.motionpanel).Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>On the window's own thread, where its controls are made.</summary>
    Public Sub OnUI(ByVal action As Action)
        window.Invoke(action)
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 5) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Not condition()
            If Date.Now > until Then Return False
            Thread.Sleep(50)
        End While
        Return True
    End Function

    ''' <summary>A click on the motion picture at x, y, as the pointer gives it.</summary>
    Public Sub Click(ByVal x As Integer, ByVal y As Integer)
        Dim picture As PictureBox = Find(Of PictureBox)("PictureBox1")
        Dim onMouseClick As MethodInfo = GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        OnUI(Sub() onMouseClick.Invoke(picture, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)}))
    End Sub

    ''' <summary>
    ''' The blocks drawn in red on the motion picture for a grid of rows x columns, row by row, "1" where
    ''' the top edge of the block's rectangle is red.
    ''' </summary>
    Public Function Blocks(ByVal rows As Integer, ByVal columns As Integer) As String
        Dim drawn As String = ""
        OnUI(Sub()
                 Dim img As Bitmap = Find(Of PictureBox)("PictureBox1").BackgroundImage
                 For r As Integer = 0 To rows - 1
                     For c As Integer = 0 To columns - 1
                         Dim pixel As Color = img.GetPixel(1 + c * img.Width \ columns + img.Width \ columns \ 2, 1 + r * img.Height \ rows)
                         drawn &= If(pixel.R = 255 AndAlso pixel.G = 0, "1", "0")
                     Next
                 Next
             End Sub)
        Return drawn
    End Function

    ''' <summary>
    ''' The text of the message box that shows within the wait, closed again; Nothing where none shows.
    ''' The wait ends early once busy, where given, has ended without one.
    ''' </summary>
    Public Function Dialog(Optional ByVal busy As Thread = Nothing) As String
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    Return box IsNot Nothing OrElse (busy IsNot Nothing AndAlso Not busy.IsAlive)
                End Function, 3)
        If box Is Nothing Then Return Nothing
        Dim text As String = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
        box.Invoke(New Action(AddressOf box.Close))
        WaitFor(Function() Not Application.OpenForms.Cast(Of Form)().Contains(box))
        Return text
    End Function

    ''' <summary>
    ''' A camera reply handed to WeTransFunc.OnauxEventCallBack as the SDK does, from a thread of its own,
    ''' the text as a pointer to an ANSI string; gives the text of the message box it shows, if any.
    ''' </summary>
    Public Function Reply(ByVal code As Integer, Optional ByVal text As String = Nothing) As String
        Dim p As IntPtr = Marshal.StringToHGlobalAnsi(text)
        Dim sdk As New Thread(Sub() WeTransFunc.OnauxEventCallBack(WeTransFunc.nLoginHandle, code, p, IntPtr.Zero))
        sdk.Start()
        Dim shown As String = Dialog(sdk)
        sdk.Join()
        Marshal.FreeHGlobal(p)
        Return shown
    End Function
End Module
