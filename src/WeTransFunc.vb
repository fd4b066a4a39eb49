' Wraps the native network SDK and the player library: a shared constructor starts both, registers
' status and auxiliary-response callbacks, and hooks application exit to release them. Auxiliary
' responses are dispatched by state code to the network, motion and video-encode panels held in
' shared fields, or, while flagconf is set, captured into RespArray as a user-handle/text pair.
' Live video frames from the real-data callback go to player port 1 or 2 by comparing their handle
' with nRealDataHandle and nRealDataHandleS. All state is shared, so every caller and callback
' sees the same panels, flags and handles.
Imports System.Runtime.InteropServices
Imports NETSDKDLL_DOTNET

Public Class WeTransFunc
    Public Shared netpanel As netPanel
    Public Shared motionpanel As motionPanel
    Public Shared vencodePanel As vEncodePanel

    ''' <summary>
    ''' Delegates are held in shared fields so they stay reachable for the garbage collector while
    ''' native code holds pointers to them.
    ''' </summary>
    Public Shared fstatuscallback As StatusEventCallBack
    Public Shared fRealDataCallback As fRealDataCallBack
    Public Shared fauxcallback As AUXResponseCallBack
    Public Shared Event statusEvent(ByVal nPort As Integer, ByVal code As Integer, ByVal resp As IntPtr)
    ''' <summary>
    ''' Raises statusEvent with the list's first three items taken in order as port, code and
    ''' response pointer, so the list must hold at least three items.
    ''' </summary>
    Private Shared Sub statusTh(ByVal p As ArrayList)
        RaiseEvent statusEvent(p.Item(0), p.Item(1), p.Item(2))
    End Sub

    Public Shared flagLogin As Boolean = False
    Public Shared nLoginHandle As Integer = 0
    ''' <summary>
    ''' -1 means no stream; OnRealDataCallBack compares this with each frame's handle, so a valid
    ''' handle must be stored here before frames reach player port 1. nRealDataHandleS feeds port 2
    ''' the same way.
    ''' </summary>
    Public Shared nRealDataHandle As Integer = -1
    Public Shared nRealDataHandleS As Integer = -1
    ''' <summary>
    ''' While True, the next response with code 600, 1031 or 501 is stored in RespArray instead of
    ''' drawn on a panel, and code 620 is swallowed; handling any of these, or 203, 223 or 521, sets
    ''' it back to False.
    ''' </summary>
    Public Shared flagconf As Boolean = False

    Private Shared tempAbility As Dictionary(Of String, String)
    Private Shared RespArray As ArrayList

    ' ********************************** CALLBACK ********************************** '
    Public Shared Function OnauxEventCallBack(ByVal lUser As Integer, ByVal nStateCode As Integer, ByVal pResponse As IntPtr, ByVal pUser As IntPtr) As Integer
        ' Any exception from a panel call is caught and dropped, so none propagates back into the
        ' native caller.
        Try
            ' Only codes with a zero top byte are dispatched: 600 And &HFF000000 is 0, so it
            ' reaches the Select, while a code with any bit set in its top byte skips every case.
            If (nStateCode And &HFF000000) = 0 Then
                Select Case nStateCode
                    Case 223  '-----> OK COMMAND Send
                        flagconf = False 'nel caso serva mettere il flag send=false
                    Case 305  '-----> NetParam
                        netpanel.drawNetParam1(Marshal.PtrToStringAnsi(pResponse))
                    Case 325  '------> OK RS485 config
                        netpanel.getRisp(1)
                    Case 620  '------> ERR RS485 config
                        If flagconf Then
                            flagconf = False
                        Else
                            netpanel.getRisp(2)
                        End If
                    Case 600 '-----> CodecParam
                        ' Captured as a two-item list, user handle then response text; each
                        ' capture replaces RespArray rather than appending to it.
                        Dim tempResArray As New ArrayList
                        tempResArray.Add(lUser)
                        tempResArray.Add(Marshal.PtrToStringAnsi(pResponse))
                        If flagconf Then
                            RespArray = tempResArray
                            flagconf = False
                        Else
                            netpanel.drawNetParam2(Marshal.PtrToStringAnsi(pResponse))
                        End If
                    Case 1031  '------> H264 specific ability
                        Dim tempResArray As New ArrayList
                        tempResArray.Add(lUser)
                        tempResArray.Add(Marshal.PtrToStringAnsi(pResponse))
                        If flagconf Then
                            RespArray = tempResArray
                            flagconf = False
                        ElseIf Not vencodePanel Is Nothing Then
                            vencodePanel.setAbility(Marshal.PtrToStringAnsi(pResponse))
                        End If
                    Case 203  '------> Risp info
                        Dim tempResArray As New ArrayList
                        tempResArray.Add(lUser)
                        tempResArray.Add(Marshal.PtrToStringAnsi(pResponse))
                        ' Unlike the other captured codes, this one is stored whether or not
                        ' flagconf was set.
                        RespArray = tempResArray
                        flagconf = False
                    Case 501  '------> RTSP risp
                        Dim tempResArray As New ArrayList
                        tempResArray.Add(lUser)
                        tempResArray.Add(Marshal.PtrToStringAnsi(pResponse))
                        If flagconf Then
                            RespArray = tempResArray
                            flagconf = False
                        ElseIf Not vencodePanel Is Nothing Then
                            vencodePanel.drawVencodeParam(Marshal.PtrToStringAnsi(pResponse))
                        End If
                    Case 521 '-----> OK Risoluzione solo audio/video
                        flagconf = False
                    Case 523  '--------> OK Risoluzione
                        If Not vencodePanel Is Nothing Then
                            vencodePanel.getRisp(1)
                        End If
                    Case 524  '-----> SEND ERROR:: Risoluzione
                        If Not vencodePanel Is Nothing Then
                            vencodePanel.getRisp(2)
                        End If
                    Case 802  '------> Motion Params
                        motionpanel.drawMotionParam(Marshal.PtrToStringAnsi(pResponse))
                    Case 822 '-----> Motion Param Risp
                        motionpanel.getRisp(True)
                End Select
            End If

        Catch ex As Exception

        End Try
    End Function

    Public Shared Function OnStatusEventCallBack(ByVal lUser As Integer, ByVal nStateCode As Integer, ByVal pResponse As IntPtr, ByVal pUser As IntPtr) As Integer
        Try
            ' State code 4 is the only one acted on; flagLogin is set here but never cleared.
            If nStateCode = 4 Then
                flagLogin = True
            End If
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function OnRealDataCallBack(ByVal lRealHandle As Integer, _
            ByVal dwDataType As Integer, ByVal pBuffer As IntPtr, _
            ByVal dwBufSize As Integer, ByRef pExtData As FRAME_EXTDATA) As Integer
        Try
            ' Only data type 0 reaches the player, passing the key-frame flag from the extra frame
            ' data.
            If dwDataType = 0 Then
                Try
                    ' A frame whose handle matches neither stored handle is dropped.
                    If nRealDataHandle = lRealHandle Then
                        PLAYERDLL.IP_TPS_InputVideoData(1, pBuffer, dwBufSize, pExtData.bIsKey, 0)
                    ElseIf nRealDataHandleS = lRealHandle Then
                        PLAYERDLL.IP_TPS_InputVideoData(2, pBuffer, dwBufSize, pExtData.bIsKey, 0)
                    End If
                Catch ex As Exception
                End Try
            ElseIf dwDataType = 2 Then
            End If
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Has no body; calling it only forces the shared constructor to run if it has not run yet.
    ''' </summary>
    Public Shared Sub Init()

    End Sub

    Public Shared Sub ReleaseMemDll()
        ' The player is released before the SDK cleanup.
        PLAYERDLL.IP_TPS_ReleaseAll()
        NETSDKDLL.IP_NET_DVR_Cleanup()
    End Sub
    Public Shared Sub initPlayer()
        PLAYERDLL.IP_TPS_Init()
    End Sub
    ''' <summary>
    ''' Runs once, before the first use of any shared member. The SDK is initialized before its
    ''' callbacks are registered, and a failure at any step is caught, leaving the later steps
    ''' undone.
    ''' </summary>
    Shared Sub New()
        AddHandler Application.ApplicationExit, AddressOf ReleaseMemDll
        Try
            NETSDKDLL.IP_NET_DVR_Init()
            PLAYERDLL.IP_TPS_Init()

            fstatuscallback = New StatusEventCallBack(AddressOf OnStatusEventCallBack)
            NETSDKDLL.IP_NET_DVR_SetStatusEventCallBack(fstatuscallback, 1)

            ' Created here but not registered in this constructor; the shared field keeps it alive
            ' until it is.
            fRealDataCallback = New fRealDataCallBack(AddressOf OnRealDataCallBack)

            fauxcallback = New AUXResponseCallBack(AddressOf OnauxEventCallBack)
            NETSDKDLL.IP_NET_DVR_SetAUXResponseCallBack(fauxcallback, 1)

        Catch ex As Exception

        End Try
    End Sub

End Class
