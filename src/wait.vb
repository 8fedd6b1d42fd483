''' <summary>
''' Switches the wait cursor on and off.
''' </summary>
Public Class wait
    Public Shared Sub showwaitcursor(ByVal show As Boolean)
        If show Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub
End Class
