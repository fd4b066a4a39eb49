Imports System.Xml
Imports MessageBoxDemo.xDialogs

Public Class netPanel

    Public Sub drawNetParam1(ByVal p1 As String)
        drawParam(ListBox1, p1)
    End Sub

    Public Sub drawNetParam2(ByVal p1 As String)
        drawParam(ListBox2, p1)
    End Sub

    Public Sub getRisp(ByVal p1 As Integer)
        showRisp(p1)
    End Sub

    Private Delegate Sub drawparamList(ByVal list As ListBox, ByVal p As String)

    ''' <summary>
    ''' Lists every attribute of the reply, name and value, on the UI thread. vEncodePanel uses it too.
    ''' </summary>
    Friend Shared Sub drawParam(ByVal list As ListBox, ByVal p1 As String)
        If list.InvokeRequired Then
            Dim d As New drawparamList(AddressOf drawParam)
            list.Invoke(d, New Object() {list, p1})
        Else
            Dim xml1 As New XmlDocument
            xml1.LoadXml(p1)
            list.Items.Clear()
            For Each attribute As XmlAttribute In xml1.SelectNodes("//@*")
                list.Items.Add(attribute.Name & " = " & attribute.Value)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Tells the user 1: saved, 2: not saved. vEncodePanel uses it too.
    ''' </summary>
    Friend Shared Sub showRisp(ByVal p1 As Integer)
        If p1 = 1 Then
            MsgBox.Show("Parametri salvati", "Dalvidor IP Cam", MsgBox.Buttons.OK, MsgBox.MsgIcon.Info, MsgBox.AnimateStyle.FadeIn)
        Else
            MsgBox.Show("Parametri non salvati, riprovare", "Dalvidor IP Cam", MsgBox.Buttons.OK, MsgBox.MsgIcon.Error, MsgBox.AnimateStyle.FadeIn)
        End If
    End Sub
End Class
