Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Reflection

<System.Data.Linq.Mapping.DatabaseAttribute(Name:="Northwind")> _
Public Class NorthwindDataContext
	Inherits System.Data.Linq.DataContext

	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New AttributeMappingSource

	Public Sub New(ByVal connection As String)
		MyBase.New(connection, mappingSource)
	End Sub

	Public Sub New(ByVal connection As System.Data.IDbConnection)
		MyBase.New(connection, mappingSource)
	End Sub

	Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub

	Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub

	Public Sub New()
		MyBase.New(Global.StoredProceduresTestHarness.My.MySettings.Default.NorthwindConnectionString, mappingSource)
	End Sub

	Public ReadOnly Property Customers() As System.Data.Linq.Table(Of Customer)
		Get
			Return Me.GetTable(Of Customer)()
		End Get
	End Property

	Public ReadOnly Property Orders() As System.Data.Linq.Table(Of [Order])
		Get
			Return Me.GetTable(Of [Order])()
		End Get
	End Property

	Public ReadOnly Property Order_Details() As System.Data.Linq.Table(Of Order_Detail)
		Get
			Return Me.GetTable(Of Order_Detail)()
		End Get
	End Property

	Private Sub InsertCustomer(ByVal obj As Customer)
		Me.usp_InsertCustomer(obj.CustomerID, obj.CompanyName, obj.ContactName, obj.ContactTitle, obj.Address, obj.City, obj.Region, obj.PostalCode, obj.Country, obj.Phone, obj.Fax)
	End Sub

	Private Sub UpdateCustomer(ByVal obj As Customer)
		Me.usp_UpdateCustomer(obj.CustomerID, obj.CompanyName, obj.ContactName, obj.ContactTitle, obj.Address, obj.City, obj.Region, obj.PostalCode, obj.Country, obj.Phone, obj.Fax)
	End Sub

	Private Sub DeleteCustomer(ByVal obj As Customer)
		Me.usp_DeleteCustomer(obj.CustomerID)
	End Sub

	Private Sub InsertOrder(ByVal obj As [Order])
		Dim p_OrderID As System.Nullable(Of Integer) = obj.OrderID
		Me.usp_InsertOrder(p_OrderID, obj.CustomerID, obj.EmployeeID, obj.OrderDate, obj.RequiredDate, obj.ShippedDate, obj.ShipVia, obj.Freight, obj.ShipName, obj.ShipAddress, obj.ShipCity, obj.ShipRegion, obj.ShipPostalCode, obj.ShipCountry)
		obj.OrderID = p_OrderID.GetValueOrDefault()
	End Sub

	Private Sub UpdateOrder(ByVal obj As [Order])
		Me.usp_UpdateOrder(obj.OrderID, obj.CustomerID, obj.EmployeeID, obj.OrderDate, obj.RequiredDate, obj.ShippedDate, obj.ShipVia, obj.Freight, obj.ShipName, obj.ShipAddress, obj.ShipCity, obj.ShipRegion, obj.ShipPostalCode, obj.ShipCountry)
	End Sub

	Private Sub DeleteOrder(ByVal obj As [Order])
		Me.usp_DeleteOrder(obj.OrderID)
	End Sub

	Private Sub InsertOrder_Detail(ByVal obj As Order_Detail)
		Me.usp_InsertOrder_Detail(obj.OrderID, obj.ProductID, obj.UnitPrice, obj.Quantity, obj.Discount)
	End Sub

	Private Sub UpdateOrder_Detail(ByVal obj As Order_Detail)
		Me.usp_UpdateOrder_Detail(obj.OrderID, obj.ProductID, obj.UnitPrice, obj.Quantity, obj.Discount)
	End Sub

	Private Sub DeleteOrder_Detail(ByVal obj As Order_Detail)
		Me.usp_DeleteOrder_DetailByOrderIDandProductID(obj.OrderID, obj.ProductID)
	End Sub

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_GetCustomersByCountry")> _
	Public Function usp_GetCustomersByCountry(<System.Data.Linq.Mapping.Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String) As System.Data.Linq.ISingleResult(Of Customer)
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), country)
		Return CType(result.ReturnValue, System.Data.Linq.ISingleResult(Of Customer))
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_GetOrdersByCountry")> _
	Public Function usp_GetOrdersByCountry(<System.Data.Linq.Mapping.Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String) As System.Data.Linq.ISingleResult(Of [Order])
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), country)
		Return CType(result.ReturnValue, System.Data.Linq.ISingleResult(Of [Order]))
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_GetOrder_DetailsByCountry")> _
	Public Function usp_GetOrder_DetailsByCountry(<System.Data.Linq.Mapping.Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String) As System.Data.Linq.ISingleResult(Of Order_Detail)
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), country)
		Return CType(result.ReturnValue, System.Data.Linq.ISingleResult(Of Order_Detail))
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_GetOrdersByCustomerID")> _
	Public Function usp_GetOrdersByCustomerID(<System.Data.Linq.Mapping.Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String) As System.Data.Linq.ISingleResult(Of [Order])
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), customerID)
		Return CType(result.ReturnValue, System.Data.Linq.ISingleResult(Of [Order]))
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_GetOrder_DetailsByOrderID")> _
	Public Function usp_GetOrder_DetailsByOrderID(<System.Data.Linq.Mapping.Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer)) As System.Data.Linq.ISingleResult(Of Order_Detail)
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), orderID)
		Return CType(result.ReturnValue, System.Data.Linq.ISingleResult(Of Order_Detail))
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_GetCustomerByID")> _
	Public Function usp_GetCustomerByID(<System.Data.Linq.Mapping.Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String) As System.Data.Linq.ISingleResult(Of Customer)
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), customerID)
		Return CType(result.ReturnValue, System.Data.Linq.ISingleResult(Of Customer))
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_InsertCustomer")> _
	Public Function usp_InsertCustomer(<System.Data.Linq.Mapping.Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String, <System.Data.Linq.Mapping.Parameter(Name:="CompanyName", DbType:="NVarChar(40)")> ByVal companyName As String, <System.Data.Linq.Mapping.Parameter(Name:="ContactName", DbType:="NVarChar(30)")> ByVal contactName As String, <System.Data.Linq.Mapping.Parameter(Name:="ContactTitle", DbType:="NVarChar(30)")> ByVal contactTitle As String, <System.Data.Linq.Mapping.Parameter(Name:="Address", DbType:="NVarChar(60)")> ByVal address As String, <System.Data.Linq.Mapping.Parameter(Name:="City", DbType:="NVarChar(15)")> ByVal city As String, <System.Data.Linq.Mapping.Parameter(Name:="Region", DbType:="NVarChar(15)")> ByVal region As String, <System.Data.Linq.Mapping.Parameter(Name:="PostalCode", DbType:="NVarChar(10)")> ByVal postalCode As String, <System.Data.Linq.Mapping.Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String, <System.Data.Linq.Mapping.Parameter(Name:="Phone", DbType:="NVarChar(24)")> ByVal phone As String, <System.Data.Linq.Mapping.Parameter(Name:="Fax", DbType:="NVarChar(24)")> ByVal fax As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), customerID, companyName, contactName, contactTitle, address, city, region, postalCode, country, phone, fax)
		Return CType(result.ReturnValue, Integer)
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_UpdateCustomer")> _
	Public Function usp_UpdateCustomer(<System.Data.Linq.Mapping.Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String, <System.Data.Linq.Mapping.Parameter(Name:="CompanyName", DbType:="NVarChar(40)")> ByVal companyName As String, <System.Data.Linq.Mapping.Parameter(Name:="ContactName", DbType:="NVarChar(30)")> ByVal contactName As String, <System.Data.Linq.Mapping.Parameter(Name:="ContactTitle", DbType:="NVarChar(30)")> ByVal contactTitle As String, <System.Data.Linq.Mapping.Parameter(Name:="Address", DbType:="NVarChar(60)")> ByVal address As String, <System.Data.Linq.Mapping.Parameter(Name:="City", DbType:="NVarChar(15)")> ByVal city As String, <System.Data.Linq.Mapping.Parameter(Name:="Region", DbType:="NVarChar(15)")> ByVal region As String, <System.Data.Linq.Mapping.Parameter(Name:="PostalCode", DbType:="NVarChar(10)")> ByVal postalCode As String, <System.Data.Linq.Mapping.Parameter(Name:="Country", DbType:="NVarChar(15)")> ByVal country As String, <System.Data.Linq.Mapping.Parameter(Name:="Phone", DbType:="NVarChar(24)")> ByVal phone As String, <System.Data.Linq.Mapping.Parameter(Name:="Fax", DbType:="NVarChar(24)")> ByVal fax As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), customerID, companyName, contactName, contactTitle, address, city, region, postalCode, country, phone, fax)
		Return CType(result.ReturnValue, Integer)
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_DeleteCustomer")> _
	Public Function usp_DeleteCustomer(<System.Data.Linq.Mapping.Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), customerID)
		Return CType(result.ReturnValue, Integer)
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_DeleteOrder_DetailByOrderIDandProductID")> _
	Public Function usp_DeleteOrder_DetailByOrderIDandProductID(<System.Data.Linq.Mapping.Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="ProductID", DbType:="Int")> ByVal productID As System.Nullable(Of Integer)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), orderID, productID)
		Return CType(result.ReturnValue, Integer)
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_InsertOrder")> _
	Public Function usp_InsertOrder(<System.Data.Linq.Mapping.Parameter(Name:="OrderID", DbType:="Int")> ByRef orderID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String, <System.Data.Linq.Mapping.Parameter(Name:="EmployeeID", DbType:="Int")> ByVal employeeID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="OrderDate", DbType:="DateTime")> ByVal orderDate As System.Nullable(Of Date), <System.Data.Linq.Mapping.Parameter(Name:="RequiredDate", DbType:="DateTime")> ByVal requiredDate As System.Nullable(Of Date), <System.Data.Linq.Mapping.Parameter(Name:="ShippedDate", DbType:="DateTime")> ByVal shippedDate As System.Nullable(Of Date), <System.Data.Linq.Mapping.Parameter(Name:="ShipVia", DbType:="Int")> ByVal shipVia As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="Freight", DbType:="Money")> ByVal freight As System.Nullable(Of Decimal), <System.Data.Linq.Mapping.Parameter(Name:="ShipName", DbType:="NVarChar(40)")> ByVal shipName As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipAddress", DbType:="NVarChar(60)")> ByVal shipAddress As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipCity", DbType:="NVarChar(15)")> ByVal shipCity As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipRegion", DbType:="NVarChar(15)")> ByVal shipRegion As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipPostalCode", DbType:="NVarChar(10)")> ByVal shipPostalCode As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipCountry", DbType:="NVarChar(15)")> ByVal shipCountry As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), orderID, customerID, employeeID, orderDate, requiredDate, shippedDate, shipVia, freight, shipName, shipAddress, shipCity, shipRegion, shipPostalCode, shipCountry)
		orderID = CType(result.GetParameterValue(0), System.Nullable(Of Integer))
		Return CType(result.ReturnValue, Integer)
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_InsertOrder_Detail")> _
	Public Function usp_InsertOrder_Detail(<System.Data.Linq.Mapping.Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="ProductID", DbType:="Int")> ByVal productID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="UnitPrice", DbType:="Money")> ByVal unitPrice As System.Nullable(Of Decimal), <System.Data.Linq.Mapping.Parameter(Name:="Quantity", DbType:="SmallInt")> ByVal quantity As System.Nullable(Of Short), <System.Data.Linq.Mapping.Parameter(Name:="Discount", DbType:="Real")> ByVal discount As System.Nullable(Of Single)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), orderID, productID, unitPrice, quantity, discount)
		Return CType(result.ReturnValue, Integer)
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_UpdateOrder")> _
	Public Function usp_UpdateOrder(<System.Data.Linq.Mapping.Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="CustomerID", DbType:="NChar(5)")> ByVal customerID As String, <System.Data.Linq.Mapping.Parameter(Name:="EmployeeID", DbType:="Int")> ByVal employeeID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="OrderDate", DbType:="DateTime")> ByVal orderDate As System.Nullable(Of Date), <System.Data.Linq.Mapping.Parameter(Name:="RequiredDate", DbType:="DateTime")> ByVal requiredDate As System.Nullable(Of Date), <System.Data.Linq.Mapping.Parameter(Name:="ShippedDate", DbType:="DateTime")> ByVal shippedDate As System.Nullable(Of Date), <System.Data.Linq.Mapping.Parameter(Name:="ShipVia", DbType:="Int")> ByVal shipVia As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="Freight", DbType:="Money")> ByVal freight As System.Nullable(Of Decimal), <System.Data.Linq.Mapping.Parameter(Name:="ShipName", DbType:="NVarChar(40)")> ByVal shipName As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipAddress", DbType:="NVarChar(60)")> ByVal shipAddress As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipCity", DbType:="NVarChar(15)")> ByVal shipCity As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipRegion", DbType:="NVarChar(15)")> ByVal shipRegion As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipPostalCode", DbType:="NVarChar(10)")> ByVal shipPostalCode As String, <System.Data.Linq.Mapping.Parameter(Name:="ShipCountry", DbType:="NVarChar(15)")> ByVal shipCountry As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), orderID, customerID, employeeID, orderDate, requiredDate, shippedDate, shipVia, freight, shipName, shipAddress, shipCity, shipRegion, shipPostalCode, shipCountry)
		Return CType(result.ReturnValue, Integer)
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_UpdateOrder_Detail")> _
	Public Function usp_UpdateOrder_Detail(<System.Data.Linq.Mapping.Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="ProductID", DbType:="Int")> ByVal productID As System.Nullable(Of Integer), <System.Data.Linq.Mapping.Parameter(Name:="UnitPrice", DbType:="Money")> ByVal unitPrice As System.Nullable(Of Decimal), <System.Data.Linq.Mapping.Parameter(Name:="Quantity", DbType:="SmallInt")> ByVal quantity As System.Nullable(Of Short), <System.Data.Linq.Mapping.Parameter(Name:="Discount", DbType:="Real")> ByVal discount As System.Nullable(Of Single)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), orderID, productID, unitPrice, quantity, discount)
		Return CType(result.ReturnValue, Integer)
	End Function

	<System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.usp_DeleteOrder")> _
	Public Function usp_DeleteOrder(<System.Data.Linq.Mapping.Parameter(Name:="OrderID", DbType:="Int")> ByVal orderID As System.Nullable(Of Integer)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(), MethodInfo), orderID)
		Return CType(result.ReturnValue, Integer)
	End Function
End Class
