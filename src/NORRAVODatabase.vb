' Keeps purchase and sales orders in one SQLite file through a single async connection that every
' method shares. Each order type gets matching read-all, upsert, batch-insert, per-row upsert and
' delete-all operations.
Imports SQLite

Public Class NORRAVODatabase
    Private m_dbSQLite As SQLiteAsyncConnection

    Public Sub New(strDBPath As String)
        m_dbSQLite = New SQLiteAsyncConnection(strDBPath, True)

        ' Wait blocks the constructor until both tables exist, so no method can query a missing
        ' table.
        m_dbSQLite.CreateTableAsync(Of PurchaseOrder).Wait()
        m_dbSQLite.CreateTableAsync(Of SalesOrder).Wait()
    End Sub

    Async Function GetPurchaseOrders() As Task(Of List(Of PurchaseOrder))
        Return Await m_dbSQLite.Table(Of PurchaseOrder).ToListAsync()
    End Function

    Async Function InsertPurchaseOrder(poOrder As PurchaseOrder) As Task
        Await m_dbSQLite.InsertOrReplaceAsync(poOrder)
    End Function

    Async Function InsertRangePurchaseOrders(lstOrders As List(Of PurchaseOrder)) As Task
        ' Plain inserts run in one transaction, so a failure rolls back the whole batch, unlike
        ' InsertAllPurchaseOrders.
        Await m_dbSQLite.InsertAllAsync(lstOrders, True)
    End Function

    Async Function InsertAllPurchaseOrders(lstOrders As List(Of PurchaseOrder)) As Task
        For Each linePO In lstOrders
            ' Each upsert commits alone, so an exception partway leaves earlier rows written.
            Await m_dbSQLite.InsertOrReplaceAsync(linePO)
        Next
    End Function

    Async Function DeleteAllPurchaseOrders() As Task
        Await m_dbSQLite.ExecuteAsync("DELETE FROM PurchaseOrder")
    End Function

    Async Function GetSalesOrders() As Task(Of List(Of SalesOrder))
        Return Await m_dbSQLite.Table(Of SalesOrder).ToListAsync()
    End Function

    Async Function InsertSalesOrder(soOrder As SalesOrder) As Task
        Await m_dbSQLite.InsertOrReplaceAsync(soOrder)
    End Function

    Async Function InsertRangeSalesOrders(lstOrders As List(Of SalesOrder)) As Task
        ' Same single-transaction behaviour as InsertRangePurchaseOrders.
        Await m_dbSQLite.InsertAllAsync(lstOrders, True)
    End Function

    Async Function InsertAllSalesOrders(lstOrders As List(Of SalesOrder)) As Task
        For Each lineSO In lstOrders
            Await m_dbSQLite.InsertOrReplaceAsync(lineSO)
        Next
    End Function

    Async Function DeleteAllSalesOrders() As Task
        ' Empties the table but keeps it, so later inserts still work.
        Await m_dbSQLite.ExecuteAsync("DELETE FROM SalesOrder")
    End Function

End Class
