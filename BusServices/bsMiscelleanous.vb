''' <summary>Services that many forms share: the parameter file lookups among them.</summary>
Public Class bsMiscelleanous

    ''' <summary>
    ''' The value of a parameter of the company, team and location in the IbisParameters.xml that
    ''' login writes; "" when the file or the parameter is missing, with the reason in strError.
    ''' </summary>
    Public Function returnParamValue(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strParamId As String, ByVal strFile As String, ByRef strError As String) As String
        Try
            If Not IO.File.Exists(strFile) Then
                strError = "Parameter file not found"
                Return ""
            End If
            Dim dsParam As New DataSet
            dsParam.ReadXml(strFile)
            If dsParam.Tables.Count = 0 Then Return ""
            For Each dtrParam As DataRow In dsParam.Tables(0).Rows
                If dtrParam("COM_ID") = strCompId And dtrParam("LOB_ID") = strLobId And dtrParam("LOC_ID") = strLocId And dtrParam("PARAM_ID") = strParamId Then
                    Return dtrParam("PARAM_VALUE").ToString
                End If
            Next
            strError = "Parameter " & strParamId & " not found"
            Return ""
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
