''' <summary>
''' Checks the SQLite order store and the CSV form of a sales order. Each database test opens a new
''' file under the test data folder, so no rows carry over between tests. The order tests build one
''' SalesOrder and compare its header line, its quoted values and its property searches with fixed
''' strings.
''' </summary>
Public Class DatabaseTests
    Inherits TestBase

    Private Shared Function NewDatabase() As NORRAVODatabase
        ' A new GUID names each file, so every call starts from an empty database.
        Return New NORRAVODatabase(Path.Combine(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), Guid.NewGuid().ToString() & ".db3"))
    End Function

    Private Shared Function NewOrder(strETag As String, strDescription As String) As SalesOrder
        Return New SalesOrder(strETag, "SO1", "C1", "Customer", strDescription, "EA", "", "", "", 1)
    End Function

    <Fact>
    Public Async Function InsertAllOverwritesADuplicateKeyAndDeleteAllEmptiesTheTable() As Task
        Dim dbOrders = NewDatabase()
        Await dbOrders.InsertAllSalesOrders(New List(Of SalesOrder) From {NewOrder("a", "first"), NewOrder("b", "other"), NewOrder("a", "second")})
        ' Two orders share the key "a": the later one replaces the earlier, so sorted by ETag the
        ' descriptions read "second" then "other".
        Assert.Equal({"second", "other"}, (Await dbOrders.GetSalesOrders()).OrderBy(Function(o) o.ETag).Select(Function(o) o.Description))
        Await dbOrders.DeleteAllSalesOrders()
        Assert.Empty(Await dbOrders.GetSalesOrders())
    End Function

    <Fact>
    Public Async Function InsertRangeWithADuplicateKeyThrowsAndInsertsNothing() As Task
        Dim dbOrders = NewDatabase()
        ' Unlike InsertAll, a duplicate key here must raise SQLiteException, and the empty table
        ' afterwards shows that the first order of the range was not kept either.
        Await Assert.ThrowsAsync(Of SQLite.SQLiteException)(Function() dbOrders.InsertRangeSalesOrders(New List(Of SalesOrder) From {NewOrder("a", "first"), NewOrder("a", "second")}))
        Assert.Empty(Await dbOrders.GetSalesOrders())
    End Function
End Class

Public Class OrderTests
    <Fact>
    Public Sub CsvFieldsWithQuotesOrCommasAreQuotedAndNothingIsEmpty()
        Dim soOrder As New SalesOrder("e1", "SO1", "C1", "Smith, J", "Say ""5"" box", Nothing, "", "", "", 3)
        Assert.Equal("ETag,SalesOrderNumber,CustomerCode,CustomerName,Description,SalesLineUOM,LotNumber,ExternalDocumentNumber,VariantCode,OrderQuantity,PrintQuantity", soOrder.GetHeaders())
        ' Fields holding a comma or a quote are wrapped in quotes with inner quotes doubled, the
        ' Nothing unit becomes an empty field, and the last two fields both read 3, because the
        ' print quantity starts equal to the order quantity.
        Assert.Equal("e1,SO1,C1,""Smith, J"",""Say """"5"""" box"",,,,,3,3", soOrder.GetValues())
    End Sub

    <Fact>
    Public Sub NothingMatchesNoSearchAndStaysAnEmptyFieldWhenPropertiesAreExcluded()
        Dim soOrder As New SalesOrder("e1", "SO1", "C1", "Smith", "Box", "EA", Nothing, "", "V-RED", 3)
        ' A Nothing lot counts as no match and raises no error, while CompareProperties succeeds
        ' when any listed property holds the text, here "red" inside "V-RED" in another case.
        Assert.False(soOrder.CompareProperty("lot", "LotNumber"))
        Assert.True(soOrder.CompareProperties("red", {"LotNumber", "VariantCode"}))
        ' Excluding ETag drops both its header and its value, and the Nothing lot still keeps its
        ' place as an empty field.
        Assert.Equal("SO1,C1,Smith,Box,EA,,,V-RED,3,3", soOrder.GetValues({"ETag"}))
    End Sub
End Class
