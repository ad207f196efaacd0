' Defines Nevada as a tax object for the tax engine, effective and implemented from 1-1-2007. A
' shared constructor runs Init once per class to set the shared ID, name and dates. Each instance
' constructor then copies those shared values and the shared description collections into the base
' class fields before it builds the employee and employer taxes.
#Region "Imports"
Imports Altevia.TaxEngine.TaxObjects
Imports Altevia.TaxEngine.pbInterfaces2
#End Region

Public NotInheritable Class alteviaNV0701

    Inherits alteviaTaxObject

    Private Shared mTaxObjId As pbTaxObjId
    Private Shared mTaxObjName As String
    Private Shared mEffectiveDate As Date
    Private Shared mImplementationDate As Date

    Private Shared mEmpTaxDecs As New alteviaTaxDescriptions
    Private Shared mEmperTaxDecs As New alteviaTaxDescriptions

    Private Shared mDeftSupRate As Double
    Private Shared mBonusRate As Double
    Private Shared mBonusRateTip As String = ""

    Shared Sub New()

        Init()

    End Sub

    Private Shared Sub Init()

        mTaxObjId = pbTaxObjId.Nv
        mTaxObjName = "Nevada"
        mEffectiveDate = ChangeDate("1-1-2007")
        mImplementationDate = ChangeDate("1-1-2007")

        InitWH()
        InitOtherTaxes()

    End Sub

    Private Shared Sub InitWH()

    End Sub

    Private Shared Sub InitOtherTaxes()

    End Sub

    Friend Sub New(ByVal IsDemo As Boolean)

        mIsDemo = IsDemo
        MyBase.mImplementationDate = mImplementationDate

        MyBase.mTaxObjId = mTaxObjId
        MyBase.mTaxObjName = mTaxObjName

        MyBase.mEffectiveDate = mEffectiveDate

        MyBase.mEmpTaxDecs = mEmpTaxDecs
        MyBase.mEmperTaxDecs = mEmperTaxDecs

        ' These run only after every base field above is assigned, so those fields already hold
        ' the Nevada values when the calls start.
        InitEmpTaxes()
        InitEmperTaxes()

    End Sub

End Class
