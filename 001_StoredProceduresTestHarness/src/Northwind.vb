''' <summary>
''' Maps the Customers, Orders and Order Details tables to LINQ to SQL entity classes through Table,
''' Column and Association attributes. A customer holds an EntitySet of its orders, and an order
''' holds an EntitySet of its lines plus an EntityRef back to its customer. The associations join on
''' CustomerID and on OrderID, and LINQ to SQL fills the private fields named as Storage in each
''' Association. Order lines are keyed by OrderID and ProductID together, so one order has at most
''' one line per product.
''' </summary>
<Table(Name:="dbo.Customers")> _
Public Class Customer

	''' <summary>
	''' Created with the object, so Orders gives an empty set rather than Nothing before any load;
	''' the Storage name in the Association must match this field's name.
	''' </summary>
	Private _Orders As New EntitySet(Of [Order])

	<Column(IsPrimaryKey:=True)> _
	Public Property CustomerID As String

	<Column()> _
	Public Property CompanyName As String

	<Column()> _
	Public Property ContactName As String

	<Column()> _
	Public Property ContactTitle As String

	<Column()> _
	Public Property Address As String

	<Column()> _
	Public Property City As String

	<Column()> _
	Public Property Region As String

	<Column()> _
	Public Property PostalCode As String

	<Column()> _
	Public Property Country As String

	<Column()> _
	Public Property Phone As String

	<Column()> _
	Public Property Fax As String

	<Association(Storage:="_Orders", ThisKey:="CustomerID", OtherKey:="CustomerID")> _
	Public ReadOnly Property Orders() As EntitySet(Of [Order])
		Get
			Return Me._Orders
		End Get
	End Property
End Class

<Table(Name:="dbo.Orders")> _
Public Class [Order]

	Private _Order_Details As New EntitySet(Of Order_Detail)

	''' <summary>
	''' EntityRef is a structure left at its default here, so Customer gives Nothing on an order
	''' built in code; on an order read through a context, LINQ to SQL loads the customer when
	''' Customer is first read.
	''' </summary>
	Private _Customer As EntityRef(Of Customer)

	''' <summary>
	''' IsDbGenerated makes SubmitChanges read the new key back after the insert, so OrderID stays 0
	''' until the order is submitted.
	''' </summary>
	<Column(IsPrimaryKey:=True, IsDbGenerated:=True)> _
	Public Property OrderID As Integer

	<Column()> _
	Public Property CustomerID As String

	<Column()> _
	Public Property EmployeeID As System.Nullable(Of Integer)

	<Column()> _
	Public Property OrderDate As System.Nullable(Of Date)

	<Column()> _
	Public Property RequiredDate As System.Nullable(Of Date)

	<Column()> _
	Public Property ShippedDate As System.Nullable(Of Date)

	<Column()> _
	Public Property ShipVia As System.Nullable(Of Integer)

	<Column()> _
	Public Property Freight As System.Nullable(Of Decimal)

	<Column()> _
	Public Property ShipName As String

	<Column()> _
	Public Property ShipAddress As String

	<Column()> _
	Public Property ShipCity As String

	<Column()> _
	Public Property ShipRegion As String

	<Column()> _
	Public Property ShipPostalCode As String

	<Column()> _
	Public Property ShipCountry As String

	<Association(Storage:="_Order_Details", ThisKey:="OrderID", OtherKey:="OrderID")> _
	Public ReadOnly Property Order_Details() As EntitySet(Of Order_Detail)
		Get
			Return Me._Order_Details
		End Get
	End Property

	''' <summary>
	''' IsForeignKey marks this side as holding the key: Orders.CustomerID points at
	''' Customers.CustomerID.
	''' </summary>
	<Association(Storage:="_Customer", ThisKey:="CustomerID", OtherKey:="CustomerID", IsForeignKey:=True)> _
	Public ReadOnly Property Customer() As Customer
		Get
			Return Me._Customer.Entity
		End Get
	End Property
End Class

''' <summary>
''' The brackets are needed because the table name contains a space.
''' </summary>
<Table(Name:="dbo.[Order Details]")> _
Public Class Order_Detail

	''' <summary>
	''' OrderID and ProductID together form the key; neither is unique alone.
	''' </summary>
	<Column(IsPrimaryKey:=True)> _
	Public Property OrderID As Integer

	<Column(IsPrimaryKey:=True)> _
	Public Property ProductID As Integer

	<Column()> _
	Public Property UnitPrice As Decimal

	<Column()> _
	Public Property Quantity As Short

	<Column()> _
	Public Property Discount As Single
End Class
