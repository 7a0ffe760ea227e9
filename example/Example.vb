' Prints the customers of the country given, their orders and each order's lines, through NorthwindDataContext on the
' SQL Server stand-in: mono example/bin/Debug/net48/Example.exe Germany
Module Example

	Sub Main(ByVal args() As String)
		Dim country As String = If(args.Length > 0, args(0), "Germany")
		Using db As New NorthwindDataContext(New SqlServerStandIn("Server=127.0.0.1;User ID=root;Database=Northwind"))
			For Each customer As Customer In db.usp_GetCustomersByCountry(country)
				Console.WriteLine("{0} {1}, {2}", customer.CustomerID, customer.CompanyName, customer.City)
				For Each order As [Order] In customer.Orders
					Console.WriteLine("  order {0} of {1:yyyy-MM-dd}, freight {2}", order.OrderID, order.OrderDate, order.Freight)
					For Each line As Order_Detail In order.Order_Details
						Console.WriteLine("    product {0}: {1} x {2} less {3:P0}", line.ProductID, line.Quantity, line.UnitPrice, line.Discount)
					Next
				Next
			Next
		End Using
	End Sub
End Module
