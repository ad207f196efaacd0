' Chooses which 2019 catalog tax-calculation object to build for a given tax object id and date.
' The shared constructor fills the revision and year lists once for the type. Each instance
' constructor then initializes through either a license path or a demo/region pair, and copies the
' revision list and the newest revision code into the base selector. SelectByImplementationDate
' picks older or newer versions for objects that changed during the year and passes every other
' case to SelectByEffectivityDate, which checks authorization and builds the version in force for
' the effective date.
Imports System.Runtime.InteropServices
Imports Altevia.TaxEngine.pbInterfaces2
Imports Altevia.TaxEngine.TaxObjects


''' <summary>
''' With ClassInterfaceType.None, COM generates no class interface, so COM clients reach this class
''' only through the interfaces it implements.
''' </summary>
<System.Runtime.InteropServices.ClassInterface(ClassInterfaceType.None)> _
Public NotInheritable Class Selector19
    Inherits alteviaSelector
    ''' <summary>
    ''' Serves as the year in most of the cutoff dates in both Select methods and in the revision
    ''' dates, and as mTaxYear. The 2020 and 2018 dates below are written out and do not follow this
    ''' constant.
    ''' </summary>
    Private Const mCatalogYear As Integer = 2019
    ''' <summary>
    ''' Called only from the shared constructor, so it runs once per type load. A second call would
    ''' append a duplicate year and a second set of revisions. Revisions are added newest
    ''' implementation date first, and the constructors rely on that order when they read index 0.
    ''' </summary>
    Private Shared Sub AddRevisionNotes()
        If mAvailableYears Is Nothing Then
            mAvailableYears = New List(Of Integer)
        End If
        If mCatalogRevisions Is Nothing Then
            mCatalogRevisions = New List(Of ICatalogRevision)
        End If

        ' Adds only this selector's year. The list is created above if it is still Nothing.
        mAvailableYears.Add(mCatalogYear)

        ' Implementation date Dec 31 (old W4) has no Fed branch in SelectByImplementationDate. It
        ' falls through to the effective-date pick and gets alteviaFed1902.
        Dim rev As New AlteviaCatalogRevision
        With rev
            .Note = "2020 Federal rules and numbers for old W4"
            .ImplementationDate = New Date(mCatalogYear, 12, 31)
            ' Both Fed revisions carry 2020 effective and release dates, while every state
            ' revision below is effective from Jan 1 of the catalog year.
            .EffectiveDate = New Date(2020, 1, 1)
            .ReleaseDate = New Date(2020, 1, 1)
            .RevisionCode = "2019-Y"
        End With
        mCatalogRevisions.Add(rev)

        ' Dec 30 is the only implementation date that yields alteviaFed2001 (new W4). It must
        ' stay equal to the Fed comparison in SelectByImplementationDate.
        rev = New AlteviaCatalogRevision
        With rev
            .Note = "2020 Federal rules and numbers for new W4"
            .ImplementationDate = New Date(mCatalogYear, 12, 30)
            .EffectiveDate = New Date(2020, 1, 1)
            .ReleaseDate = New Date(2020, 1, 1)
            .RevisionCode = "2019-X.2"
        End With
        mCatalogRevisions.Add(rev)

        ' The remaining entries keep descending implementation dates. Their dates are only
        ' descriptive, because the state cutoffs in SelectByImplementationDate are written out
        ' separately, so editing a date here does not change which object is selected.
        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Updates W/H tables for Maine."
            .ImplementationDate = New Date(mCatalogYear, 11, 8)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 11, 8)
            .RevisionCode = "2019-D.1"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Updates for Minnesota & Virginia.  New Paid Family Medical Leave for Massachusetts"
            .ImplementationDate = New Date(mCatalogYear, 9, 24)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 9, 24)
            .RevisionCode = "2019-D"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Updates Idaho Tax tables."
            .ImplementationDate = New Date(mCatalogYear, 7, 8)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 7, 8)
            .RevisionCode = "2019-C.2"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Updates HI TDI maximum wage base."
            .ImplementationDate = New Date(mCatalogYear, 5, 8)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 5, 8)
            .RevisionCode = "2019-C.1"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Fixes for MI, NC and VT"
            .ImplementationDate = New Date(mCatalogYear, 3, 11)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 3, 11)
            .RevisionCode = "2019-C"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Fixes Fed wage adjustment for NRA employees."
            .ImplementationDate = New Date(mCatalogYear, 2, 18)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 2, 18)
            .RevisionCode = "2019-B.1"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Applies required rounding for CO"
            .ImplementationDate = New Date(mCatalogYear, 2, 11)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 2, 11)
            .RevisionCode = "2019-B"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Changes for AL"
            .ImplementationDate = New Date(mCatalogYear, 1, 25)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 1, 25)
            .RevisionCode = "2019-A.5"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Changes for NJ"
            .ImplementationDate = New Date(mCatalogYear, 1, 15)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 1, 15)
            .RevisionCode = "2019-A.4"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Changes for CO"
            .ImplementationDate = New Date(mCatalogYear, 1, 14)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 1, 14)
            .RevisionCode = "2019-A.3"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Changes for MN and SC"
            .ImplementationDate = New Date(mCatalogYear, 1, 11)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 1, 11)
            .RevisionCode = "2019-A.2"
        End With
        mCatalogRevisions.Add(rev)

        rev = New AlteviaCatalogRevision
        With rev
            .Note = "Changes for MA, MS, ND and RI added to the 2019-A release and replaces it."
            ' This is the oldest entry and must stay last. Its release date comes before its
            ' implementation date because it was released in the prior year.
            .ImplementationDate = New Date(mCatalogYear, 1, 1)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(2018, 12, 21)
            .RevisionCode = "2019-A.1"
        End With
        mCatalogRevisions.Add(rev)
    End Sub
    ''' <summary>
    ''' This private shared field hides the base field of the same name, which is why the
    ''' constructors assign MyBase.mCatalogRevisions explicitly.
    ''' </summary>
    Private Shared mCatalogRevisions As List(Of ICatalogRevision)
    Private Shared mAvailableYears As List(Of Integer)

    ''' <summary>
    ''' Runs before the first instance is created or a shared property is read, so the lists are
    ''' already filled when a constructor reads index 0.
    ''' </summary>
    Shared Sub New()
        AddRevisionNotes()
    End Sub

    ''' <summary>
    ''' Licensed path: Init builds the license checker from this path before it initializes.
    ''' </summary>
    Sub New(ByVal LicPath As String)
        MyBase.New()
        Init(LicPath)
    End Sub

    ''' <summary>
    ''' Same as the licensed constructor but passes an empty license path to Init.
    ''' </summary>
    Sub New()
        MyBase.New()
        Init("")
    End Sub
    ''' <summary>
    ''' Demo/region path: it builds no LicCheck and calls PbInitialize instead of Initialize, then
    ''' sets the same revision, catalog and tax-year fields as Init.
    ''' </summary>
    Sub New(ByVal Demo As Boolean, ByVal region As Integer)
        MyBase.New()
        mRegion = region
        mDemo = Demo
        PbInitialize()
        ' Index 0 is the newest entry (2019-Y, Dec 31), so the reported revision is the latest one
        ' in the catalog.
        mRevision = mCatalogRevisions(0).RevisionCode
        MyBase.mCatalogRevisions = mCatalogRevisions
        mTaxYear = mCatalogYear
    End Sub
    ''' <summary>
    ''' Runs Initialize first, then hands the shared revision list to the base and records the
    ''' newest revision code and the catalog year.
    ''' </summary>
    Private Sub Init(ByVal LicPath As String)
        mLic = New LicCheck(LicPath)
        mHelpFile = "TheHelpFile"
        Initialize()
        MyBase.mCatalogRevisions = mCatalogRevisions
        mRevision = mCatalogRevisions(0).RevisionCode
        mTaxYear = mCatalogYear
    End Sub

    ''' <summary>
    ''' Runs in two passes: the first Select only checks authorization and the second builds the
    ''' object. Every call returns a new instance that gets the demo flag. EffDate matters only for
    ''' Dc and Ma. An id that fails IsValid throws "Not Authorized" before the "Invalid Tax Object
    ''' Id" case can be reached.
    ''' </summary>
    Public Overrides Function SelectByEffectivityDate(ByVal ObjId As pbInterfaces2.pbTaxObjId, ByVal EffDate As Date) As pbInterfaces2.ITaxObject
        Select Case ObjId
            Case Is = pbTaxObjId.Fed : 'Not Used - no need to authorize
            Case Is = pbTaxObjId.NoTaxSol : 'Not Used - no need to authorize
            Case Else : If Not IsValid(ObjId) Then Throw New Exception("Not Authorized")
        End Select
        Select Case ObjId
            ' Fed always gets alteviaFed1902 here, whatever the date. Only the Dec 30
            ' implementation date in SelectByImplementationDate selects alteviaFed2001.
            Case Is = pbTaxObjId.Fed : Return New alteviaFed1902(mDemo)
            Case Is = pbTaxObjId.Al : Return New alteviaAL1901(mDemo)
            Case Is = pbTaxObjId.Ak : Return New alteviaAK1901(mDemo)
            Case Is = pbTaxObjId.Az : Return New alteviaAZ1501(mDemo)
            Case Is = pbTaxObjId.Ar : Return New alteviaAR1502(mDemo)
            Case Is = pbTaxObjId.Ca : Return New alteviaCA1901(mDemo)
            Case Is = pbTaxObjId.Co : Return New alteviaCO1901(mDemo)
            Case Is = pbTaxObjId.Ct : Return New alteviaCT1801(mDemo)
            Case Is = pbTaxObjId.De : Return New alteviaDE1401(mDemo)
            ' The cutoff is strict and compares the full value, time included. For example,
            ' 2019-06-30 23:59 gives DC1801, while 2019-07-01 00:00 gives DC1901.
            Case Is = pbTaxObjId.Dc : If EffDate < New Date(mCatalogYear, 7, 1) Then Return New alteviaDC1801(mDemo) Else Return New alteviaDC1901(mDemo)
            Case Is = pbTaxObjId.Fl : Return New alteviaFL0701(mDemo)
            Case Is = pbTaxObjId.Ga : Return New alteviaGA1901(mDemo)
            Case Is = pbTaxObjId.Hi : Return New alteviaHI1901(mDemo)
            Case Is = pbTaxObjId.Id : Return New alteviaID1901(mDemo)
            Case Is = pbTaxObjId.Il : Return New alteviaIL1901(mDemo)
            Case Is = pbTaxObjId.In : Return New alteviaIN1901(mDemo)
            Case Is = pbTaxObjId.Ia : Return New alteviaIA1901(mDemo)
            Case Is = pbTaxObjId.Ks : Return New alteviaKS1701(mDemo)
            Case Is = pbTaxObjId.Ky : Return New alteviaKY1901(mDemo)
            Case Is = pbTaxObjId.La : Return New alteviaLA1801(mDemo)
            Case Is = pbTaxObjId.Me : Return New alteviaME1902(mDemo)
            Case Is = pbTaxObjId.Md : Return New alteviaMD1802(mDemo)
            ' Uses the same Jul 1 cutoff as Dc, but here it splits MA1901 from MA1902.
            ' SelectByImplementationDate uses a Sep 24 cutoff for the same pair.
            Case Is = pbTaxObjId.Ma : If EffDate < New Date(mCatalogYear, 7, 1) Then Return New alteviaMA1901(mDemo) Else Return New alteviaMA1902(mDemo)
            Case Is = pbTaxObjId.Mi : Return New alteviaMI1901(mDemo)
            Case Is = pbTaxObjId.Mn : Return New alteviaMN1903(mDemo)
            Case Is = pbTaxObjId.Ms : Return New alteviaMS1901(mDemo)
            Case Is = pbTaxObjId.Mo : Return New alteviaMO1901(mDemo)
            Case Is = pbTaxObjId.Mt : Return New alteviaMT1901(mDemo)
            Case Is = pbTaxObjId.Ne : Return New alteviaNE1701(mDemo)
            Case Is = pbTaxObjId.Nv : Return New alteviaNV0701(mDemo)
            Case Is = pbTaxObjId.Nh : Return New alteviaNH0701(mDemo)
            Case Is = pbTaxObjId.Nj : Return New alteviaNJ1902(mDemo)
            Case Is = pbTaxObjId.Nm : Return New alteviaNM1801(mDemo)
            Case Is = pbTaxObjId.Ny : Return New alteviaNY1901(mDemo)
            Case Is = pbTaxObjId.Nc : Return New alteviaNC1902(mDemo)
            Case Is = pbTaxObjId.Nd : Return New alteviaND1901(mDemo)
            Case Is = pbTaxObjId.Oh : Return New alteviaOH1901(mDemo)
            Case Is = pbTaxObjId.Ok : Return New alteviaOK1801(mDemo)
            Case Is = pbTaxObjId.Or : Return New alteviaOR1901(mDemo)
            Case Is = pbTaxObjId.Pa : Return New alteviaPA1802(mDemo)
            Case Is = pbTaxObjId.Pr : Return New alteviaPR1501(mDemo)
            Case Is = pbTaxObjId.Ri : Return New alteviaRI1901(mDemo)
            Case Is = pbTaxObjId.Sd : Return New alteviaSD0701(mDemo)
            Case Is = pbTaxObjId.Sc : Return New alteviaSC1901(mDemo)
            Case Is = pbTaxObjId.Tn : Return New alteviaTN0701(mDemo)
            Case Is = pbTaxObjId.Tx : Return New alteviaTX0701(mDemo)
            Case Is = pbTaxObjId.Ut : Return New alteviaUT1801(mDemo)
            Case Is = pbTaxObjId.Vt : Return New alteviaVT1901(mDemo)
            Case Is = pbTaxObjId.Va : Return New alteviaVA1901(mDemo)
            Case Is = pbTaxObjId.Wa : Return New alteviaWA1901(mDemo)
            Case Is = pbTaxObjId.Wv : Return New alteviaWV1601(mDemo)
            Case Is = pbTaxObjId.Wi : Return New alteviaWI1501(mDemo)
            Case Is = pbTaxObjId.Wy : Return New alteviaWY0701(mDemo)
            Case Is = pbTaxObjId.NoTaxSol : Return New alteviaNoTaxObj(mDemo)
            Case Else : Throw New Exception("Invalid Tax Object Id")
        End Select
    End Function

    ''' <summary>
    ''' Only objects with a version change keyed to an implementation date are listed. Any case that
    ''' returns nothing here falls out of the Select and goes to SelectByEffectivityDate.
    ''' </summary>
    Public Overrides Function SelectByImplementationDate(ByVal ObjId As pbInterfaces2.pbTaxObjId, ByVal ImpDate As Date) As pbInterfaces2.ITaxObject
        ' Dropping the time lets the Fed equality and the strict cutoffs compare whole days. For
        ' example, 2019-12-30 14:00 becomes 2019-12-30 and matches the Fed test.
        ImpDate = ImpDate.Date 'no need for time aspect of date
        Select Case ObjId
            Case Is = pbTaxObjId.Fed
                ' Any other date, earlier or later, leaves the Select without returning and gets
                ' the effective-date Fed version.
                If ImpDate = New Date(mCatalogYear, 12, 30) Then Return New alteviaFed2001(mDemo)
            ' Each cutoff uses a strict less-than, so the cutoff day itself already gets the newer
            ' version. For example, 2019-01-24 gives AL1501 and 2019-01-25 gives AL1901.
            Case Is = pbTaxObjId.Al : If ImpDate < New Date(mCatalogYear, 1, 25) Then Return New alteviaAL1501(mDemo) Else Return New alteviaAL1901(mDemo)
            Case Is = pbTaxObjId.Co : If ImpDate < New Date(mCatalogYear, 1, 13) Then Return New alteviaCO1801(mDemo) Else Return New alteviaCO1901(mDemo)
            Case Is = pbTaxObjId.Hi : If ImpDate < New Date(mCatalogYear, 5, 8) Then Return New alteviaHI1801(mDemo) Else Return New alteviaHI1901(mDemo)
            Case Is = pbTaxObjId.Id : If ImpDate < New Date(mCatalogYear, 7, 5) Then Return New alteviaID1801(mDemo) Else Return New alteviaID1901(mDemo)
            Case Is = pbTaxObjId.Ma : If ImpDate < New Date(mCatalogYear, 9, 24) Then Return New alteviaMA1901(mDemo) Else Return New alteviaMA1902(mDemo)
            Case Is = pbTaxObjId.Me : If ImpDate < New Date(mCatalogYear, 11, 8) Then Return New alteviaME1901(mDemo) Else Return New alteviaME1902(mDemo)
            Case Is = pbTaxObjId.Mi : If ImpDate < New Date(mCatalogYear, 3, 4) Then Return New alteviaMI1801(mDemo) Else Return New alteviaMI1901(mDemo)
            ' Three versions, with the two If lines tested in order: before Jan 11 gives MN1901,
            ' Jan 11 through Sep 23 gives MN1902, and Sep 24 onward reaches MN1903 on the last
            ' line.
            Case Is = pbTaxObjId.Mn : If ImpDate < New Date(mCatalogYear, 1, 11) Then Return New alteviaMN1901(mDemo)
                If ImpDate < New Date(mCatalogYear, 9, 24) Then Return New alteviaMN1902(mDemo)
                Return New alteviaMN1903(mDemo)
            Case Is = pbTaxObjId.Nj : If ImpDate < New Date(mCatalogYear, 1, 15) Then Return New alteviaNJ1901(mDemo) Else Return New alteviaNJ1902(mDemo)
            Case Is = pbTaxObjId.Nc : If ImpDate < New Date(mCatalogYear, 3, 4) Then Return New alteviaNC1901(mDemo) Else Return New alteviaNC1902(mDemo)
            Case Is = pbTaxObjId.Sc : If ImpDate < New Date(mCatalogYear, 1, 11) Then Return New alteviaSC1801(mDemo) Else Return New alteviaSC1901(mDemo)
            Case Is = pbTaxObjId.Va : If ImpDate < New Date(mCatalogYear, 9, 24) Then Return New alteviaVA1501(mDemo) Else Return New alteviaVA1901(mDemo)
            Case Is = pbTaxObjId.Vt : If ImpDate < New Date(mCatalogYear, 3, 4) Then Return New alteviaVT1801(mDemo) Else Return New alteviaVT1901(mDemo)
        End Select
        ' The day-only ImpDate is passed as the effective date, so the authorization check and the
        ' Jul 1 Dc cutoff apply to it unchanged.
        Return SelectByEffectivityDate(ObjId, ImpDate)
    End Function
    ''' <summary>
    ''' Returns the shared list itself, so changes made by a caller are seen by every Selector19
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property AvailableYears() As List(Of Integer)
        Get
            Return mAvailableYears
        End Get
    End Property
    ''' <summary>
    ''' Returns the same shared list the constructors give to the base, ordered newest first.
    ''' </summary>
    Public Shared ReadOnly Property CatalogRevisions() As List(Of pbInterfaces2.ICatalogRevision)
        Get
            Return mCatalogRevisions
        End Get
    End Property


End Class
