''' <summary>
''' Shows the camera's encoding ability and video-encode replies in two lists, and reports save
''' results, through netPanel's shared helpers.
''' </summary>
Public Class vEncodePanel

    Public Sub setAbility(ByVal p1 As String)
        netPanel.drawParam(ListBox1, p1)
    End Sub

    Public Sub drawVencodeParam(ByVal p1 As String)
        netPanel.drawParam(ListBox2, p1)
    End Sub

    Public Sub getRisp(ByVal p1 As Integer)
        netPanel.showRisp(p1)
    End Sub
End Class
