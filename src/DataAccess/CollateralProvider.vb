' Saves vehicle collateral records to the Collateral table. The single-record and batch entry
' points both send the INSERT text from tSql with a parameter list built by parameters. They make
' one inherited Insert call per record, and the base class holds the connection string.
Namespace DataAccess
    Public Class CollateralProvider
        Inherits ACollateralProvider

        Public Sub New(ByVal connectionstring As String)
            MyBase.new(connectionstring)
        End Sub

        Private Sub StoreSingleCollateral(collateral As Domain.Collateral)
            Insert(Of Integer)(Me.tSql, parameters(collateral))
        End Sub

        Public Overrides Sub StoreCollateral(collateral As Domain.Collateral)
            Me.StoreSingleCollateral(collateral)
        End Sub

        ''' <summary>
        ''' Inserts the elements one at a time in enumeration order, and an empty sequence inserts
        ''' nothing.
        ''' </summary>
        Public Overrides Sub StoreCollaterals(collaterals As IEnumerable(Of Domain.Collateral))
            For Each collateral As Domain.Collateral In collaterals
                Insert(Of Integer)(Me.tSql, Me.parameters(collateral))
            Next

        End Sub
        Private Function parameters(collateral As Domain.Collateral) As List(Of IDbDataParameter)
            Dim lst As New List(Of IDbDataParameter)
            lst.Add(New Parameter("@DocID", collateral.DocID))
            lst.Add(New Parameter("@Year", collateral.Yr))
            lst.Add(New Parameter("@Make", collateral.Make))
            lst.Add(New Parameter("@VIN", collateral.Vin))
            lst.Add(New Parameter("@Notes", collateral.Notes))
            Return lst
        End Function
        Function tSql() As String
            ' Year is bracketed as a delimited identifier. Each @ placeholder here needs a
            ' parameter of the same name added in parameters.
            Return "INSERT INTO Collateral (DocID, [Year], Make, VIN, Notes) VALUES (@DocID, @Year, @Make, @VIN, @Notes)"
        End Function

    End Class
End Namespace
