' Stand-in for the tax engine that loads this catalog: the classes its catalogs build on, with
' only the members they use. Each stores what it is given and gives it back; computing a tax is
' the engine's work and is not done here.
Imports Altevia.TaxEngine.pbInterfaces2

Namespace TaxObjects

    ''' <summary>
    ''' Base of every calculator. A calculator sets the protected fields, and the engine reads them
    ''' back through ITaxObject.
    ''' </summary>
    Public MustInherit Class alteviaTaxObject
        Implements ITaxObject

        Protected mTaxObjId As pbTaxObjId
        Protected mTaxObjName As String
        Protected mEffectiveDate As Date
        Protected mImplementationDate As Date
        Protected mEmpTaxDecs As New alteviaTaxDescriptions
        Protected mEmperTaxDecs As New alteviaTaxDescriptions
        Protected mDeftSupRate As Double
        Protected mBonusRate As Double
        Protected mBonusRateTip As String
        Protected mIsDemo As Boolean
        Protected mDemoStatus As String
        Protected mW4Name As String
        Protected mW4Link As String
        Protected mTaxGuideName As String
        Protected mTaxGuideLink As String
        Private mEmpTaxes As New alteviaTaxDescriptions
        Private mEmperTaxes As New alteviaTaxDescriptions

        ''' <summary>
        ''' Reads a month-day-year date such as "1-25-2019", whatever the machine's culture.
        ''' </summary>
        Protected Shared Function ChangeDate(ByVal MonthDayYear As String) As Date
            Return Date.ParseExact(MonthDayYear, "M-d-yyyy", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Loads the employee taxes this object reports from mEmpTaxDecs.
        ''' </summary>
        Protected Sub InitEmpTaxes()
            mEmpTaxes = New alteviaTaxDescriptions
            mEmpTaxes.AddRange(mEmpTaxDecs)
        End Sub

        ''' <summary>
        ''' Loads the employer taxes this object reports from mEmperTaxDecs.
        ''' </summary>
        Protected Sub InitEmperTaxes()
            mEmperTaxes = New alteviaTaxDescriptions
            mEmperTaxes.AddRange(mEmperTaxDecs)
        End Sub

        Public ReadOnly Property TaxObjName As String Implements ITaxObject.TaxObjName
            Get
                Return mTaxObjName
            End Get
        End Property

        Public ReadOnly Property EffectiveDate As Date Implements ITaxObject.EffectiveDate
            Get
                Return mEffectiveDate
            End Get
        End Property

        Public ReadOnly Property ImplementationDate As Date Implements ITaxObject.ImplementationDate
            Get
                Return mImplementationDate
            End Get
        End Property

        Public ReadOnly Property IsDemo As Boolean Implements ITaxObject.IsDemo
            Get
                Return mIsDemo
            End Get
        End Property

        Public ReadOnly Property W4Name As String Implements ITaxObject.W4Name
            Get
                Return mW4Name
            End Get
        End Property

        Public ReadOnly Property W4Link As String Implements ITaxObject.W4Link
            Get
                Return mW4Link
            End Get
        End Property

        Public ReadOnly Property TaxGuideName As String Implements ITaxObject.TaxGuideName
            Get
                Return mTaxGuideName
            End Get
        End Property

        Public ReadOnly Property TaxGuideLink As String Implements ITaxObject.TaxGuideLink
            Get
                Return mTaxGuideLink
            End Get
        End Property

        Public ReadOnly Property EmpTaxes As alteviaTaxDescriptions Implements ITaxObject.EmpTaxes
            Get
                Return mEmpTaxes
            End Get
        End Property

        Public ReadOnly Property EmperTaxes As alteviaTaxDescriptions Implements ITaxObject.EmperTaxes
            Get
                Return mEmperTaxes
            End Get
        End Property
    End Class

    Public Class alteviaTaxDescriptions
        Inherits List(Of alteviaTaxDescription)
    End Class

    Public Class alteviaTaxDescription
        Public Property ExcludeCode As pbExclude
        Public Property ShortName As String
        Public Property LongName As String
        Public Property TaxType As pbTaxType
        Public Property TaxDefinitions As alteviaTaxDefinitions
        Public Property UIPrompts As New List(Of alteviaPrompt)
    End Class

    Public Class alteviaTaxDefinitions
        Inherits List(Of alteviaTaxDefinition)
    End Class

    Public Class alteviaTaxDefinition
        Public Property Name As String
        Public Property TaxRateType As pbTaxRateType
        Public Property DeftRate As Double
        Public Property ReqWholeDollarRound As Boolean
        Public Property PreTaxRec As alteviaPreTaxRecognizer
        Public Property TaxTables As New alteviaTaxTables
    End Class

    ''' <summary>
    ''' A definition's tables, each found by its key, in the order they were added.
    ''' </summary>
    Public Class alteviaTaxTables
        Inherits ObjectModel.KeyedCollection(Of String, alteviaTaxTable)

        Public Overloads Function Add(ByVal TableKey As String) As alteviaTaxTable
            Dim table As New alteviaTaxTable(TableKey)
            Add(table)
            Return table
        End Function

        Protected Overrides Function GetKeyForItem(ByVal table As alteviaTaxTable) As String
            Return table.Key
        End Function
    End Class

    ''' <summary>
    ''' One table's rows, in the order they were added.
    ''' </summary>
    Public Class alteviaTaxTable
        Inherits List(Of alteviaTaxBracket)

        Public ReadOnly Property Key As String

        Public Sub New(ByVal TableKey As String)
            Key = TableKey
        End Sub

        Public Overloads Sub Add(ByVal Over As Double, ByVal BaseTax As Double, ByVal Rate As Double)
            Add(New alteviaTaxBracket(Over, BaseTax, Rate))
        End Sub
    End Class

    ''' <summary>
    ''' One row: above Over, the tax is BaseTax plus Rate times the excess.
    ''' </summary>
    Public Class alteviaTaxBracket
        Public ReadOnly Property Over As Double
        Public ReadOnly Property BaseTax As Double
        Public ReadOnly Property Rate As Double

        Public Sub New(ByVal Over As Double, ByVal BaseTax As Double, ByVal Rate As Double)
            Me.Over = Over
            Me.BaseTax = BaseTax
            Me.Rate = Rate
        End Sub
    End Class

    ''' <summary>
    ''' Which pre-tax plans lower the wages a tax applies to. With ExcludeAll, a plan counts only
    ''' once it is set to True.
    ''' </summary>
    Public Class alteviaPreTaxRecognizer
        Private ReadOnly mExcludeAll As Boolean
        Private ReadOnly mPlans As New Dictionary(Of pbPreTaxType, Boolean)

        Public Sub New(ByVal ExcludeAll As Boolean)
            mExcludeAll = ExcludeAll
        End Sub

        Public Property RecognizePlan(ByVal Plan As pbPreTaxType) As Boolean
            Get
                Return mPlans.GetValueOrDefault(Plan, Not mExcludeAll)
            End Get
            Set(ByVal value As Boolean)
                mPlans(Plan) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A prompt's choices: code, then the text shown, in the order they were added.
    ''' </summary>
    Public Class alteviaPickList
        Inherits OrderedDictionary(Of String, String)
    End Class

    Public Class alteviaPrompt
        Public Property Desc As String
        Public Property Type As pbPromptType
        Public Property SubType As pbPromptSubType
        Public Property ValueType As pbPromptValueType
        Public Property DeftValue As Object
        Public Property AssocValue As Double
        Public Property PromptWhen As pbPromptWhen
        Public Property PickList As alteviaPickList
        Public Property DependentsOnPrompt As alteviaPrompt
        Public Property DependentsOnValuesArray As ArrayList
    End Class

    ''' <summary>
    ''' Base of a catalog's selector. The engine creates the catalog's selector, reads its revision
    ''' and tax year, and asks it for one calculator per jurisdiction.
    ''' </summary>
    Public MustInherit Class alteviaSelector
        Protected mRegion As Integer
        Protected mDemo As Boolean
        Protected mLic As LicCheck
        Protected mHelpFile As String
        Protected mRevision As String
        Protected mCatalogRevisions As List(Of ICatalogRevision)
        Protected mTaxYear As Integer

        ''' <summary>
        ''' Setup of the licensed constructors, once mLic and mHelpFile are set. The stand-in has
        ''' nothing more to set up.
        ''' </summary>
        Protected Sub Initialize()
        End Sub

        ''' <summary>
        ''' Setup of the demo constructor, once mRegion and mDemo are set. The stand-in has nothing
        ''' more to set up.
        ''' </summary>
        Protected Sub PbInitialize()
        End Sub

        ''' <summary>
        ''' A jurisdiction is served only when the licence allows it; with no licence, never.
        ''' </summary>
        Protected Function IsValid(ByVal ObjId As pbTaxObjId) As Boolean
            Return mLic IsNot Nothing AndAlso mLic.Allows(ObjId)
        End Function

        Public MustOverride Function SelectByEffectivityDate(ByVal ObjId As pbTaxObjId, ByVal EffDate As Date) As ITaxObject
        Public MustOverride Function SelectByImplementationDate(ByVal ObjId As pbTaxObjId, ByVal ImpDate As Date) As ITaxObject

        Public ReadOnly Property Revision As String
            Get
                Return mRevision
            End Get
        End Property

        Public ReadOnly Property TaxYear As Integer
            Get
                Return mTaxYear
            End Get
        End Property
    End Class

    Public Class AlteviaCatalogRevision
        Implements ICatalogRevision

        Public Property Note As String Implements ICatalogRevision.Note
        Public Property ImplementationDate As Date Implements ICatalogRevision.ImplementationDate
        Public Property EffectiveDate As Date Implements ICatalogRevision.EffectiveDate
        Public Property ReleaseDate As Date Implements ICatalogRevision.ReleaseDate
        Public Property RevisionCode As String Implements ICatalogRevision.RevisionCode
    End Class

    ''' <summary>
    ''' Stand-in for the licence check. It reads no key and allows no jurisdiction.
    ''' </summary>
    Public NotInheritable Class LicCheck
        Public Sub New(ByVal LicPath As String)
        End Sub

        Public Function Allows(ByVal ObjId As pbTaxObjId) As Boolean
            Return False
        End Function
    End Class

End Namespace
