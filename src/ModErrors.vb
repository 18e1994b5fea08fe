''' <summary>Reports an error caught by an On Error handler (Err) to the user.</summary>
Module ModErrors

    Public Sub ShowErrors(ByVal objErr As ErrObject)
        MsgBox("Error " & objErr.Number & " : " & objErr.Description, MsgBoxStyle.Critical, "Error")
    End Sub

End Module
