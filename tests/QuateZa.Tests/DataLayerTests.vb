Imports System.Data.Entity
Imports Xunit

Public Class DataLayerTests
    ' AnbarKind, Bargir, InsuranceCompany, NumberingCities and VasileName must map to plain row classes:
    ' Entity Framework cannot materialise a Window as a row.
    <Fact>
    Public Sub EverySetOfTheContextHoldsPlainRows()
        For Each p In GetType(QuateZa.QuateZaEntities).GetProperties()
            If Not p.PropertyType.IsGenericType OrElse p.PropertyType.GetGenericTypeDefinition() IsNot GetType(DbSet(Of )) Then Continue For
            Dim row = p.PropertyType.GetGenericArguments()(0)
            Assert.True(row.BaseType Is GetType(Object), p.Name & " rows derive from " & row.BaseType.FullName)
            Assert.NotNull(row.GetConstructor(Type.EmptyTypes))
        Next
    End Sub
End Class
