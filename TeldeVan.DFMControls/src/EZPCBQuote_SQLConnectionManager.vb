''' <summary>
''' Gives the connection string for the database named by DatabaseNameToConnectTo, on the quote
''' server. The connection is not opened here; the caller opens and closes it.
''' </summary>
Public Class EZPCBQuote_SQLConnectionManager

#Region "Class Level Variables"
    Private m_DatabaseNameToConnectTo As String = ""
#End Region

#Region "Properties"
    ''' <summary>
    ''' The catalog to connect to, e.g. "MyPCBQuote".
    ''' </summary>
    Public Property DatabaseNameToConnectTo() As String
        Get
            Return m_DatabaseNameToConnectTo
        End Get
        Set(ByVal value As String)
            m_DatabaseNameToConnectTo = value
        End Set
    End Property

    ''' <summary>
    ''' Built the same way as the other connections to the quote server, with
    ''' DatabaseNameToConnectTo as the catalog.
    ''' </summary>
    Public ReadOnly Property MySQLConnectionString() As String
        Get
            Dim builder As New SqlClient.SqlConnectionStringBuilder
            builder.DataSource = "sql.quotes.example"
            builder.UserID = "DB_USER"
            builder.Password = "DB_PASSWORD"
            builder.InitialCatalog = m_DatabaseNameToConnectTo
            builder.IntegratedSecurity = False
            Return builder.ConnectionString
        End Get
    End Property
#End Region

End Class
