' Builds one flat-rate employee withholding tax once per type and gives it to every instance. Its
' definition holds a single table with one row at the default rate, and five input prompts go with
' it. The shared constructor runs Init, which sets the identity, dates and rates and then calls
' InitWH. InitWH builds the definition, the table and the prompts into the shared mEmpTaxDecs. The
' Friend constructor sets the demo status, assigns the shared values to the base fields and only
' then calls InitEmpTaxes and InitEmperTaxes.
Option Compare Text

Public NotInheritable Class alteviaIL1901
    Inherits Altevia.TaxEngine.TaxObjects.alteviaTaxObject

    ''' <summary>
    ''' The shared constructor fills these fields once, before any instance exists, and every
    ''' instance receives the same values.
    ''' </summary>
    Private Shared mTaxObjId As Altevia.TaxEngine.pbInterfaces2.pbTaxObjId
    Private Shared mTaxObjName As String
    Private Shared mEffectiveDate As Date
    Private Shared mImplementationDate As Date
    Private Shared mEmpTaxDecs As New Altevia.TaxEngine.TaxObjects.alteviaTaxDescriptions
    Private Shared mEmperTaxDecs As New Altevia.TaxEngine.TaxObjects.alteviaTaxDescriptions
    Private Shared mDeftSupRate As Double
    Private Shared mBonusRate As Double
    Private Shared mBonusRateTip As String = ""
    ''' <summary>
    ''' Each constant is a monetary amount paired with one allowance prompt: mPerAllow with Basic
    ''' Allows and mDepAllow with Added Allows.
    ''' </summary>
    Private Const mPerAllow As Double = 2275.0
    Private Const mDepAllow As Double = 1000.0

    ''' <summary>
    ''' Runs Init the first time the type is used, so the shared fields are ready before the Friend
    ''' constructor reads them.
    ''' </summary>
    Shared Sub New()
        Init()
    End Sub


    Private Shared Sub Init()
        mTaxObjId = TaxEngine.pbInterfaces2.pbTaxObjId.Il
        mTaxObjName = "Illinois"
        mEffectiveDate = ChangeDate("1-1-2019")
        mImplementationDate = ChangeDate("1-1-2019")
        ' The same rate feeds the definition's default, the only table row and the Flat % prompt
        ' default, because InitWH reads it after this line.
        mDeftSupRate = 0.0495
        mBonusRate = 0.0495
        mBonusRateTip = ""
        InitWH()
        InitOtherTaxes()
    End Sub

    Private Shared Sub InitWH()
        Dim wWH As New Altevia.TaxEngine.TaxObjects.alteviaTaxDefinition
        ' A flat-tax rate type with no whole-dollar rounding, unlike a bracket setup.
        wWH.TaxRateType = TaxEngine.pbInterfaces2.pbTaxRateType.pbTaxRateTypeFlatTax
        wWH.Name = "W/H"
        wWH.ReqWholeDollarRound = False
        wWH.DeftRate = mDeftSupRate

        wWH.PreTaxRec = New TaxObjects.alteviaPreTaxRecognizer(True) 'default all pre-tax deductions and benefits false

        'select >standard pay plan and continuing only to lower taxable wages
        wWH.PreTaxRec.RecognizePlan(Altevia.TaxEngine.pbInterfaces2.pbPreTaxType.pbCafeteriaPlanPretax_Std) = True
        ' Cafeteria plans are recognized along with the standard and continuing plans; every other
        ' pre-tax type keeps the constructor's default.
        wWH.PreTaxRec.RecognizePlan(Altevia.TaxEngine.pbInterfaces2.pbPreTaxType.pbCafeteriaPlanPretax_Cont) = True
        wWH.PreTaxRec.RecognizePlan(Altevia.TaxEngine.pbInterfaces2.pbPreTaxType.pbPlanPretax_Std) = True
        wWH.PreTaxRec.RecognizePlan(Altevia.TaxEngine.pbInterfaces2.pbPreTaxType.pbPlanPretax_Cont) = True


        ' Gives the new definition an empty table collection before its only table is added.
        wWH.TaxTables = New TaxObjects.alteviaTaxTables()
        Dim tt As Altevia.TaxEngine.TaxObjects.alteviaTaxTable
        ' The single key N matches the Normal status code; L and X get no table.
        tt = wWH.TaxTables.Add("N")
        ' One row starting at 0 with no base amount, at the rate in mDeftSupRate (0.0495).
        tt.Add(0, 0, mDeftSupRate)

        ' The description joins mEmpTaxDecs before its names, type and definitions are set; the
        ' rest of this method keeps filling in this same tax object.
        Dim tax As New TaxObjects.alteviaTaxDescription
        tax.ExcludeCode = TaxEngine.pbInterfaces2.pbExclude.pbWith_Holding_Tax
        tax.ShortName = "W/H"
        mEmpTaxDecs.Add(tax)

        tax.LongName = "Withholding Tax"
        tax.TaxDefinitions = New Altevia.TaxEngine.TaxObjects.alteviaTaxDefinitions
        tax.TaxType = TaxEngine.pbInterfaces2.pbTaxType.pbTaxTypeWith_Holding
        tax.TaxDefinitions.Add(wWH)

        'define UI Prompts
        '-----------------------
        Dim myPrompt As TaxObjects.alteviaPrompt
        Dim statusPrompt As TaxObjects.alteviaPrompt
        Dim TempList As New Altevia.TaxEngine.TaxObjects.alteviaPickList
        TempList.Add("N", "Normal")
        TempList.Add("L", "L-Flat %")
        TempList.Add("X", "Exempt")

        statusPrompt = New TaxObjects.alteviaPrompt
        statusPrompt.PickList = TempList
        statusPrompt.Desc = "Status"
        ' N is the only code with a table, and it matches the mDemoStatus that the constructor
        ' sets.
        statusPrompt.DeftValue = "N"
        statusPrompt.Type = TaxEngine.pbInterfaces2.pbPromptType.pbPromptTypeStatic
        statusPrompt.ValueType = TaxEngine.pbInterfaces2.pbPromptValueType.pbPromptValueTypeString
        tax.UIPrompts.Add(statusPrompt)

        myPrompt = New TaxObjects.alteviaPrompt
        myPrompt.Desc = "Basic Allows"
        myPrompt.Type = TaxEngine.pbInterfaces2.pbPromptType.pbPromptTypeInputNumeric
        myPrompt.SubType = TaxEngine.pbInterfaces2.pbPromptSubType.pbPromptSubTypeMonetaryAllowance
        myPrompt.ValueType = TaxEngine.pbInterfaces2.pbPromptValueType.pbPromptValueTypeNumeric
        ' Neither allowance prompt sets DeftValue. Each pairs its count with a constant as the
        ' associated amount: 2275 here and 1000 for Added Allows.
        myPrompt.AssocValue = mPerAllow
        myPrompt.PromptWhen = TaxEngine.pbInterfaces2.pbPromptWhen.pbPromptWhenGTEZero
        ' Both allowance prompts are tied to statusPrompt for X and L, the codes that have no
        ' table.
        myPrompt.DependentsOnPrompt = statusPrompt
        myPrompt.DependentsOnValuesArray = New ArrayList(2)
        myPrompt.DependentsOnValuesArray.Add("X")
        myPrompt.DependentsOnValuesArray.Add("L")
        tax.UIPrompts.Add(myPrompt)

        myPrompt = New TaxObjects.alteviaPrompt
        myPrompt.Desc = "Added Allows"
        myPrompt.Type = TaxEngine.pbInterfaces2.pbPromptType.pbPromptTypeInputNumeric
        myPrompt.SubType = TaxEngine.pbInterfaces2.pbPromptSubType.pbPromptSubTypeMonetaryAllowance
        myPrompt.ValueType = TaxEngine.pbInterfaces2.pbPromptValueType.pbPromptValueTypeNumeric
        myPrompt.AssocValue = mDepAllow
        myPrompt.PromptWhen = TaxEngine.pbInterfaces2.pbPromptWhen.pbPromptWhenGTEZero
        myPrompt.DependentsOnPrompt = statusPrompt
        myPrompt.DependentsOnValuesArray = New ArrayList(2)
        myPrompt.DependentsOnValuesArray.Add("X")
        myPrompt.DependentsOnValuesArray.Add("L")
        tax.UIPrompts.Add(myPrompt)

        myPrompt = New TaxObjects.alteviaPrompt
        myPrompt.Desc = "Flat %"
        myPrompt.Type = TaxEngine.pbInterfaces2.pbPromptType.pbPromptTypeInputRate
        myPrompt.ValueType = TaxEngine.pbInterfaces2.pbPromptValueType.pbPromptValueTypeRate
        ' Copied from mDeftSupRate, so it equals wWH.DeftRate and the single table row's rate.
        myPrompt.DeftValue = mDeftSupRate
        myPrompt.PromptWhen = TaxEngine.pbInterfaces2.pbPromptWhen.pbPromptWhenDeftValue
        myPrompt.DependentsOnPrompt = statusPrompt
        ' Only L ties this prompt to statusPrompt, matching the L-Flat % entry.
        myPrompt.DependentsOnValuesArray = New ArrayList(1)
        myPrompt.DependentsOnValuesArray.Add("L")
        tax.UIPrompts.Add(myPrompt)

        myPrompt = New TaxObjects.alteviaPrompt
        myPrompt.Desc = "Added W/H"
        myPrompt.Type = TaxEngine.pbInterfaces2.pbPromptType.pbPromptTypeInputAmount
        myPrompt.ValueType = TaxEngine.pbInterfaces2.pbPromptValueType.pbPromptValueTypeAmount
        ' Added W/H has no link to statusPrompt and defaults to 0.
        myPrompt.DeftValue = 0
        tax.UIPrompts.Add(myPrompt)

    End Sub


    ''' <summary>
    ''' Empty, so the shared constructor leaves mEmperTaxDecs without entries.
    ''' </summary>
    Private Shared Sub InitOtherTaxes()
        'NA
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can create instances.
    ''' </summary>
    Friend Sub New(ByVal IsDemo As Boolean)
        MyBase.New()
        mIsDemo = IsDemo
        ' N matches both the status prompt default and the only table key.
        mDemoStatus = "N"
        MyBase.mImplementationDate = mImplementationDate
        MyBase.mTaxObjId = mTaxObjId
        MyBase.mTaxObjName = mTaxObjName
        MyBase.mEffectiveDate = mEffectiveDate
        ' The base gets the shared collections that InitWH built once, not new ones.
        MyBase.mEmpTaxDecs = mEmpTaxDecs
        MyBase.mEmperTaxDecs = mEmperTaxDecs
        MyBase.mDeftSupRate = mDeftSupRate
        MyBase.mBonusRate = mBonusRate
        MyBase.mBonusRateTip = mBonusRateTip
        mW4Link = "http://tax.illinois.gov/taxforms/withholding/il-w-4.pdf"
        mW4Name = "IL-W-4"
        mTaxGuideLink = "http://tax.illinois.gov/TaxForms/Withholding/2018-IL-700-T.pdf"
        mTaxGuideName = "Booklet IL-700-T"
        ' These run after every base field above is assigned, so anything they read from the base
        ' already holds this type's values.
        InitEmpTaxes() 'Load the employee taxes
        InitEmperTaxes() 'Load the employer taxes
    End Sub

End Class
