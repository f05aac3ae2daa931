Namespace DataAccess
    ''' <summary>
    ''' A named value handed to ADataHelper. A Nothing value is kept as DBNull.Value. DbType reads
    ''' DbType.Object unless the parameter was built with a type, and only a given type is passed on.
    ''' </summary>
    Public Class Parameter
        Implements IDbDataParameter

        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.ParameterName = name
            Me.Value = If(value, DBNull.Value)
        End Sub

        Public Sub New(ByVal name As String, ByVal type As DbType, ByVal value As Object)
            Me.New(name, value)
            Me.DbType = type
        End Sub

        Public Property ParameterName As String Implements IDataParameter.ParameterName
        Public Property Value As Object Implements IDataParameter.Value
        Public Property DbType As DbType = DbType.Object Implements IDataParameter.DbType
        Public Property Direction As ParameterDirection = ParameterDirection.Input Implements IDataParameter.Direction
        Public ReadOnly Property IsNullable As Boolean = True Implements IDataParameter.IsNullable
        Public Property SourceColumn As String Implements IDataParameter.SourceColumn
        Public Property SourceVersion As DataRowVersion = DataRowVersion.Current Implements IDataParameter.SourceVersion
        Public Property Precision As Byte Implements IDbDataParameter.Precision
        Public Property Scale As Byte Implements IDbDataParameter.Scale
        Public Property Size As Integer Implements IDbDataParameter.Size
    End Class
End Namespace
