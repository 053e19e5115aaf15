' Inserts customer rows into the Cargo table and loads query results into a DataSet. The
' constructor opens one SqlConnection shared by both methods. SetCargo closes it after its insert,
' while the adapter in GetCustomers opens and closes it itself when closed. CustList returns the
' filled CustTable, so GetCustomers must run first.
Imports System.Data.SqlClient


Public Class Cargo

  Private dstCargo As DataSet
  Private cnn As SqlConnection
  Private cmd As SqlCommand
  Private sql As String

  Public Sub New()

    cnn = New SqlConnection() 'Se establece la coneccion con la base de datos
    cnn.ConnectionString = "workstation id=WORKSTATION1;packet size=4096;integrated security=SSPI;data source=""DBSERVER\SHELL"";persist security info=True;initial catalog=Net" 'Se abre la base de datos
    cnn.Open()

  End Sub

  Public Sub SetCargo(ByVal customerId As Integer, ByVal firstName As String, ByVal lastName As String, ByVal companyName As String, ByVal email As String, ByVal address As String)

        Try

          sql = ""
          sql = "INSERT INTO Cargo(CustomerID, FirstName, LastName, CompanyName, Email, Address) VALUES (@CustomerID, @FirstName, @LastName, @CompanyName, @Email, @Address)"
          cmd = New SqlCommand(sql, cnn)
          cmd.Parameters.Add("@CustomerID", CStr(customerId))
          ' A parameter whose value is Nothing is not sent at all, so missing strings are passed
          ' as DBNull to store NULL instead.
          cmd.Parameters.Add("@FirstName", IIf(firstName Is Nothing, DBNull.Value, firstName))
          cmd.Parameters.Add("@LastName", IIf(lastName Is Nothing, DBNull.Value, lastName))
          cmd.Parameters.Add("@CompanyName", IIf(companyName Is Nothing, DBNull.Value, companyName))
          cmd.Parameters.Add("@Email", IIf(email Is Nothing, DBNull.Value, email))
          cmd.Parameters.Add("@Address", IIf(address Is Nothing, DBNull.Value, address))
          cmd.ExecuteNonQuery()

        Catch
          MsgBox("Se ha producido un error al tratar de grabar los datos, contacte con su proveedor", MsgBoxStyle.Critical)
        Finally
          ' Runs whether the insert succeeded or failed, leaving the shared connection closed.
          cnn.Close()
        End Try

  End Sub

  Public Sub GetCustomers(ByVal sql As String)

	  Dim myDataAdapter As New SqlDataAdapter(sql, cnn)
	  dstCargo = New DataSet()
	  myDataAdapter.Fill(dstCargo, "CustTable")

  End Sub

  Public ReadOnly Property CustList() As DataTable
    Get
      CustList = dstCargo.Tables("CustTable")
    End Get
  End Property

End Class
