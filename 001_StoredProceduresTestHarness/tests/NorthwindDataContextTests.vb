' The jobs of NorthwindDataContext, run on the SQL Server stand-in; each test makes its own rows, in a country of its own.
Public Class NorthwindDataContextTests

	''' <summary>
	''' Each call gives a new context on a new connection, so a later context reads rows from the
	''' database instead of objects an earlier context already tracks.
	''' </summary>
	Private Shared Function Open() As NorthwindDataContext
		Return New NorthwindDataContext(New SqlServerStandIn("Server=127.0.0.1;User ID=root;Database=Northwind"))
	End Function

	''' <summary>
	''' Takes the first length hex digits of a new GUID in upper case, so NewKey(5) gives five
	''' characters from 0-9 and A-F; length must not exceed 32, or Substring throws.
	''' </summary>
	Private Shared Function NewKey(ByVal length As Integer) As String
		Return Guid.NewGuid().ToString("N").Substring(0, length).ToUpperInvariant()
	End Function

	' Adds, with SubmitChanges, a customer of a new country and, unless told not to, an order of two lines.
	Private Shared Function AddCustomer(Optional ByVal withOrder As Boolean = True) As Customer
		' The country is "T" plus 14 random characters, 15 in all, and new on each call, so
		' filters by country find only this customer's rows.
		Dim customer As New Customer With {.CustomerID = NewKey(5), .CompanyName = "Test Company", .City = "Testville", .Country = "T" & NewKey(14)}
		Using db As NorthwindDataContext = Open()
			db.Customers.InsertOnSubmit(customer)
			' Submitted first so the customer row exists before the order that refers to it goes
			' in.
			db.SubmitChanges()
			If withOrder Then
				Dim order As New [Order] With {.CustomerID = customer.CustomerID, .OrderDate = #8/25/1997#, .Freight = 29.46D, .ShipCountry = customer.Country}
				db.Orders.InsertOnSubmit(order)
				' This submit fills order.OrderID from the generated key; the lines below copy
				' that value, so they can't be in the same submit.
				db.SubmitChanges()
				' Product 28 at 45.6 times 15 with a 0.25 discount; product 39 below at 18 times
				' 21 keeps Discount at 0.
				db.Order_Details.InsertOnSubmit(New Order_Detail With {.OrderID = order.OrderID, .ProductID = 28, .UnitPrice = 45.6D, .Quantity = 15, .Discount = 0.25F})
				db.Order_Details.InsertOnSubmit(New Order_Detail With {.OrderID = order.OrderID, .ProductID = 39, .UnitPrice = 18D, .Quantity = 21})
				db.SubmitChanges()
			End If
		End Using
		Return customer
	End Function

	Private Shared Function OrderOf(ByVal customer As Customer) As [Order]
		Using db As NorthwindDataContext = Open()
			' Single throws unless the customer has exactly one order.
			Return db.usp_GetOrdersByCustomerID(customer.CustomerID).Single()
		End Using
	End Function

	<Fact> _
	Public Sub QueriesTheTablesWithLinq()
		Dim customer As Customer = AddCustomer()
		Using db As NorthwindDataContext = Open()
			' A count of 1 shows that the country made by AddCustomer belongs to no other
			' customer.
			Assert.Equal(1, db.Customers.Where(Function(c) c.Country = customer.Country).Count())
			Assert.Equal("Test Company", db.Customers.First(Function(c) c.CustomerID = customer.CustomerID).CompanyName)
			Dim order As [Order] = db.Orders.First(Function(o) o.CustomerID = customer.CustomerID)
			Assert.Equal(29.46D, order.Freight.Value)
			Assert.Equal(2, db.Order_Details.Count(Function(d) d.OrderID = order.OrderID))
		End Using
	End Sub

	<Fact> _
	Public Sub GetsTheRowsOfOneCountryOnly()
		Dim customer As Customer = AddCustomer()
		' A second customer in another country, whose rows the by-country procedures must leave
		' out.
		AddCustomer()
		Using db As NorthwindDataContext = Open()
			Assert.Equal(customer.CustomerID, db.usp_GetCustomersByCountry(customer.Country).Single().CustomerID)
			Dim order As [Order] = db.usp_GetOrdersByCountry(customer.Country).Single()
			Assert.Equal(customer.CustomerID, order.CustomerID)
			Dim lines As List(Of Order_Detail) = db.usp_GetOrder_DetailsByCountry(customer.Country).ToList()
			' Sorted first so the check doesn't depend on the order in which the procedure returns
			' the lines.
			Assert.Equal({28, 39}, lines.Select(Function(d) d.ProductID).OrderBy(Function(id) id))
			Assert.All(lines, Sub(d) Assert.Equal(order.OrderID, d.OrderID))
			' A newly made country matches no customer, and the procedure gives an empty result
			' rather than an error.
			Assert.Empty(db.usp_GetCustomersByCountry("T" & NewKey(14)))
		End Using
	End Sub

	<Fact> _
	Public Sub GetsByCustomerAndOrderID()
		Dim customer As Customer = AddCustomer()
		Using db As NorthwindDataContext = Open()
			Dim found As Customer = db.usp_GetCustomerByID(customer.CustomerID).Single()
			Assert.Equal("Testville", found.City)
			Assert.Empty(db.usp_GetCustomerByID(NewKey(5)))
			Dim order As [Order] = db.usp_GetOrdersByCustomerID(customer.CustomerID).Single()
			Assert.Equal(#8/25/1997#, order.OrderDate.Value)
			Dim line As Order_Detail = db.usp_GetOrder_DetailsByOrderID(order.OrderID).Single(Function(d) d.ProductID = 28)
			Assert.Equal(45.6D, line.UnitPrice)
			Assert.Equal(15S, line.Quantity)
			Assert.Equal(0.25F, line.Discount)
			' An OrderID with no lines gives an empty result.
			Assert.Empty(db.usp_GetOrder_DetailsByOrderID(-1))
		End Using
	End Sub

	<Fact> _
	Public Sub ChangesAndRemovesCustomers()
		' No order is added, so the customer is the only row the delete at the end has to remove.
		Dim customer As Customer = AddCustomer(False)
		Using db As NorthwindDataContext = Open()
			Dim found As Customer = db.Customers.Single(Function(c) c.CustomerID = customer.CustomerID)
			found.CompanyName = "Renamed"
			found.Phone = "030-0074321"
			db.SubmitChanges()
		End Using
		' A second context, so the values checked come from the database and not from the object
		' changed above.
		Using db As NorthwindDataContext = Open()
			Dim found As Customer = db.usp_GetCustomerByID(customer.CustomerID).Single()
			Assert.Equal("Renamed", found.CompanyName)
			Assert.Equal("030-0074321", found.Phone)
			' City still holds its first value, since SubmitChanges writes only the members that
			' changed.
			Assert.Equal("Testville", found.City)
			db.Customers.DeleteOnSubmit(found)
			db.SubmitChanges()
			Assert.Empty(db.usp_GetCustomerByID(customer.CustomerID))
		End Using
	End Sub

	<Fact> _
	Public Sub AddsChangesAndRemovesOrders()
		Dim customer As Customer = AddCustomer(False)
		Dim order As New [Order] With {.CustomerID = customer.CustomerID, .EmployeeID = 4, .ShipVia = 2, .ShipCity = "Berlin"}
		Using db As NorthwindDataContext = Open()
			db.Orders.InsertOnSubmit(order)
			db.SubmitChanges()
		End Using
		' The insert's SubmitChanges filled order.OrderID, and the procedure must return that same
		' row.
		Assert.Equal(order.OrderID, OrderOf(customer).OrderID)
		Using db As NorthwindDataContext = Open()
			Dim found As [Order] = db.Orders.Single(Function(o) o.OrderID = order.OrderID)
			found.Freight = 8.85D
			found.ShippedDate = #4/16/1997#
			db.SubmitChanges()
		End Using
		Dim changed As [Order] = OrderOf(customer)
		Assert.Equal(8.85D, changed.Freight.Value)
		Assert.Equal(#4/16/1997#, changed.ShippedDate.Value)
		Assert.Equal("Berlin", changed.ShipCity)
		Using db As NorthwindDataContext = Open()
			' The order is fetched inside this context because DeleteOnSubmit needs an entity the
			' context tracks.
			db.Orders.DeleteOnSubmit(db.Orders.Single(Function(o) o.OrderID = order.OrderID))
			db.SubmitChanges()
			Assert.Empty(db.usp_GetOrdersByCustomerID(customer.CustomerID))
		End Using
	End Sub

	<Fact> _
	Public Sub ChangesAndRemovesOrderLines()
		Dim order As [Order] = OrderOf(AddCustomer())
		Using db As NorthwindDataContext = Open()
			' Both the change and the delete go to the database in the one SubmitChanges below.
			db.Order_Details.Single(Function(d) d.OrderID = order.OrderID AndAlso d.ProductID = 39).Quantity = 7
			db.Order_Details.DeleteOnSubmit(db.Order_Details.Single(Function(d) d.OrderID = order.OrderID AndAlso d.ProductID = 28))
			db.SubmitChanges()
			Dim line As Order_Detail = db.usp_GetOrder_DetailsByOrderID(order.OrderID).Single()
			Assert.Equal(39, line.ProductID)
			Assert.Equal(7S, line.Quantity)
			Assert.Equal(18D, line.UnitPrice)
		End Using
	End Sub

	<Fact> _
	Public Sub NavigatesFromCustomerToOrdersToLinesAndBack()
		Dim customer As Customer = AddCustomer()
		' A second customer with its own order, so Customer.Orders must keep to the first
		' customer's rows.
		AddCustomer()
		Using db As NorthwindDataContext = Open()
			Dim order As [Order] = db.usp_GetOrdersByCustomerID(customer.CustomerID).Single()
			Assert.Equal("Test Company", order.Customer.CompanyName)
			' Same passes because one context keeps one object per key, so the order reached
			' through Customer.Orders is the object the procedure returned.
			Assert.Same(order, order.Customer.Orders.Single())
			Assert.Equal({28, 39}, order.Order_Details.Select(Function(d) d.ProductID).OrderBy(Function(id) id))
			Assert.All(order.Order_Details, Sub(d) Assert.Equal(order.OrderID, d.OrderID))
		End Using
	End Sub

	<Fact> _
	Public Sub FailedSubmitLeavesNothingBehind()
		Dim good As New Customer With {.CustomerID = NewKey(5), .CompanyName = "Good", .Country = "T" & NewKey(14)}
		Using db As NorthwindDataContext = Open()
			db.Customers.InsertOnSubmit(good)
			' The second customer has no CompanyName; the test expects this submit to throw, and
			' the check below expects the first insert gone too, since SubmitChanges runs its
			' statements in one transaction.
			db.Customers.InsertOnSubmit(New Customer With {.CustomerID = NewKey(5), .Country = good.Country})
			Assert.ThrowsAny(Of Exception)(Sub() db.SubmitChanges())
		End Using
		Using db As NorthwindDataContext = Open()
			Assert.Empty(db.usp_GetCustomersByCountry(good.Country))
		End Using
	End Sub
End Class
