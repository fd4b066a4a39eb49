' Stand-in for the camera maker's SDK (NETSDKDLL_DOTNET), a .NET wrapper over Windows DLLs that
' can't be had here, and for the camera behind it, a device: plain, but doing the work. Login gives
' a handle, reports status 4 and serves the camera's snapshot page; config 802 answers with the
' camera's motion-detection config, 822 makes the xml sent the new one. PLAYERDLL stands for the
' video player, a renderer: it only counts the frames and bytes that each channel is given.
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Threading

Namespace NETSDKDLL_DOTNET

    Public Delegate Function StatusEventCallBack(ByVal lUser As Integer, ByVal nStateCode As Integer, ByVal pResponse As IntPtr, ByVal pUser As IntPtr) As Integer
    Public Delegate Function AUXResponseCallBack(ByVal lUser As Integer, ByVal nStateCode As Integer, ByVal pResponse As IntPtr, ByVal pUser As IntPtr) As Integer
    Public Delegate Function fRealDataCallBack(ByVal lRealHandle As Integer, ByVal dwDataType As Integer, ByVal pBuffer As IntPtr, ByVal dwBufSize As Integer, ByRef pExtData As FRAME_EXTDATA) As Integer

    Public Structure FRAME_EXTDATA
        Public bIsKey As Integer
    End Structure

    Public Class NETSDKDLL
        ' The camera's factory default, kept in memory until a config is sent.
        Private Shared motionConfig As String = "<MotionDetectAlarm Enable=""1"" BlockCount=""262147"" DayNightSwitch=""1"" " &
            "Sensitivity=""50"" AlarmThreshold=""50"" NightSensitivity=""40"" NightAlarmThreshold=""40"" " &
            "BlockConfig=""111111111111"" NightStartTime=""20:00:00"" NightEndTime=""24:00:00"" />"
        Private Shared statusCallBack As StatusEventCallBack
        Private Shared statusUser As Integer
        Private Shared auxCallBack As AUXResponseCallBack
        Private Shared auxUser As Integer
        ' Each handle that login gave, with the user and password it was given.
        Private Shared logins As New Dictionary(Of Integer, String)
        Private Shared lastHandle As Integer = 0
        Private Shared page As HttpListener

        Public Shared Function IP_NET_DVR_Init() As Integer
            Return 0
        End Function

        Public Shared Function IP_NET_DVR_Cleanup() As Integer
            logins.Clear()
            If page IsNot Nothing Then
                page.Close()
                page = Nothing
            End If
            Return 0
        End Function

        Public Shared Function IP_NET_DVR_SetStatusEventCallBack(ByVal callBack As StatusEventCallBack, ByVal pUser As Integer) As Integer
            statusCallBack = callBack
            statusUser = pUser
            Return 0
        End Function

        Public Shared Function IP_NET_DVR_SetAUXResponseCallBack(ByVal callBack As AUXResponseCallBack, ByVal pUser As Integer) As Integer
            auxCallBack = callBack
            auxUser = pUser
            Return 0
        End Function

        Public Shared Function IP_NET_DVR_Login(ByVal address As String, ByVal port As Integer, ByVal user As String, ByVal password As String) As Integer
            lastHandle += 1
            Dim handle As Integer = lastHandle
            logins.Add(handle, user & ":" & password)
            If page Is Nothing Then
                page = New HttpListener()
                page.Prefixes.Add("http://" & address & ":" & port & "/cgi-bin/snapshot.cgi/")
                page.Start()
                Dim serve As New Thread(AddressOf servePage)
                serve.IsBackground = True
                serve.Start(page)
            End If
            Dim report As New Thread(Sub() statusCallBack(handle, 4, IntPtr.Zero, New IntPtr(statusUser)))
            report.Start()
            Return handle
        End Function

        Public Shared Function IP_NET_DVR_GetDVRConfig(ByVal lUserID As Integer, ByVal dwCommand As Integer, ByVal lChannel As Integer,
                                                       ByVal lpOutBuffer As IntPtr, ByVal dwOutBufferSize As Integer, ByVal lpBytesReturned As Integer) As Integer
            If Not logins.ContainsKey(lUserID) OrElse dwCommand <> 802 Then Return -1
            answer(lUserID, 802, motionConfig)
            Return 0
        End Function

        Public Shared Function IP_NET_DVR_SetDVRConfig(ByVal lUserID As Integer, ByVal dwCommand As Integer, ByVal lChannel As Integer,
                                                       ByVal lpInBuffer As String, ByVal dwInBufferSize As Integer) As Integer
            If Not logins.ContainsKey(lUserID) OrElse dwCommand <> 822 Then Return -1
            motionConfig = lpInBuffer.Substring(0, dwInBufferSize)
            answer(lUserID, 822, Nothing)
            Return 0
        End Function

        ' Answers through the AUX callback from a thread of its own, as the SDK's network thread does.
        Private Shared Sub answer(ByVal handle As Integer, ByVal code As Integer, ByVal text As String)
            Dim reply As New Thread(Sub()
                                        Dim p As IntPtr = Marshal.StringToHGlobalAnsi(text)
                                        Try
                                            auxCallBack(handle, code, p, New IntPtr(auxUser))
                                        Finally
                                            Marshal.FreeHGlobal(p)
                                        End Try
                                    End Sub)
            reply.Start()
        End Sub

        ' The snapshot page: a blank picture, for the user and password of a login.
        Private Shared Sub servePage(ByVal listener As Object)
            Dim picture As New MemoryStream()
            Using blank As New Bitmap(640, 480)
                Graphics.FromImage(blank).Clear(Color.Gray)
                blank.Save(picture, Imaging.ImageFormat.Jpeg)
            End Using
            Try
                While True
                    Dim context As HttpListenerContext = CType(listener, HttpListener).GetContext()
                    Dim query = context.Request.QueryString
                    If logins.ContainsValue(query("loginuse") & ":" & query("loginpas")) Then
                        context.Response.ContentType = "image/jpeg"
                        context.Response.OutputStream.Write(picture.ToArray(), 0, CInt(picture.Length))
                    Else
                        context.Response.StatusCode = 401
                    End If
                    context.Response.Close()
                End While
            Catch ex As Exception
                ' The page was stopped by Cleanup.
            End Try
        End Sub
    End Class

    Public Class PLAYERDLL
        Public Shared ReadOnly Frames As New Dictionary(Of Integer, Integer)
        Public Shared ReadOnly Bytes As New Dictionary(Of Integer, Integer)

        Public Shared Function IP_TPS_Init() As Integer
            Return 0
        End Function

        Public Shared Function IP_TPS_ReleaseAll() As Integer
            Frames.Clear()
            Bytes.Clear()
            Return 0
        End Function

        Public Shared Function IP_TPS_InputVideoData(ByVal nPort As Integer, ByVal pBuf As IntPtr, ByVal nSize As Integer, ByVal isKey As Integer, ByVal timestamp As Integer) As Integer
            If Not Frames.ContainsKey(nPort) Then
                Frames(nPort) = 0
                Bytes(nPort) = 0
            End If
            Frames(nPort) += 1
            Bytes(nPort) += nSize
            Return 0
        End Function
    End Class

End Namespace
