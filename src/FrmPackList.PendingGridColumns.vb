Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form

#Region "Function"

    Private Sub SetFlxPendOrdColAlignment(ByVal Grd)

        With Grd

            ' Grd is untyped, so every Set_ call here binds late and resolves on the live grid at
            ' run time; an object without these members fails only when the call runs. Text
            ' columns get alignment code 1 and numeric, batch and date columns get code 7.
            .Set_ColAlignment(EnumFlxPkl.ProdID, 1)

            .Set_ColAlignment(EnumFlxPkl.ProdName, 1)

            .Set_ColAlignment(EnumFlxPkl.ProdCODE, 1)

            .Set_ColAlignment(EnumFlxPkl.BatchID, 7)

            .Set_ColAlignment(EnumFlxPkl.DiscPerc, 7)

            .Set_ColAlignment(EnumFlxPkl.exp_date, 7)

            .Set_ColAlignment(EnumFlxPkl.FreeQty, 7)

            .Set_ColAlignment(EnumFlxPkl.LOB_ID, 7)

            .Set_ColAlignment(EnumFlxPkl.Qty, 7)

            .Set_ColAlignment(EnumFlxPkl.Rate, 7)

            .Set_ColAlignment(EnumFlxPkl.SeqID, 7)

            .Set_ColAlignment(EnumFlxPkl.Shippers, 7)

        End With

    End Sub

    ''' <summary>
    ''' Widths are in the grid's own units; columns that receive no width here keep the grid's
    ''' default.
    ''' </summary>
    Private Sub SetFlxPendOrdColWidth(ByVal Grd)

        With Grd

            .Set_ColWidth(EnumFlxPkl.FirstCol, 350)

            ' ProdID, LOB_ID and SeqID get zero width, so their values stay in the grid for code
            ' to read but take no screen space.
            .Set_ColWidth(EnumFlxPkl.ProdID, 0)

            .Set_ColWidth(EnumFlxPkl.ProdCODE, 1200)

            .Set_ColWidth(EnumFlxPkl.ProdName, 4500)

            .Set_ColWidth(EnumFlxPkl.BatchID, 1600)

            .Set_ColWidth(EnumFlxPkl.DiscPerc, 800)

            .Set_ColWidth(EnumFlxPkl.exp_date, 1600)

            .Set_ColWidth(EnumFlxPkl.FreeQty, 1000)

            .Set_ColWidth(EnumFlxPkl.LOB_ID, 0)

            .Set_ColWidth(EnumFlxPkl.Qty, 1000)

            .Set_ColWidth(EnumFlxPkl.Rate, 800)

            .Set_ColWidth(EnumFlxPkl.SeqID, 0)

            .Set_ColWidth(EnumFlxPkl.Shippers, 1400)

        End With

    End Sub

    Private Sub SetFlxPendOrdColLabels(ByVal Grd)

        ' Row 0 is the header row; the hidden ProdID, LOB_ID and SeqID columns get no caption,
        ' matching their zero width.
        With Grd

            .Set_TextMatrix(0, EnumFlxPkl.ProdCODE, "Product Code")

            .Set_TextMatrix(0, EnumFlxPkl.ProdName, "Product Name")

            .Set_TextMatrix(0, EnumFlxPkl.BatchID, "Batch No")

            ' The DiscPerc column is captioned "Disc Price" exactly as written.
            .Set_TextMatrix(0, EnumFlxPkl.DiscPerc, "Disc Price")

            .Set_TextMatrix(0, EnumFlxPkl.exp_date, "Exp Date")

            .Set_TextMatrix(0, EnumFlxPkl.FreeQty, "Free Qty")

            .Set_TextMatrix(0, EnumFlxPkl.Qty, "Qty")

            .Set_TextMatrix(0, EnumFlxPkl.Rate, "Rate")

            .Set_TextMatrix(0, EnumFlxPkl.Shippers, "No of Shippers")

        End With

    End Sub

    ''' <summary>
    ''' Each call sets one column, and a later call on the same column replaces the earlier value,
    ''' so the final alignment is the last one written.
    ''' </summary>
    Private Sub SetFlxOrdColAlignment(ByVal Grd)

        With Grd
            .Set_ColAlignment(EnumFlxOrd.ProdID, 1)
            .Set_ColAlignment(EnumFlxOrd.ProdName, 1)
            .Set_ColAlignment(EnumFlxOrd.ProdCODE, 1)
            .Set_ColAlignment(EnumFlxOrd.UOM, 1)
            .Set_ColAlignment(EnumFlxOrd.OrdQty, 7)
            .Set_ColAlignment(EnumFlxOrd.OrdRefQty, 7)
            .Set_ColAlignment(EnumFlxOrd.FreeQty, 7)
            .Set_ColAlignment(EnumFlxOrd.BatchID, 7)
            .Set_ColAlignment(EnumFlxOrd.ExpDateNew, 7)
            .Set_ColAlignment(EnumFlxOrd.Rate, 7)
            .Set_ColAlignment(EnumFlxOrd.MRP, 7)
            .Set_ColAlignment(EnumFlxOrd.nrp, 7)
            .Set_ColAlignment(EnumFlxOrd.AvlQty, 7)
            .Set_ColAlignment(EnumFlxOrd.AlocQty, 7)
            .Set_ColAlignment(EnumFlxOrd.TotAlocQty, 7)
            .Set_ColAlignment(EnumFlxOrd.DelDate, 7)

            ' This block repeats most columns with the same codes, which leaves them unchanged; it
            ' also covers ExpDate and Rate1, which the block above does not. ProdCODE, OrdRefQty
            ' and ExpDateNew are set only in the block above.
            .Set_ColAlignment(EnumFlxOrd.ProdID, 1)
            .Set_ColAlignment(EnumFlxOrd.ProdName, 1)
            .Set_ColAlignment(EnumFlxOrd.UOM, 1)
            .Set_ColAlignment(EnumFlxOrd.OrdQty, 7)
            .Set_ColAlignment(EnumFlxOrd.FreeQty, 7)
            .Set_ColAlignment(EnumFlxOrd.BatchID, 7)
            .Set_ColAlignment(EnumFlxOrd.ExpDate, 7)
            .Set_ColAlignment(EnumFlxOrd.Rate, 7)
            .Set_ColAlignment(EnumFlxOrd.MRP, 7)
            .Set_ColAlignment(EnumFlxOrd.nrp, 7)
            .Set_ColAlignment(EnumFlxOrd.Rate1, 7)
            .Set_ColAlignment(EnumFlxOrd.AvlQty, 7)
            .Set_ColAlignment(EnumFlxOrd.AlocQty, 7)
            .Set_ColAlignment(EnumFlxOrd.TotAlocQty, 7)
            .Set_ColAlignment(EnumFlxOrd.DelDate, 7)
        End With

    End Sub

#End Region ' Function

End Class
