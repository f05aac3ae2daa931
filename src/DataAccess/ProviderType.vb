Namespace DataAccess
    ''' <summary>
    ''' Specifies the data provider
    ''' </summary>
    Public Enum ProviderType
        ''' <summary>
        ''' When specified, type Sql is used (recommended)
        ''' </summary>
        Sql = 1
        ''' <summary>
        ''' When specified, Microsoft OleDbType is used
        ''' </summary>
        OleDb = 2
    End Enum
End Namespace
