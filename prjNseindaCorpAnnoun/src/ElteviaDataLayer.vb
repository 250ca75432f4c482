Imports System.Data.SqlClient
Imports System.Text

Public Class ElteviaDataLayer
    ''' <summary>
    ''' Runs a text command that takes no parameters, on a connection that is opened and disposed
    ''' within this call. Any SQL or connection error reaches the caller unchanged, because the
    ''' catch only rethrows.
    ''' </summary>
    Public Sub ExecuteElteviaDB(ByVal query As String)
        Try
            Using connection As New SqlConnection(habotCons)
                connection.Open()
                Using command As New SqlCommand(query, connection)
                    command.CommandType = CommandType.Text
                    command.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Each call opens its own connection, so statements sent by separate calls never share a
    ''' transaction.
    ''' </summary>
    Private Sub ExecuteElteviaDBWithParameters(ByVal query As String, ByVal ParamArray parameters As SqlParameter())
        Using connection As New SqlConnection(habotCons)
            connection.Open()
            Using command As New SqlCommand(query, connection)
                command.CommandType = CommandType.Text
                command.Parameters.AddRange(parameters)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    Private Shared Function TextParameter(ByVal name As String, ByVal value As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = name, .Value = If(value, String.Empty)}
    End Function
    ''' <summary>
    ''' SqlDataAdapter.Fill opens and closes the connection itself, so no explicit Open is needed.
    ''' With no rows, the table comes back with columns but empty.
    ''' </summary>
    Public Function FetchDatatableWeb(ByVal _sQuery As String) As DataTable
        Try
            Dim dt As New DataTable
            Using oconn As New SqlConnection(habotCons)
                Using oadp As New SqlDataAdapter(_sQuery, oconn)
                    oadp.Fill(dt)
                End Using
            End Using
            Return dt
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns three tables in statement order. Table 0 holds the vendor row plus the server date
    ''' in style 106. Table 1 holds that vendor's access-control rows for software ID 5. Table 2
    ''' holds the software-master row with ID 5. Callers must index the tables in this order.
    ''' </summary>
    Public Function FetchSoftwareAccess(ByVal MemberCode As String, ByVal SerialNo As String) As DataSet
        Try
            Dim sbQuery As New StringBuilder
            sbQuery.Append("Select *, convert(varchar, getdate(), 106) as ServerDate ")
            sbQuery.Append(" From dbo.tb_VendorMaster Where SerialNo = @SerialNo and membercode = @MemberCode;")
            sbQuery.Append(" Select * from dbo.tb_VendorAccessControl va ")
            sbQuery.Append(" inner join dbo.tb_VendorMaster vm on vm.id=va.membercodeID ")
            sbQuery.Append(" Where softwareID =" + CStr(5) + " and SerialNo = @SerialNo and membercode = @MemberCode;")
            sbQuery.Append(" Select * from dbo.tb_SoftwareMaster Where ID = " + CStr(5) + ";")
            ' A Nothing member code becomes "" here; TextParameter does the same for a Nothing
            ' SerialNo.
            Return FetchDataSetWebWithParameters(sbQuery.ToString, TextParameter("@SerialNo", SerialNo), TextParameter("@MemberCode", If(IsNothing(MemberCode), "", MemberCode)))
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Works like FetchDatatableWeb, except that each result set of a multi-statement query becomes
    ''' its own table, in order.
    ''' </summary>
    Public Function FetchDataSetWeb(ByVal _sQuery As String) As DataSet
        Try
            Dim ds As New DataSet
            Using oconn As New SqlConnection(habotCons)
                Using oadp As New SqlDataAdapter(_sQuery, oconn)
                    oadp.Fill(ds)
                End Using
            End Using
            Return ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FetchDataSetWebWithParameters(ByVal _sQuery As String, ByVal ParamArray parameters As SqlParameter()) As DataSet
        Dim ds As New DataSet
        Using oconn As New SqlConnection(habotCons)
            Using oadp As New SqlDataAdapter(_sQuery, oconn)
                oadp.SelectCommand.Parameters.AddRange(parameters)
                oadp.Fill(ds)
            End Using
        End Using
        Return ds
    End Function
    Public Sub AddSoftwareVendor(ByVal MemberCode As String, ByVal CompanyName As String, ByVal ContactName As String, ByVal SerialNo As String)
        Try
            Dim id As Integer
            ' Both branches select exactly one scalar. The insert branch returns @@Identity of the
            ' new row. The other branch returns the ID of the row matched by SerialNo alone.
            Dim query As String = "IF Not Exists (Select 1 from dbo.tb_VendorMaster where MemberCode = @MemberCode and SerialNo = @SerialNo) begin " + _
                                "Insert into dbo.tb_VendorMaster (MemberCode, SerialNo, CompanyName, ContactName) Values (@MemberCode, @TrimmedSerialNo, " + _
                                "@CompanyName, @ContactName) Select @@Identity End Else Begin Select ID from dbo.tb_VendorMaster Where SerialNo = @SerialNo End"
            Using connection As New SqlConnection(habotCons)
                connection.Open()
                Using command As New SqlCommand(query, connection)
                    command.Parameters.Add(TextParameter("@MemberCode", MemberCode))
                    command.Parameters.Add(TextParameter("@SerialNo", SerialNo))
                    ' The existence check and the lookup compare the serial as passed, while the
                    ' inserted row stores it trimmed.
                    command.Parameters.Add(TextParameter("@TrimmedSerialNo", SerialNo.Trim()))
                    command.Parameters.Add(TextParameter("@CompanyName", CompanyName))
                    command.Parameters.Add(TextParameter("@ContactName", ContactName))
                    ' CInt converts the numeric identity to Integer. If the lookup returns no row,
                    ' ExecuteScalar yields Nothing and CInt gives 0.
                    id = CInt(command.ExecuteScalar)
                End Using
            End Using
            ' Seeds an access-control row for the vendor ID just obtained. It has an empty
            ' activation number, an encrypted "dd-MMM-yyyy" validity window from now to one day
            ' later, and IsActive 0.
            AddVendorSoftwareDetails(id, "", EncryptText(DateTime.Now.ToString("dd-MMM-yyyy")), EncryptText(DateAdd(DateInterval.Day, 1, DateTime.Now).ToString("dd-MMM-yyyy")), 0)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Inserts only when this member has no row for software ID 5, so repeated registration leaves
    ''' the existing row untouched. Numeric values are concatenated into the SQL text; only the
    ''' three text values are bound.
    ''' </summary>
    Public Sub AddVendorSoftwareDetails(ByVal MemberCodeID As Integer, ByVal ActNo As String, ByVal fromDate As String, ByVal toDate As String, ByVal IsActive As Long)
        Try
            sQuery = New StringBuilder
            sQuery.Append("IF Not Exists (Select 1 from dbo.tb_VendorAccessControl where MemberCodeID = '" + CStr(MemberCodeID) + "' and SoftwareID = " + CStr(5) + ") begin " +
                               "Insert into dbo.tb_VendorAccessControl (SoftwareID, MemberCodeID, ActNo, FromDate, ToDate, IsActive)")
            sQuery.Append(" Values (" + CStr(5) + ", " + CStr(MemberCodeID) + ", @ActNo, " +
                               "@FromDate, @ToDate, " + CStr(IsActive) + ") End")
            ExecuteElteviaDBWithParameters(sQuery.ToString, TextParameter("@ActNo", ActNo), TextParameter("@FromDate", fromDate), TextParameter("@ToDate", toDate))
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the single row keyed by Id and also sets its SoftwareID to 5. ActNo and the dates
    ''' are stored exactly as given, so callers must pass them already in stored form.
    ''' </summary>
    Public Sub UpdateRegistrationOnWeb(ByVal Id As Integer, ByVal SerialNo As String, ByVal ActNo As String, ByVal fromDate As String, ByVal toDate As String, _
                                       ByVal IsActive As Long)
        Try
            sQuery = New StringBuilder
            sQuery.Append("Update dbo.tb_VendorAccessControl")
            sQuery.Append(" SET ActNo = @ActNo")
            sQuery.Append(" , FromDate = @FromDate")
            sQuery.Append(" , ToDate = @ToDate")
            sQuery.Append(" , IsActive = " + CStr(IsActive))
            sQuery.Append(" , SoftwareID= " + CStr(5))
            sQuery.Append(" Where ID= " + CStr(Id))
            ExecuteElteviaDBWithParameters(sQuery.ToString, TextParameter("@ActNo", ActNo), TextParameter("@FromDate", fromDate), TextParameter("@ToDate", toDate))
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The plain code is written through WriteSerialNoCodeActivationCode first. The database stores
    ''' only the encrypted code and sets IsActive to 1. If the write throws, the update never runs.
    ''' </summary>
    Public Sub UpdateActivationCode(ByVal ActNoCode As String)
        Try
            WriteSerialNoCodeActivationCode(ActNoCode)
            sQuery = New StringBuilder
            sQuery.Append("Update dbo.tb_VendorAccessControl")
            sQuery.Append(" SET ActNo = @ActNo , IsActive = 1")
            ' MemberCodeID is read from the shared CompanyDetails state, which must be filled
            ' before this call.
            sQuery.Append(" Where SoftwareID= " + CStr(5) + " and MemberCodeID = " + CStr(CompanyDetails.MemberCodeID))
            ExecuteElteviaDBWithParameters(sQuery.ToString, TextParameter("@ActNo", EncryptText(ActNoCode)))
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Reads the first row the procedure returns for the current VendoreAccessID and copies ID,
    ''' Balance and Recharge into CompanyDetails, treating NULL as 0. With no row, CompanyDetails
    ''' keeps its previous values and the result is False.
    ''' </summary>
    Public Function CheckRemainingPdf() As Boolean
        Try
            Dim dt As DataTable
            dt = FetchDatatableWeb("dbo.stp_DBEltevia 2,'" + CStr(CompanyDetails.VendoreAccessID) + "'")
            If dt.Rows.Count > 0 Then
                CompanyDetails.PdfID = dt.Rows(0).Item("ID")
                If Not IsDBNull(dt.Rows(0).Item("Balance")) Then
                    CompanyDetails.PdfBalance = dt.Rows(0).Item("Balance")
                Else
                    CompanyDetails.PdfBalance = 0
                End If
                If Not IsDBNull(dt.Rows(0).Item("Recharge")) Then
                    CompanyDetails.PdfRecharge = dt.Rows(0).Item("Recharge")
                Else
                    CompanyDetails.PdfRecharge = 0
                End If
                ' Both values must be non-zero. For example, Balance 12 with Recharge 0 gives
                ' False, and Balance 12 with Recharge 50 gives True.
                If CompanyDetails.PdfRecharge = 0 Then Return False
                If CompanyDetails.PdfBalance = 0 Then Return False
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The new balance comes from the cached CompanyDetails.PdfBalance rather than the stored
    ''' value, so CheckRemainingPdf must have run first. For example, a cached 10 with 3 consumed
    ''' writes Balance = 10 - 3, which is 7.
    ''' </summary>
    Public Sub BalanceDeduction(ByVal pdfConsumed As Long)
        Try
            Dim sQuery As String
            sQuery = "UPDATE tb_PdfRecharge Set Balance = " + CStr(CompanyDetails.PdfBalance) + " - " + CStr(pdfConsumed) + ", ModifiedOn = getdate() Where VendorAccessID = " + CStr(CompanyDetails.VendoreAccessID) + " And ID = " + CStr(CompanyDetails.PdfID)
            ExecuteElteviaDB(sQuery)
            ' Reloads the cache so the zero test below sees the balance just written.
            CheckRemainingPdf()
            ' An exhausted row is deleted and the cache reloaded again, so CompanyDetails moves to
            ' the next row the procedure returns, if there is one.
            If CompanyDetails.PdfBalance = 0 Then
                sQuery = "Delete From tb_PdfRecharge Where VendorAccessID = " + CStr(CompanyDetails.VendoreAccessID) + " And ID = " + CStr(CompanyDetails.PdfID)
                ExecuteElteviaDB(sQuery)
                CheckRemainingPdf()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Sub RefillPdfs(ByVal NoOfRefillPdfs As Integer, ByVal TransactionID As Double)
        Try
            sQuery = New StringBuilder
            ' Vendor access ID, refill count and transaction ID travel as one comma-joined quoted
            ' argument. For example, 7, 100 and 555 become '7,100,555'.
            sQuery.Append("dbo.stp_DBEltevia 5,'" + CStr(CompanyDetails.VendoreAccessID) + "," + CStr(NoOfRefillPdfs) + "," + CStr(TransactionID) + "'")
            ExecuteElteviaDB(sQuery.ToString)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Function FetcheSignPdfCharge() As DataTable
        Try
            ' Reads no vendor state and changes none; it only returns the procedure's result for
            ' an empty argument.
            Return FetchDatatableWeb("dbo.stp_DBEltevia 1,''")
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
