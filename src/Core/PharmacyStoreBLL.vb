Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Reads and writes the pharmacy store data (SQLite, connection string "PharmacyStore" in
    ''' web.config). Each query returns exactly the columns that the screens read.
    ''' </summary>
    Public Class PharmacyStoreBLL

        ''' <summary>
        ''' Each call opens a new connection on the "PharmacyStore" connection string, and the
        ''' caller owns it: GetTable and SaveOpeningStock close it through their Using blocks.
        ''' </summary>
        Private Function OpenConnection() As SqliteConnection
            Dim _con As New SqliteConnection(ConfigurationManager.ConnectionStrings("PharmacyStore").ConnectionString)
            _con.Open()
            Return _con
        End Function

        ''' <summary>
        ''' Runs a query with its values as parameters @p0, @p1, ... in the order given.
        ''' </summary>
        Private Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim _dtResult As New DataTable
            ' The connection, command and adapter are disposed in reverse order when the block
            ' ends, so the connection closes after every read, even when Fill throws. Reads pass
            ' Nothing as the transaction because they take part in none.
            Using _con = OpenConnection(), _cmd = CreateCommand(_con, Nothing, sql, values), _adapter As New SqliteDataAdapter(_cmd)
                _adapter.Fill(_dtResult)
            End Using
            Return _dtResult
        End Function

        Private Function CreateCommand(ByVal con As SqliteConnection, ByVal trans As SqliteTransaction, ByVal sql As String, ByVal ParamArray values() As Object) As SqliteCommand
            Dim _cmd As New SqliteCommand(sql, con, trans)
            For i = 0 To values.Length - 1
                ' Nothing is bound as DBNull and reaches SQL as NULL. MoveStock relies on this:
                ' IFNULL(@p1, PUR_RATE) keeps the stored rate when no rate is given.
                _cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            Return _cmd
        End Function

        Private Function Execute(ByVal con As SqliteConnection, ByVal trans As SqliteTransaction, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using _cmd = CreateCommand(con, trans, sql, values)
                Return _cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function GetInventorySettingsForHospital() As DataTable
            Return GetTable("SELECT HON_INVENTORYDECIMAL, HON_DECIMAL FROM HOSPITAL_SETTINGS")
        End Function

        Public Function LoadCommonParameters(ByVal storeCode As String, ByVal hoCode As String) As StoreParameterDto
            Dim _params As New StoreParameterDto
            Dim _dtResult = GetTable("SELECT PSC_CESS FROM STORE_PARAMETERS WHERE STORE_CODE = @p0 AND HO_CODE = @p1", storeCode, hoCode)
            ' When the store and head office have no parameter row, PSC_CESS keeps its default of
            ' zero.
            If _dtResult.Rows.Count > 0 Then
                _params.PSC_CESS = _dtResult.Rows(0).Item("PSC_CESS")
            End If
            Return _params
        End Function

        ''' <summary>
        ''' One row holding the date the store's monthly stock process last ran (NULL when never);
        ''' no row for an unknown store.
        ''' </summary>
        Public Function CheckMonthlyProcessDate(ByVal storeCode As String) As DataTable
            Return GetTable("SELECT MONTHLY_PROCESS_DATE FROM STORES WHERE STORE_CODE = @p0", storeCode)
        End Function

        ''' <summary>
        ''' The item with its batch stock in the store summed: StockQty in units, StockValue at
        ''' each batch's purchase rate.
        ''' </summary>
        Public Function GetItemsByStore(ByVal storeCode As String, ByVal itemCode As String, ByVal filter As String) As DataTable
            ' Each stock column is a correlated subquery over this store's batches of the item.
            ' IFNULL turns the NULL sum of an item with no batches into 0. For example, batches of
            ' 100 at 2 and 50 at 1 give StockQty 150 and StockValue 100 × 2 + 50 × 1 = 250. An
            ' unknown item code returns no row.
            Return GetTable("SELECT I.ITEM_NAME AS Item, I.MED_CATEGORY AS MedCategory, I.MED_GROUP AS MedGroup, " &
                            "IFNULL((SELECT SUM(B.QTY) FROM BATCH_STOCK B WHERE B.STORE_CODE = @p0 AND B.ITEM_CODE = I.ITEM_CODE), 0) AS StockQty, " &
                            "IFNULL((SELECT SUM(B.QTY * B.PUR_RATE) FROM BATCH_STOCK B WHERE B.STORE_CODE = @p0 AND B.ITEM_CODE = I.ITEM_CODE), 0) AS StockValue, " &
                            "I.ITN_LPRATE, I.ITN_PACK, I.ITN_STRIP, I.ITC_MRPLESS_STOCKVAL, I.ITC_PURTYPE, I.ITN_MRP, I.ITN_ORIGINALMRP, I.ITC_MRPTYPE " &
                            "FROM ITEMS I WHERE I.ITEM_CODE = @p1", storeCode, itemCode)
        End Function

        Public Function GetBatchRequired(ByVal itemCode As String) As String
            Dim _dtResult = GetTable("SELECT ITC_BATCHREQD FROM ITEMS WHERE ITEM_CODE = @p0", itemCode)
            If _dtResult.Rows.Count = 0 Then Return ""
            Return _dtResult.Rows(0).Item(0)
        End Function

        Public Function GetSupplier(ByVal storeCode As String, ByVal filter As String, ByVal supplierType As String) As DataTable
            ' The filter is matched anywhere in the name, with case ignored through LOWER on both
            ' sides. A filter of Nothing is bound as NULL, which makes INSTR NULL, so no rows are
            ' returned.
            Return GetTable("SELECT SU_CODE, SUC_NAME FROM SUPPLIERS WHERE INSTR(LOWER(SUC_NAME), LOWER(@p0)) > 0 ORDER BY SUC_NAME", filter)
        End Function

        Public Function GetTax(ByVal filter As String) As DataTable
            Return GetTable("SELECT TX_CODE, TXC_DESC, TXN_PURPER, TXN_SALPER, TXN_MRPPER, TXC_ALIAS, TXC_FREEQTYTAX FROM TAXES " &
                            "WHERE INSTR(LOWER(TXC_DESC), LOWER(@p0)) > 0 ORDER BY TXC_DESC", filter)
        End Function

        ''' <summary>
        ''' The item's saved opening rows in the store, in entry order, with the current stock of
        ''' each row's batch.
        ''' </summary>
        Public Function GetOpeningStock(ByVal itemCode As String, ByVal storeCode As String) As DataTable
            ' The LEFT JOINs keep a row whose supplier or tax has no match, with NULL names and
            ' rates. The constants Saved = 1 and Removed = 0 set the flags SaveOpeningStock later
            ' reads. Type codes 'B' and 'P' show as Box and Pack, and any other code shows as No.
            Return GetTable("SELECT O.ITC_DOCNO, O.ITD_DOCDT, O.ITN_STRIP, O.ITN_PACK, S.SUC_NAME AS Supplier, O.SU_CODE AS SupplierCode, " &
                            "O.BATCH_NO AS BatchNo, O.EXP_DATE AS ExpDate, O.QTY AS Qty, " &
                            "CASE O.PUR_TYPE WHEN 'B' THEN 'Box' WHEN 'P' THEN 'Pack' ELSE 'No' END AS RateUnit, O.PUR_TYPE AS RateUnitID, O.PUR_RATE AS Rate, " &
                            "CASE O.MRP_TYPE WHEN 'B' THEN 'Box' WHEN 'P' THEN 'Pack' ELSE 'No' END AS MrpUnit, O.MRP_TYPE AS MrpUnitID, " &
                            "O.ORIGINAL_MRP AS OriginalMrp, O.MRP AS Mrp, T.TXC_DESC AS Tax, O.TAX_CODE AS TaxId, T.TXN_PURPER AS PurTaxPer, " &
                            "T.TXN_SALPER AS SalTaxPer, T.TXN_MRPPER AS MrpTaxPer, T.TXC_ALIAS AS TaxAlias, T.TXC_FREEQTYTAX AS FreeQtyTaxReq, " &
                            "1 AS Saved, 0 AS Removed, " &
                            "IFNULL((SELECT B.QTY FROM BATCH_STOCK B WHERE B.STORE_CODE = O.STORE_CODE AND B.ITEM_CODE = O.ITEM_CODE AND B.BATCH_NO = O.BATCH_NO), 0) AS STOCKQTY, " &
                            "O.ISEDITABLE " &
                            "FROM OPENING_STOCK O LEFT JOIN SUPPLIERS S ON S.SU_CODE = O.SU_CODE LEFT JOIN TAXES T ON T.TX_CODE = O.TAX_CODE " &
                            "WHERE O.ITEM_CODE = @p0 AND O.STORE_CODE = @p1 ORDER BY O.ID", itemCode, storeCode)
        End Function

        ''' <summary>
        ''' Saves the rows in one transaction: a removed saved row is deleted, a removed unsaved row
        ''' skipped, a saved row updated by its document number and any other row inserted under a
        ''' new one. The batch stock moves by the change in quantity. False when rolled back.
        ''' </summary>
        Public Function SaveOpeningStock(ByVal lstOpStock As List(Of OpeningStockDTO)) As Boolean
            ' One connection and one transaction cover every row and stock move, so either all of
            ' them are stored or, on any failure, none are.
            Using _con = OpenConnection(), _trans = _con.BeginTransaction()
                Try
                    For Each _row In lstOpStock
                        ' A row added and removed on the screen before saving never reached the
                        ' table, so there is nothing to undo.
                        If _row.Removed AndAlso Not _row.Saved Then Continue For

                        If _row.Saved Then
                            ' The saved quantity leaves its batch before the row changes or goes.
                            Using _cmd = CreateCommand(_con, _trans, "SELECT STORE_CODE, ITEM_CODE, BATCH_NO, QTY FROM OPENING_STOCK WHERE ITC_DOCNO = @p0", _row.ITC_DOCNO), _reader = _cmd.ExecuteReader()
                                ' A saved row that is no longer stored ends the save. The
                                ' exception rolls back every row already handled, and the method
                                ' returns False.
                                If Not _reader.Read() Then Throw New InvalidOperationException("Opening stock " & _row.ITC_DOCNO & " not found")
                                MoveStock(_con, _trans, _reader("STORE_CODE"), _reader("ITEM_CODE"), _reader("BATCH_NO"), -CDbl(_reader("QTY")), Nothing)
                            End Using
                        End If

                        If _row.Removed Then
                            ' The row's quantity has already left its batch above, so only the
                            ' delete remains. Continue For skips the re-adding at the end of the
                            ' loop.
                            Execute(_con, _trans, "DELETE FROM OPENING_STOCK WHERE ITC_DOCNO = @p0", _row.ITC_DOCNO)
                            Continue For
                        End If

                        ' The array positions fix the parameter names: DocDate is @p0, and
                        ' ITC_DOCNO, placed last, is @p18, which only the UPDATE's WHERE uses. The
                        ' INSERT refers to @p0 to @p17 and makes its own document number. Char
                        ' values go in as one-letter strings.
                        Dim _values() As Object = {_row.DocDate, _row.DocType.ToString(), _row.HoCode, _row.StoreCode, _row.ItemCode, _row.SupplierCode,
                                                   _row.BatchNo, _row.BatchReqd.ToString(), _row.ExpDate, _row.Qty, _row.PurType.ToString(), _row.PurRate,
                                                   _row.MrpType.ToString(), _row.OriginalMrp, _row.Mrp, _row.TaxCode, _row.ITN_STRIP, _row.ITN_PACK, _row.ITC_DOCNO}
                        If _row.Saved Then
                            Execute(_con, _trans, "UPDATE OPENING_STOCK SET ITD_DOCDT = @p0, DOC_TYPE = @p1, HO_CODE = @p2, STORE_CODE = @p3, ITEM_CODE = @p4, " &
                                    "SU_CODE = @p5, BATCH_NO = @p6, BATCH_REQD = @p7, EXP_DATE = @p8, QTY = @p9, PUR_TYPE = @p10, PUR_RATE = @p11, " &
                                    "MRP_TYPE = @p12, ORIGINAL_MRP = @p13, MRP = @p14, TAX_CODE = @p15, ITN_STRIP = @p16, ITN_PACK = @p17 " &
                                    "WHERE ITC_DOCNO = @p18", _values)
                        Else
                            ' The new number is "OS" followed by one more than the table's
                            ' AUTOINCREMENT value in SQLITE_SEQUENCE, or "OS1" while the table has
                            ' none. With a sequence of 2, the row gets "OS3".
                            Execute(_con, _trans, "INSERT INTO OPENING_STOCK (ITC_DOCNO, ITD_DOCDT, DOC_TYPE, HO_CODE, STORE_CODE, ITEM_CODE, SU_CODE, BATCH_NO, " &
                                    "BATCH_REQD, EXP_DATE, QTY, PUR_TYPE, PUR_RATE, MRP_TYPE, ORIGINAL_MRP, MRP, TAX_CODE, ITN_STRIP, ITN_PACK) " &
                                    "VALUES ('OS' || (IFNULL((SELECT SEQ FROM SQLITE_SEQUENCE WHERE NAME = 'OPENING_STOCK'), 0) + 1), @p0, @p1, @p2, @p3, @p4, @p5, " &
                                    "@p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17)", _values)
                        End If
                        ' Updated and inserted rows both add their new quantity to the batch, and
                        ' their purchase rate becomes the batch's rate.
                        MoveStock(_con, _trans, _row.StoreCode, _row.ItemCode, _row.BatchNo, _row.Qty, _row.PurRate)
                    Next
                    _trans.Commit()
                    Return True
                Catch ex As Exception
                    ' Rolling back undoes everything this call wrote before the failure. The
                    ' failure is then logged and reported as False.
                    _trans.Rollback()
                    Dim _genFun As New GenFunction
                    _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message, ex, "", "")
                    Return False
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Adds the quantity to the batch's stock in the store, creating the batch when it has none.
        ''' A purchase rate of Nothing keeps the batch's rate.
        ''' </summary>
        Private Sub MoveStock(ByVal con As SqliteConnection, ByVal trans As SqliteTransaction, ByVal storeCode As String, ByVal itemCode As String, ByVal batchNo As String, ByVal qty As Double, ByVal purRate As Object)
            ' Execute returns the count of changed rows. A count of zero means the store has no
            ' row for this batch, so it is inserted with this quantity, and a rate of Nothing is
            ' stored as 0. Example: batch R1 of A005 not yet in T1, quantity 10 at rate 2, inserts
            ' QTY 10 and PUR_RATE 2.
            If Execute(con, trans, "UPDATE BATCH_STOCK SET QTY = QTY + @p0, PUR_RATE = IFNULL(@p1, PUR_RATE) WHERE STORE_CODE = @p2 AND ITEM_CODE = @p3 AND BATCH_NO = @p4",
                       qty, purRate, storeCode, itemCode, batchNo) = 0 Then
                Execute(con, trans, "INSERT INTO BATCH_STOCK (STORE_CODE, ITEM_CODE, BATCH_NO, QTY, PUR_RATE) VALUES (@p0, @p1, @p2, @p3, IFNULL(@p4, 0))",
                        storeCode, itemCode, batchNo, qty, purRate)
            End If
        End Sub
    End Class

End Namespace
