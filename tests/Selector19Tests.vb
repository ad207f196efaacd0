''' <summary>
''' Checks that Selector19 returns the right calculator object for a tax object id and a date,
''' identifying the chosen class by its runtime type name through one helper. Implementation-date
''' picks are tested on each switch-over day, and the federal pick is tested as a single day.
''' Requests without a licence must fail with an Exception whose message is "Not Authorized". Other
''' tests pin the catalog's year and revisions across three constructor forms, check that the demo
''' flag reaches the returned object, and check the arithmetic of one withholding table set. Every
''' test builds its own selector, so no selector instance is shared between tests.
''' </summary>
Public Class Selector19Tests

    ''' <summary>
    ''' Only the class name is compared, so a pick passes even if the object's contents differ, and
    ''' each call builds a fresh selector with the parameterless constructor.
    ''' </summary>
    Private Shared Function PickByImplementation(ByVal ObjId As pbTaxObjId, ByVal ImpDate As Date) As String
        Return New Selector19().SelectByImplementationDate(ObjId, ImpDate).GetType().Name
    End Function

    ''' <summary>
    ''' Each row names a 2019 cutoff. The older class must be returned the day before the cutoff and
    ''' the newer one on the cutoff itself, so the switch includes that day. Mn appears twice, on
    ''' 1/11 and 9/24, which gives it three classes within the year.
    ''' </summary>
    <Theory>
    <InlineData(pbTaxObjId.Al, 1, 25, "alteviaAL1501", "alteviaAL1901")>
    <InlineData(pbTaxObjId.Co, 1, 13, "alteviaCO1801", "alteviaCO1901")>
    <InlineData(pbTaxObjId.Hi, 5, 8, "alteviaHI1801", "alteviaHI1901")>
    <InlineData(pbTaxObjId.Id, 7, 5, "alteviaID1801", "alteviaID1901")>
    <InlineData(pbTaxObjId.Ma, 9, 24, "alteviaMA1901", "alteviaMA1902")>
    <InlineData(pbTaxObjId.Me, 11, 8, "alteviaME1901", "alteviaME1902")>
    <InlineData(pbTaxObjId.Mi, 3, 4, "alteviaMI1801", "alteviaMI1901")>
    <InlineData(pbTaxObjId.Mn, 1, 11, "alteviaMN1901", "alteviaMN1902")>
    <InlineData(pbTaxObjId.Mn, 9, 24, "alteviaMN1902", "alteviaMN1903")>
    <InlineData(pbTaxObjId.Nj, 1, 15, "alteviaNJ1901", "alteviaNJ1902")>
    <InlineData(pbTaxObjId.Nc, 3, 4, "alteviaNC1901", "alteviaNC1902")>
    <InlineData(pbTaxObjId.Sc, 1, 11, "alteviaSC1801", "alteviaSC1901")>
    <InlineData(pbTaxObjId.Va, 9, 24, "alteviaVA1501", "alteviaVA1901")>
    <InlineData(pbTaxObjId.Vt, 3, 4, "alteviaVT1801", "alteviaVT1901")>
    Public Sub ImplementationDatePickTakesTheNewerClassFromItsCutoffDay(ByVal ObjId As pbTaxObjId, ByVal Month As Integer, ByVal Day As Integer, ByVal Older As String, ByVal Newer As String)
        Dim cutoff As New Date(2019, Month, Day)
        ' For the Al row, AddDays(-1) turns 2019-01-25 into 2019-01-24, the last day that must
        ' still return alteviaAL1501.
        Assert.Equal(Older, PickByImplementation(ObjId, cutoff.AddDays(-1)))
        Assert.Equal(Newer, PickByImplementation(ObjId, cutoff))
    End Sub

    ''' <summary>
    ''' Fed2001 must be returned on Dec 30 at any time of day, while Dec 29 and Dec 31 return
    ''' Fed1902, so this pick is not a from-this-day-on switch.
    ''' </summary>
    <Fact>
    Public Sub ImplementationDatePickGivesTheNewFedOnlyOnDec30()
        Assert.Equal("alteviaFed2001", PickByImplementation(pbTaxObjId.Fed, New Date(2019, 12, 30)))
        Assert.Equal("alteviaFed2001", PickByImplementation(pbTaxObjId.Fed, New Date(2019, 12, 30, 14, 0, 0)))
        Assert.Equal("alteviaFed1902", PickByImplementation(pbTaxObjId.Fed, New Date(2019, 12, 29)))
        Assert.Equal("alteviaFed1902", PickByImplementation(pbTaxObjId.Fed, New Date(2019, 12, 31)))
    End Sub

    <Fact>
    Public Sub ImplementationDatePickOfAnUnlistedStateNeedsTheLicence()
        ' Assert.Throws requires exactly the Exception type, not a subclass.
        Dim e = Assert.Throws(Of Exception)(Function() New Selector19().SelectByImplementationDate(pbTaxObjId.Ia, New Date(2019, 6, 1)))
        Assert.Equal("Not Authorized", e.Message)
    End Sub

    <Fact>
    Public Sub EffectiveDatePickServesOnlyFedAndNoTaxWithoutALicence()
        Dim selector As New Selector19()
        Assert.Equal("alteviaFed1902", selector.SelectByEffectivityDate(pbTaxObjId.Fed, New Date(2019, 6, 1)).GetType().Name)
        Assert.Equal("alteviaNoTaxObj", selector.SelectByEffectivityDate(pbTaxObjId.NoTaxSol, New Date(2019, 6, 1)).GetType().Name)
        ' The value 999 is a cast with no name behind it, and it must be refused the same way as
        ' Id.
        For Each objId In {pbTaxObjId.Id, CType(999, pbTaxObjId)}
            Assert.Equal("Not Authorized", Assert.Throws(Of Exception)(Function() selector.SelectByEffectivityDate(objId, New Date(2019, 6, 1))).Message)
        Next
        ' Even a demo selector built with True and 0 must refuse Dc.
        Dim demo As New Selector19(True, 0)
        Assert.Equal("Not Authorized", Assert.Throws(Of Exception)(Function() demo.SelectByEffectivityDate(pbTaxObjId.Dc, New Date(2019, 6, 1))).Message)
    End Sub

    <Fact>
    Public Sub CatalogListsItsYearAndRevisionsNewestFirst()
        ' The catalog members are shared, and revision 0 must be the newest one.
        Assert.Equal({2019}, Selector19.AvailableYears)
        Assert.Equal(14, Selector19.CatalogRevisions.Count)
        Assert.Equal("2019-Y", Selector19.CatalogRevisions(0).RevisionCode)
        For Each selector In {New Selector19(), New Selector19("licence.lic"), New Selector19(True, 0)}
            Assert.Equal("2019-Y", selector.Revision)
            Assert.Equal(2019, selector.TaxYear)
        Next
    End Sub

    <Fact>
    Public Sub DemoSelectorHandsDemoOnToTheCalculator()
        Assert.True(New Selector19(True, 0).SelectByImplementationDate(pbTaxObjId.Id, New Date(2019, 7, 5)).IsDemo)
        Assert.False(New Selector19().SelectByImplementationDate(pbTaxObjId.Id, New Date(2019, 7, 5)).IsDemo)
    End Sub

    ''' <summary>
    ''' Each row's second figure is the row below's plus the row below's rate times the gap between
    ''' their first figures, to the nearest dollar; "M" first figures are twice the "S" ones; every
    ''' table key is a Status code.
    ''' </summary>
    <Theory>
    <InlineData(7, 4, "alteviaID1801")>
    <InlineData(7, 5, "alteviaID1901")>
    Public Sub IdahoTablesFollowTheirRule(ByVal Month As Integer, ByVal Day As Integer, ByVal ClassName As String)
        Dim idaho = New Selector19().SelectByImplementationDate(pbTaxObjId.Id, New Date(2019, Month, Day))
        Assert.Equal(ClassName, idaho.GetType().Name)
        ' Assert.Single fails unless there is exactly one item, and it returns that item.
        Dim tax = Assert.Single(idaho.EmpTaxes)
        Dim wh = Assert.Single(tax.TaxDefinitions)
        Dim singleTable = wh.TaxTables("S")
        Dim marriedTable = wh.TaxTables("M")
        Assert.Equal(singleTable(0).Rate, wh.DeftRate)
        For Each table In {singleTable, marriedTable}
            ' The loop stops at Count - 2 so every row has a row below it, which means a one-row
            ' table checks nothing.
            For i = 0 To table.Count - 2
                Dim row = table(i), below = table(i + 1)
                ' With below.Over 1000, Rate 0.03, BaseTax 20 and row.Over 2000, the expected
                ' BaseTax is Math.Round(20 + 30) = 50. By default, Math.Round sends halves to the
                ' even dollar.
                Assert.Equal(Math.Round(below.BaseTax + below.Rate * (row.Over - below.Over)), row.BaseTax)
            Next
        Next
        ' The sequences are compared pairwise in order, so both tables must have the same row
        ' count and order.
        Assert.Equal(singleTable.Select(Function(row) row.Over * 2), marriedTable.Select(Function(row) row.Over))
        ' Single fails if there is no prompt described "Status" or more than one.
        Dim codes = tax.UIPrompts.Single(Function(p) p.Desc = "Status").PickList.Keys
        Assert.All(wh.TaxTables, Sub(table) Assert.Contains(table.Key, codes))
    End Sub

End Class
