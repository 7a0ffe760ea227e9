Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Reflection


<Database(Name:="Northwind")> _
Public Class NorthwindDataContext
       Inherits DataContext

	Shared mappingSource As MappingSource = New AttributeMappingSource()

   Public Sub New(ByVal connection As String)
     MyBase.New(connection, mappingSource)
   End Sub

   Public Sub New(ByVal connection As IDbConnection)
     MyBase.New(connection, mappingSource)
   End Sub

   Public Sub New(ByVal connection As String, ByVal mappingSource As MappingSource)
     MyBase.New(connection, mappingSource)
   End Sub

   Public Sub New(ByVal connection As IDbConnection, ByVal mappingSource As MappingSource)
     MyBase.New(connection, mappingSource)
   End Sub

   Public Sub New()
     MyBase.New(My.MySettings.Default.NorthwindConnectionString, mappingSource)
   End Sub

Public ReadOnly Property Customers() As Table(Of Customer)
	Get
		Return Me.GetTable(Of Customer)()
	End Get
End Property

Public ReadOnly Property Orders() As Table(Of Order)
	Get
		Return Me.GetTable(Of Order)()
	End Get
End Property

Public ReadOnly Property Order_Details() As Table(Of Order_Detail)
	Get
		Return Me.GetTable(Of Order_Detail)()
	End Get
End Property

 Private Sub InsertCustomer(ByVal obj As Customer)
   usp_InsertCustomer(obj.CustomerID, obj.CompanyName, obj.ContactName, obj.ContactTitle, obj.Address, obj.City, obj.Region, obj.PostalCode, obj.Country, obj.Phone, obj.Fax)
 End Sub

 Private Sub UpdateCustomer(ByVal obj As Customer)
   usp_UpdateCustomer(obj.CustomerID, obj.CompanyName, obj.ContactName, obj.ContactTitle, obj.Address, obj.City, obj.Region, obj.PostalCode, obj.Country, obj.Phone, obj.Fax)
 End Sub

 Private Sub DeleteCustomer(ByVal obj As Customer)
   usp_DeleteCustomer(obj.CustomerID)
 End Sub

 Private Sub InsertOrder(ByVal obj As Order)
   usp_InsertOrder(obj.OrderID, obj.CustomerID, obj.EmployeeID, obj.OrderDate, obj.RequiredDate, obj.ShippedDate, obj.ShipVia, obj.Freight, obj.ShipName, obj.ShipAddress, obj.ShipCity, obj.ShipRegion, obj.ShipPostalCode, obj.ShipCountry)
 End Sub

 Private Sub UpdateOrder(ByVal obj As Order)
   usp_UpdateOrder(obj.OrderID, obj.CustomerID, obj.EmployeeID, obj.OrderDate, obj.RequiredDate, obj.ShippedDate, obj.ShipVia, obj.Freight, obj.ShipName, obj.ShipAddress, obj.ShipCity, obj.ShipRegion, obj.ShipPostalCode, obj.ShipCountry)
 End Sub

 Private Sub DeleteOrder(ByVal obj As Order)
   usp_DeleteOrder(obj.OrderID)
 End Sub

 Private Sub InsertOrder_Detail(ByVal obj As Order_Detail)
   usp_InsertOrder_Detail(obj.OrderID, obj.ProductID, obj.UnitPrice, obj.Quantity, obj.Discount)
 End Sub

 Private Sub UpdateOrder_Detail(ByVal obj As Order_Detail)
   usp_UpdateOrder_Detail(obj.OrderID, obj.ProductID, obj.UnitPrice, obj.Quantity, obj.Discount)
 End Sub

 Private Sub DeleteOrder_Detail(ByVal obj As Order_Detail)
   usp_DeleteOrder_DetailByOrderIDandProductID(obj.OrderID, obj.ProductID)
 End Sub

<[Function](Name:="dbo.usp_GetCustomersByCountry")> _
Public Function usp_GetCustomersByCountry(<Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String) As ISingleResult(Of Customer)
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), country)
	Return CType(result.ReturnValue, ISingleResult(Of Customer))
End Function

<[Function](Name:="dbo.usp_GetOrdersByCountry")> _
Public Function usp_GetOrdersByCountry(<Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String) As ISingleResult(Of Order)
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), country)
	Return CType(result.ReturnValue, ISingleResult(Of Order))
End Function

<[Function](Name:="dbo.usp_GetOrder_DetailsByCountry")> _
Public Function usp_GetOrder_DetailsByCountry(<Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String) As ISingleResult(Of Order_Detail)
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), country)
	Return CType(result.ReturnValue, ISingleResult(Of Order_Detail))
End Function

<[Function](Name:="dbo.usp_GetOrdersByCustomerID")> _
Public Function usp_GetOrdersByCustomerID(<Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String) As ISingleResult(Of Order)
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), customerID)
	Return CType(result.ReturnValue, ISingleResult(Of Order))
End Function

<[Function](Name:="dbo.usp_GetOrder_DetailsByOrderID")> _
Public Function usp_GetOrder_DetailsByOrderID(<Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer)) As ISingleResult(Of Order_Detail)
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), orderID)
	Return CType(result.ReturnValue, ISingleResult(Of Order_Detail))
End Function

<[Function](Name:="dbo.usp_GetCustomerByID")> _
Public Function usp_GetCustomerByID(<Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String) As ISingleResult(Of Customer)
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), customerID)
	Return CType(result.ReturnValue, ISingleResult(Of Customer))
End Function

<[Function](Name:="dbo.usp_InsertCustomer")> _
Public Function usp_InsertCustomer(<Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String, <Parameter(Name:="CompanyName", DbType:="NVarChar(40)")> ByVal companyName As String, <Parameter(Name:="ContactName", DbType:="NVarChar(30)")> ByVal contactName As String, <Parameter(Name:="ContactTitle", DbType:="NVarChar(30)")> ByVal contactTitle As String, <Parameter(Name:="Address", DbType:="NVarChar(60)")> ByVal address As String, <Parameter(Name:="City", DbType:="NVarChar(15)")> ByVal city As String, <Parameter(Name:="Region", DbType:="NVarChar(15)")> ByVal region As String, <Parameter(Name:="PostalCode", DbType:="NVarChar(10)")> ByVal postalCode As String, <Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String, <Parameter(Name:="Phone", DbType:="NVarChar(24)")> ByVal phone As String, <Parameter(Name:="Fax", DbType:="NVarChar(24)")> ByVal fax As String) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), customerID, companyName, contactName, contactTitle, address, city, region, postalCode, country, phone, fax)
	Return CType(result.ReturnValue, Integer)
End Function

<[Function](Name:="dbo.usp_UpdateCustomer")> _
Public Function usp_UpdateCustomer(<Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String, <Parameter(Name:="CompanyName", DbType:="NVarChar(40)")> ByVal companyName As String, <Parameter(Name:="ContactName", DbType:="NVarChar(30)")> ByVal contactName As String, <Parameter(Name:="ContactTitle", DbType:="NVarChar(30)")> ByVal contactTitle As String, <Parameter(Name:="Address", DbType:="NVarChar(60)")> ByVal address As String, <Parameter(Name:="City", DbType:="NVarChar(15)")> ByVal city As String, <Parameter(Name:="Region", DbType:="NVarChar(15)")> ByVal region As String, <Parameter(Name:="PostalCode", DbType:="NVarChar(10)")> ByVal postalCode As String, <Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String, <Parameter(Name:="Phone", DbType:="NVarChar(24)")> ByVal phone As String, <Parameter(Name:="Fax", DbType:="NVarChar(24)")> ByVal fax As String) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), customerID, companyName, contactName, contactTitle, address, city, region, postalCode, country, phone, fax)
	Return CType(result.ReturnValue, Integer)
End Function

<[Function](Name:="dbo.usp_DeleteCustomer")> _
Public Function usp_DeleteCustomer(<Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), customerID)
	Return CType(result.ReturnValue, Integer)
End Function

<[Function](Name:="dbo.usp_DeleteOrder_DetailByOrderIDandProductID")> _
Public Function usp_DeleteOrder_DetailByOrderIDandProductID(<Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer), <Parameter(Name:="ProductID", DbType:="Int")> ByVal productID As System.Nullable(Of Integer)) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), orderID, productID)
	Return CType(result.ReturnValue, Integer)
End Function

<[Function](Name:="dbo.usp_InsertOrder")> _
Public Function usp_InsertOrder(<Parameter(Name:="OrderID", DbType:="Int")> ByRef orderID As System.Nullable(Of Integer), <Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String, <Parameter(Name:="EmployeeID", DbType:="Int")> ByVal employeeID As System.Nullable(Of Integer), <Parameter(Name:="OrderDate", DbType:="DateTime")> ByVal orderDate As System.Nullable(Of Date), <Parameter(Name:="RequiredDate", DbType:="DateTime")> ByVal requiredDate As System.Nullable(Of Date), <Parameter(Name:="ShippedDate", DbType:="DateTime")> ByVal shippedDate As System.Nullable(Of Date), <Parameter(Name:="ShipVia", DbType:="Int")> ByVal shipVia As System.Nullable(Of Integer), <Parameter(Name:="Freight", DbType:="Money")> ByVal freight As System.Nullable(Of Decimal), <Parameter(Name:="ShipName", DbType:="NVarChar(40)")> ByVal shipName As String, <Parameter(Name:="ShipAddress", DbType:="NVarChar(60)")> ByVal shipAddress As String, <Parameter(Name:="ShipCity", DbType:="NVarChar(15)")> ByVal shipCity As String, <Parameter(Name:="ShipRegion", DbType:="NVarChar(15)")> ByVal shipRegion As String, <Parameter(Name:="ShipPostalCode", DbType:="NVarChar(10)")> ByVal shipPostalCode As String, <Parameter(Name:="ShipCountry", DbType:="NVarChar(15)")> ByVal shipCountry As String) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), orderID, customerID, employeeID, orderDate, requiredDate, shippedDate, shipVia, freight, shipName, shipAddress, shipCity, shipRegion, shipPostalCode, shipCountry)
	orderID = CType(result.GetParameterValue(0), System.Nullable(Of Integer))
	Return CType(result.ReturnValue, Integer)
End Function

<[Function](Name:="dbo.usp_InsertOrder_Detail")> _
Public Function usp_InsertOrder_Detail(<Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer), <Parameter(Name:="ProductID", DbType:="Int")> ByVal productID As System.Nullable(Of Integer), <Parameter(Name:="UnitPrice", DbType:="Money")> ByVal unitPrice As System.Nullable(Of Decimal), <Parameter(Name:="Quantity", DbType:="SmallInt")> ByVal quantity As System.Nullable(Of Short), <Parameter(Name:="Discount", DbType:="Real")> ByVal discount As System.Nullable(Of Single)) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), orderID, productID, unitPrice, quantity, discount)
	Return CType(result.ReturnValue, Integer)
End Function

<[Function](Name:="dbo.usp_UpdateOrder")> _
Public Function usp_UpdateOrder(<Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer), <Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String, <Parameter(Name:="EmployeeID", DbType:="Int")> ByVal employeeID As System.Nullable(Of Integer), <Parameter(Name:="OrderDate", DbType:="DateTime")> ByVal orderDate As System.Nullable(Of Date), <Parameter(Name:="RequiredDate", DbType:="DateTime")> ByVal requiredDate As System.Nullable(Of Date), <Parameter(Name:="ShippedDate", DbType:="DateTime")> ByVal shippedDate As System.Nullable(Of Date), <Parameter(Name:="ShipVia", DbType:="Int")> ByVal shipVia As System.Nullable(Of Integer), <Parameter(Name:="Freight", DbType:="Money")> ByVal freight As System.Nullable(Of Decimal), <Parameter(Name:="ShipName", DbType:="NVarChar(40)")> ByVal shipName As String, <Parameter(Name:="ShipAddress", DbType:="NVarChar(60)")> ByVal shipAddress As String, <Parameter(Name:="ShipCity", DbType:="NVarChar(15)")> ByVal shipCity As String, <Parameter(Name:="ShipRegion", DbType:="NVarChar(15)")> ByVal shipRegion As String, <Parameter(Name:="ShipPostalCode", DbType:="NVarChar(10)")> ByVal shipPostalCode As String, <Parameter(Name:="ShipCountry", DbType:="NVarChar(15)")> ByVal shipCountry As String) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), orderID, customerID, employeeID, orderDate, requiredDate, shippedDate, shipVia, freight, shipName, shipAddress, shipCity, shipRegion, shipPostalCode, shipCountry)
	Return CType(result.ReturnValue, Integer)
End Function

<[Function](Name:="dbo.usp_UpdateOrder_Detail")> _
Public Function usp_UpdateOrder_Detail(<Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer), <Parameter(Name:="ProductID", DbType:="Int")> ByVal productID As System.Nullable(Of Integer), <Parameter(Name:="UnitPrice", DbType:="Money")> ByVal unitPrice As System.Nullable(Of Decimal), <Parameter(Name:="Quantity", DbType:="SmallInt")> ByVal quantity As System.Nullable(Of Short), <Parameter(Name:="Discount", DbType:="Real")> ByVal discount As System.Nullable(Of Single)) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), orderID, productID, unitPrice, quantity, discount)
	Return CType(result.ReturnValue, Integer)
End Function

<[Function](Name:="dbo.usp_DeleteOrder")> _
Public Function usp_DeleteOrder(<Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer)) As Integer
	Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), orderID)
	Return CType(result.ReturnValue, Integer)
End Function

 Private Function LoadOrders(ByVal Cust As Customer) As System.Collections.Generic.IEnumerable(Of Order)
   Return usp_GetOrdersByCustomerID(Cust.CustomerID)
 End Function

 Private Function LoadOrder_Details(ByVal Ord As Order) As System.Collections.Generic.IEnumerable(Of Order_Detail)
   Return usp_GetOrder_DetailsByOrderID(Ord.OrderID)
 End Function

 Private Function LoadCustomer(ByVal Ord As Order) As Customer
   Return usp_GetCustomerByID(Ord.CustomerID).FirstOrDefault
 End Function

 End Class
