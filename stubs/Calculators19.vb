' Stand-ins for the calculators that Selector19 hands out and this source does not hold. Their
' tables are not in this source, so each carries only its jurisdiction, name and dates, and no
' tax. The effective date is Jan 1 of the year in the class name (July 1, 2019 for DC1901 and
' MA1902, as Selector19 splits them); the implementation date is the day Selector19's
' implementation-date pick starts handing the class out, or else the effective date.
Imports Altevia.TaxEngine.TaxObjects
Imports Altevia.TaxEngine.pbInterfaces2

''' <summary>
''' Sets what each stand-in carries, in alteviaNV0701's order, and loads its (empty) taxes.
''' </summary>
Public MustInherit Class alteviaStandInTaxObject
    Inherits alteviaTaxObject

    Protected Sub New(ByVal IsDemo As Boolean, ByVal Id As pbTaxObjId, ByVal Name As String, ByVal Effective As String, ByVal Implementation As String)
        mIsDemo = IsDemo
        mTaxObjId = Id
        mTaxObjName = Name
        mEffectiveDate = ChangeDate(Effective)
        mImplementationDate = ChangeDate(Implementation)
        InitEmpTaxes()
        InitEmperTaxes()
    End Sub
End Class

Public NotInheritable Class alteviaFed1902
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Fed, "Federal", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaFed2001
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Fed, "Federal", "1-1-2020", "12-30-2019")
    End Sub
End Class

Public NotInheritable Class alteviaAK1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ak, "Alaska", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaAL1501
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Al, "Alabama", "1-1-2015", "1-1-2015")
    End Sub
End Class

Public NotInheritable Class alteviaAL1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Al, "Alabama", "1-1-2019", "1-25-2019")
    End Sub
End Class

Public NotInheritable Class alteviaAR1502
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ar, "Arkansas", "1-1-2015", "1-1-2015")
    End Sub
End Class

Public NotInheritable Class alteviaAZ1501
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Az, "Arizona", "1-1-2015", "1-1-2015")
    End Sub
End Class

Public NotInheritable Class alteviaCA1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ca, "California", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaCO1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Co, "Colorado", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaCO1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Co, "Colorado", "1-1-2019", "1-13-2019")
    End Sub
End Class

Public NotInheritable Class alteviaCT1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ct, "Connecticut", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaDC1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Dc, "District of Columbia", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaDC1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Dc, "District of Columbia", "7-1-2019", "7-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaDE1401
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.De, "Delaware", "1-1-2014", "1-1-2014")
    End Sub
End Class

Public NotInheritable Class alteviaFL0701
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Fl, "Florida", "1-1-2007", "1-1-2007")
    End Sub
End Class

Public NotInheritable Class alteviaGA1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ga, "Georgia", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaHI1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Hi, "Hawaii", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaHI1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Hi, "Hawaii", "1-1-2019", "5-8-2019")
    End Sub
End Class

Public NotInheritable Class alteviaIA1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ia, "Iowa", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaIN1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.In, "Indiana", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaKS1701
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ks, "Kansas", "1-1-2017", "1-1-2017")
    End Sub
End Class

Public NotInheritable Class alteviaKY1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ky, "Kentucky", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaLA1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.La, "Louisiana", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaMA1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ma, "Massachusetts", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMA1902
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ma, "Massachusetts", "7-1-2019", "9-24-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMD1802
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Md, "Maryland", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaME1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Me, "Maine", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaME1902
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Me, "Maine", "1-1-2019", "11-8-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMI1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Mi, "Michigan", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaMI1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Mi, "Michigan", "1-1-2019", "3-4-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMN1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Mn, "Minnesota", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMN1902
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Mn, "Minnesota", "1-1-2019", "1-11-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMN1903
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Mn, "Minnesota", "1-1-2019", "9-24-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMO1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Mo, "Missouri", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMS1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ms, "Mississippi", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaMT1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Mt, "Montana", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaNC1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Nc, "North Carolina", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaNC1902
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Nc, "North Carolina", "1-1-2019", "3-4-2019")
    End Sub
End Class

Public NotInheritable Class alteviaND1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Nd, "North Dakota", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaNE1701
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ne, "Nebraska", "1-1-2017", "1-1-2017")
    End Sub
End Class

Public NotInheritable Class alteviaNH0701
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Nh, "New Hampshire", "1-1-2007", "1-1-2007")
    End Sub
End Class

Public NotInheritable Class alteviaNJ1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Nj, "New Jersey", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaNJ1902
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Nj, "New Jersey", "1-1-2019", "1-15-2019")
    End Sub
End Class

Public NotInheritable Class alteviaNM1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Nm, "New Mexico", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaNY1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ny, "New York", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaOH1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Oh, "Ohio", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaOK1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ok, "Oklahoma", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaOR1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Or, "Oregon", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaPA1802
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Pa, "Pennsylvania", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaPR1501
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Pr, "Puerto Rico", "1-1-2015", "1-1-2015")
    End Sub
End Class

Public NotInheritable Class alteviaRI1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ri, "Rhode Island", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaSC1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Sc, "South Carolina", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaSC1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Sc, "South Carolina", "1-1-2019", "1-11-2019")
    End Sub
End Class

Public NotInheritable Class alteviaSD0701
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Sd, "South Dakota", "1-1-2007", "1-1-2007")
    End Sub
End Class

Public NotInheritable Class alteviaTN0701
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Tn, "Tennessee", "1-1-2007", "1-1-2007")
    End Sub
End Class

Public NotInheritable Class alteviaTX0701
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Tx, "Texas", "1-1-2007", "1-1-2007")
    End Sub
End Class

Public NotInheritable Class alteviaUT1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Ut, "Utah", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaVA1501
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Va, "Virginia", "1-1-2015", "1-1-2015")
    End Sub
End Class

Public NotInheritable Class alteviaVA1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Va, "Virginia", "1-1-2019", "9-24-2019")
    End Sub
End Class

Public NotInheritable Class alteviaVT1801
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Vt, "Vermont", "1-1-2018", "1-1-2018")
    End Sub
End Class

Public NotInheritable Class alteviaVT1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Vt, "Vermont", "1-1-2019", "3-4-2019")
    End Sub
End Class

Public NotInheritable Class alteviaWA1901
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Wa, "Washington", "1-1-2019", "1-1-2019")
    End Sub
End Class

Public NotInheritable Class alteviaWI1501
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Wi, "Wisconsin", "1-1-2015", "1-1-2015")
    End Sub
End Class

Public NotInheritable Class alteviaWV1601
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Wv, "West Virginia", "1-1-2016", "1-1-2016")
    End Sub
End Class

Public NotInheritable Class alteviaWY0701
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.Wy, "Wyoming", "1-1-2007", "1-1-2007")
    End Sub
End Class

Public NotInheritable Class alteviaNoTaxObj
    Inherits alteviaStandInTaxObject
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New(IsDemo, pbTaxObjId.NoTaxSol, "No Tax", "1-1-2019", "1-1-2019")
    End Sub
End Class
