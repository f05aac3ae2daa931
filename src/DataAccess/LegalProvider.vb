' Writes legal description records into the Legals table, one INSERT per record. StoreLegal and
' StoreLegals both combine the statement from Query with the named values from parameters and pass
' them to the inherited Insert. The params.Add order differs from the column order (SubdivisionID
' comes before CityID) without effect, because each value carries its placeholder name.
Namespace DataAccess
  Public Class LegalProvider
    Inherits ALegalProvider

    Public Sub New(ByVal connectionstring As String)
      MyBase.New(connectionstring)
    End Sub

    Private Sub StoreSingleLegal(ByVal legal As Domain.Legal)
      Me.Insert(Of Integer)(Query, parameters(legal))
    End Sub

    Public Overrides Sub StoreLegal(ByVal legal As Domain.Legal)
      StoreSingleLegal(legal)
    End Sub

    ''' <summary>
    ''' Each legal is inserted on its own, in enumeration order; an empty sequence writes nothing.
    ''' </summary>
    Public Overrides Sub StoreLegals(ByVal legals As System.Collections.Generic.IEnumerable(Of Domain.Legal))
      For Each Legal In legals
        Me.Insert(Of Integer)(Query, parameters(Legal))
      Next
    End Sub

    Private Function parameters(ByVal legal As Domain.Legal) As System.Collections.Generic.List(Of System.Data.IDbDataParameter)
      Dim params As New System.Collections.Generic.List(Of System.Data.IDbDataParameter)

      params.Add(New Parameter("@DocID", legal.DocID))
      params.Add(New Parameter("@SubdivisionID", legal.SubdivisionID))
      params.Add(New Parameter("@CityID", legal.CityID))
      params.Add(New Parameter("@Block", legal.Block))
      params.Add(New Parameter("@Lot", legal.Lot))
      params.Add(New Parameter("@Twp", legal.Twp))
      params.Add(New Parameter("@Rge", legal.Rge))
      params.Add(New Parameter("@Sec", legal.Sec))
      params.Add(New Parameter("@Legal", legal.LegalDescription))
      ' LegalCompare is kept whenever it is nonzero, negatives included, and only 0 becomes a
      ' 64-bit NULL; a value of -12 is stored as -12.
      params.Add(New Parameter("@LegalCompare", If(legal.LegalCompare <> 0, legal.LegalCompare, System.Data.SqlTypes.SqlInt64.Null)))
      params.Add(New Parameter("@Notes", legal.Notes))
      params.Add(New Parameter("@Custom1", legal.Custom1))
      params.Add(New Parameter("@Custom2", legal.Custom2))
      params.Add(New Parameter("@Custom3", legal.Custom3))
      params.Add(New Parameter("@SurveyName", legal.SurveyName))
      params.Add(New Parameter("@Sort", legal.LegalSort))
      ' Page and AbstractNumber are stored only when positive, so a Page of 0 goes in as NULL and
      ' a Page of 15 goes in as 15.
      params.Add(New Parameter("@Page", If(legal.Page.Value > 0, legal.Page.Value, System.Data.SqlTypes.SqlInt32.Null)))
      params.Add(New Parameter("@AbstractNumber", If(legal.AbstractNumber.Value > 0, legal.AbstractNumber.Value, System.Data.SqlTypes.SqlInt32.Null)))

      Return params
    End Function

    Public Function Query() As String
      Return "INSERT INTO Legals (DocID, CityID, SubdivisionID, Block, Lot, Twp, Rge, Sec, Legal, LegalCompare, Notes, Custom1, Custom2, Custom3, SurveyName, Sort, Page, AbstractNumber) VALUES (@DocID, @CityID, @SubdivisionID, @Block, @Lot, @Twp, @Rge, @Sec, @Legal, @LegalCompare, @Notes, @Custom1, @Custom2, @Custom3, @SurveyName, @Sort, @Page, @AbstractNumber)"
    End Function
  End Class
End Namespace
