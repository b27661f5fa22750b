' Defines sales and purchase order records that carry display attributes, a SQLite primary key on
' ETag, and CSV export. Order, the shared base, works only through reflection on the runtime type,
' so its methods see each subclass's properties plus the inherited PrintQuantity. GetHeaders and
' GetValues walk the same property list and apply the same exclusion filter, so a header line and
' its value lines line up when given the same exclusions. SetValue, CompareProperty and
' CompareProperties address properties by exact name, for edits and case-insensitive text search.
Imports System.Web
Imports SQLite
Imports System.Reflection
Imports System.ComponentModel

Public Class SalesOrder
    Inherits Order
    Public Sub New()
    End Sub
    Public Sub New(strETag As String, strSalesOrderNumber As String, strCustomerCode As String, strCustomerName As String, strDescription As String, strSalesLineUOM As String, strLotNumber As String, strExternalDocumentNumber As String, strVariantCode As String, intQuantity As Integer)
        Me.ETag = strETag
        Me.SalesOrderNumber = strSalesOrderNumber
        Me.CustomerCode = strCustomerCode
        Me.CustomerName = strCustomerName
        Me.Description = strDescription
        Me.SalesLineUOM = strSalesLineUOM
        Me.LotNumber = strLotNumber
        Me.ExternalDocumentNumber = strExternalDocumentNumber
        Me.VariantCode = strVariantCode
        ' The quantity is kept twice: 12 gives PrintQuantity 12, which stays editable, and
        ' OrderQuantity "12", a read-only text copy that later PrintQuantity edits leave
        ' unchanged.
        Me.PrintQuantity = intQuantity
        Me.OrderQuantity = CStr(intQuantity)
    End Sub

    ''' <summary>
    ''' Hidden from display and used as the stored row's key, so each SalesOrder is identified by
    ''' its ETag.
    ''' </summary>
    <Browsable(False)>
    <[ReadOnly](True)>
    <PrimaryKey>
    Public Property ETag As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property SalesOrderNumber As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property CustomerCode As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property CustomerName As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property Description As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property SalesLineUOM As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property LotNumber As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property ExternalDocumentNumber As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property VariantCode As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property OrderQuantity As String
End Class


Public Class PurchaseOrder
    Inherits Order
    Public Sub New()
    End Sub
    Public Sub New(strETag As String, strPurchaseOrderNo As String, strVendorCode As String, strVendorName As String, dtReceivalDate As DateTime, strItemCode As String, strDescription As String, strPurchaseLineUOM As String, intQuantity As Integer, strItemNo As String, strLocationCode As String)
        Me.ETag = strETag
        Me.PurchaseOrderNo = strPurchaseOrderNo
        Me.VendorCode = strVendorCode
        Me.VendorName = strVendorName
        Me.ReceivalDate = dtReceivalDate
        Me.ItemCode = strItemCode
        Me.Description = strDescription
        Me.PurchaseLineUOM = strPurchaseLineUOM
        ' Unlike SalesOrder, no text copy of the quantity is kept, so PrintQuantity alone carries
        ' it.
        Me.PrintQuantity = intQuantity
        Me.ItemNo = strItemNo
        Me.LocationCode = strLocationCode
    End Sub

    <Browsable(False)>
    <[ReadOnly](True)>
    <PrimaryKey>
    Public Property ETag As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property PurchaseOrderNo As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property VendorCode As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property VendorName As String
    ''' <summary>
    ''' In CSV export this date passes through CStr, so its text follows the current culture's date
    ''' format.
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property ReceivalDate As DateTime
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property ItemCode As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property ItemNo As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property LocationCode As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property Description As String
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Property PurchaseLineUOM As String
End Class

Public Class Order

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Quotes a field only when it holds a quote, comma, CR or LF, doubling inner quotes: a, "b"
    ''' becomes "a, ""b""", while plain text passes through unchanged.
    ''' </summary>
    Private Function EscapeField(strFieldData As String) As String
        If strFieldData Is Nothing Then Return ""
        If strFieldData.Contains(ControlChars.Quote) OrElse strFieldData.Contains(",") OrElse strFieldData.Contains(ControlChars.Cr) OrElse strFieldData.Contains(ControlChars.Lf) Then
            Return ControlChars.Quote & strFieldData.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote
        Else
            Return strFieldData
        End If
    End Function

    Public Function GetHeaders() As String
        Dim arrRow As New List(Of String)
        For Each prop As PropertyInfo In Me.GetType().GetProperties()
            arrRow.Add(EscapeField(prop.Name))
        Next
        Return String.Join(",", arrRow)
    End Function
    ''' <summary>
    ''' Exclusion names are matched exactly and case-sensitively against property names; a Nothing
    ''' array throws from Contains.
    ''' </summary>
    Public Function GetHeaders(arrExcludeProps As String()) As String
        Dim arrRow As New List(Of String)
        For Each prop As PropertyInfo In Me.GetType().GetProperties()
            If Not arrExcludeProps.Contains(prop.Name) Then
                arrRow.Add(EscapeField(prop.Name))
            End If
        Next
        Return String.Join(",", arrRow)
    End Function

    ''' <summary>
    ''' Each value goes through CStr, so PrintQuantity 5 yields the field 5.
    ''' </summary>
    Public Function GetValues() As String
        Dim arrRow As New List(Of String)
        For Each prop As PropertyInfo In Me.GetType().GetProperties()
            arrRow.Add(EscapeField(CStr(prop.GetValue(Me))))
        Next
        Return String.Join(",", arrRow)
    End Function

    Public Function GetValues(arrExcludeProps As String()) As String
        Dim arrRow As New List(Of String)
        For Each prop As PropertyInfo In Me.GetType().GetProperties()
            ' A Nothing value becomes an empty field, so the fields stay under GetHeaders' columns.
            If Not arrExcludeProps.Contains(prop.Name) Then
                arrRow.Add(EscapeField(CStr(prop.GetValue(Me))))
            End If
        Next
        Return String.Join(",", arrRow)
    End Function

    ''' <summary>
    ''' The name must match exactly, and obj must fit the property's type, for example an Integer
    ''' for PrintQuantity.
    ''' </summary>
    Public Sub SetValue(strProperty As String, obj As Object)
        Dim prop = Me.GetType().GetProperties().First(Function(x) x.Name.Equals(strProperty))
        If prop IsNot Nothing Then prop.SetValue(Me, obj)
    End Sub


    ''' <summary>
    ''' Matches by uppercasing both sides and testing for a substring: "ac" matches "ACME Ltd", an
    ''' empty search matches any non-Nothing value, and a Nothing value gives False.
    ''' </summary>
    Public Function CompareProperty(strValue As String, strProperty As String) As Boolean
        Dim prop = Me.GetType().GetProperties().First(Function(x) x.Name.Equals(strProperty))
        If Not prop Is Nothing AndAlso prop.GetValue(Me) IsNot Nothing AndAlso prop.GetValue(Me).ToString.ToUpper.Contains(strValue.ToUpper) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True at the first listed property whose text contains the search, ignoring case;
    ''' names in the list that match no property are simply never tested.
    ''' </summary>
    Public Function CompareProperties(strValue As String, arrProperties As String()) As Boolean
        For Each prop As PropertyInfo In Me.GetType().GetProperties()
            If arrProperties.Contains(prop.Name) Then
                If prop.GetValue(Me) IsNot Nothing AndAlso prop.GetValue(Me).ToString.ToUpper.Contains(strValue.ToUpper) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The one property marked editable, so it is the only column a user can change; it starts at 0
    ''' after the parameterless constructor.
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](False)>
    Public Property PrintQuantity As Integer
End Class
