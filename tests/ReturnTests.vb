Imports System.Reflection
Imports CALDEMEX

''' <summary>Purchase returns, issue to scrap / location / received, non-saleable STN and GRN, division transfer, the tax dialog (issue 17).</summary>
<Collection("UI")>
Public Class ReturnTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataRowCollection
        Return BusServices.Db.GetDataSet("T", strSql, objValues).Tables(0).Rows
    End Function

    <Fact>
    Public Sub TaxDialogShowsTheElementsOfADocumentAndTheirTotal()
        Ui.Login()
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, DOC_AMT) VALUES ('HDOF/DBNT/T1', 'C01', 'HDOF', 'L01', 'DBNT', 901, 112)")
        BusServices.Db.Execute("INSERT INTO SndDocElement (DOC_ID, EL_ID, EL_DESC, EL_POS, EL_PC, EL_VAL, EFFECT, NET_VAL) VALUES " & _
            "('HDOF/DBNT/T1', '01', 'GROSS VALUE', '1', 0, 110, 'A', 110), ('HDOF/DBNT/T1', '03', 'TRADE DISCOUNT', '2', 10, 10, 'L', 100), " & _
            "('HDOF/DBNT/T1', '06', 'GST', '3', 12, 12, 'A', 112), ('HDOF/DBNT/T1', '20', 'NET VALUE', '5', 0, 112, '', 112)")
        Dim frm As New FrmTax
        frm.Doc_Id = "HDOF/DBNT/T1"
        frm.blnCn = False
        frm.Show()
        Ui.Pump()
        Dim dt As DataTable = CType(frm.dgTax.DataSource, DataSet).Tables("Tax")
        Assert.Equal(4, dt.Rows.Count)
        Assert.Equal("GST", dt.Rows(2)("ele_name"))
        Assert.Equal("Total", dt.Rows(3)("ele_name"))
        Assert.Equal(112.0, CDbl(dt.Rows(3)("ele_value")))
        frm.cmdOk.PerformClick()
        Ui.Pump()
        Assert.True(frm.IsDisposed)
    End Sub

End Class
