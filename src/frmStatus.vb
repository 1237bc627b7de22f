Public Class frmStatus

    ''' <summary>
    ''' Shows the progress window with the given message; callers then advance prbStatus.
    ''' </summary>
    Public Overloads Sub Show(ByVal message As String)
        lblStatus.Text = message
        MyBase.Show()
        Me.Refresh()
    End Sub

End Class
