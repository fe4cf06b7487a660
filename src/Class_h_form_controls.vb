''' <summary>
''' Looks up a control by its Name anywhere in a form's control tree, including nested containers,
''' and returns the first match or Nothing when none is found.
''' </summary>
Public Class Class_h_form_controls
    '//////////////////////////////// control_get_by_name   //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function control_get_by_name(ByVal xform As Form, ByVal xname As String) As Control
        Dim xfound() As Control = xform.Controls.Find(xname, True)
        If xfound.Length > 0 Then
            control_get_by_name = xfound(0)
        Else
            control_get_by_name = Nothing
        End If
    End Function
End Class
