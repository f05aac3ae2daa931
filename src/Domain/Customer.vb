Namespace Domain
''' <summary>
''' Customer account record.
''' </summary>
Public Class Customer
    Public Property CustName As String
    Public Property CustAddress1 As String
    Public Property CustAddress2 As String
    Public Property CustCity As String
    Public Property CustState As String
    ''' <summary>
    ''' CustZip is text, so leading zeros are kept.
    ''' </summary>
    Public Property CustZip As String
    Public Property CustPhone As String
    Public Property CustFax As String
    Public Property CustEmail As String
    ''' <summary>
    ''' CustCredit, CustDebit and Limit are plain Decimals: they start at 0 and cannot be Nothing.
    ''' </summary>
    Public Property CustCredit As Decimal
    Public Property CustDebit As Decimal
    Public Property Limit As Decimal
    ''' <summary>
    ''' Active and CustPrintReturnLabels start False when never set.
    ''' </summary>
    Public Property Active As Boolean
    ''' <summary>
    ''' AcctType is a plain Integer, so an unset type reads 0.
    ''' </summary>
    Public Property AcctType As Integer
    Public Property CustPrintReturnLabels As Boolean
    Public Property ExternalID As String
    Public Property Contact As String
    Public Property Notes As String
End Class
End Namespace
