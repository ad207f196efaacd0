' Builds one employee withholding tax once per type and gives it to every instance. The tax has a
' definition with two bracket tables and a default flat rate, plus four input prompts. The shared
' constructor runs Init, which sets the identity, dates and rates and then calls InitWH. InitWH
' builds the definition, its tables and the prompts into the shared mEmpTaxDecs. The Friend
' constructor assigns these shared values to the base fields and only then calls InitEmpTaxes and
' InitEmperTaxes. Nothing in this class adds to mEmperTaxDecs.
Option Compare Text

Public NotInheritable Class alteviaID1801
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
    ''' Passed to the Qualifying Children prompt as its associated monetary amount.
    ''' </summary>
    Private Const mStdAllow As Double = 2960.0

    ''' <summary>
    ''' Runs Init the first time the type is used, so the shared fields are ready before the Friend
    ''' constructor reads them.
    ''' </summary>
    Shared Sub New()
        Init()
    End Sub

    ''' <summary>
    ''' mDeftSupRate is set before InitWH, which copies it into the definition and the Flat %
    ''' prompt default.
    ''' </summary>
    Private Shared Sub Init()
        mTaxObjId = TaxEngine.pbInterfaces2.pbTaxObjId.Id
        mTaxObjName = "Idaho"
        mEffectiveDate = ChangeDate("1-1-2018")
        mImplementationDate = ChangeDate("1-1-2018")
        ' The top rate of the tables below.
        mDeftSupRate = 0.06925
        mBonusRate = 0.06925
        mBonusRateTip = ""
        InitWH()
        InitOtherTaxes()
    End Sub

    Private Shared Sub InitWH()
        Dim wWH As New Altevia.TaxEngine.TaxObjects.alteviaTaxDefinition
        wWH.TaxRateType = TaxEngine.pbInterfaces2.pbTaxRateType.pbTaxRateTypeAmtPerAf
        wWH.Name = "W/H"
        wWH.ReqWholeDollarRound = True
        wWH.DeftRate = mDeftSupRate

        wWH.PreTaxRec = New TaxObjects.alteviaPreTaxRecognizer(True) 'default all pre-tax deductions and benefits false

        'select >standard pay plan and continuing only to lower taxable wages
        wWH.PreTaxRec.RecognizePlan(Altevia.TaxEngine.pbInterfaces2.pbPreTaxType.pbPlanPretax_Std) = True
        ' Only these two plan types are switched on; every other pre-tax type keeps the
        ' constructor's default.
        wWH.PreTaxRec.RecognizePlan(Altevia.TaxEngine.pbInterfaces2.pbPreTaxType.pbPlanPretax_Cont) = True

        Dim tt As Altevia.TaxEngine.TaxObjects.alteviaTaxTable

        ' The table keys S and M match two of the status codes in the pick list below; no table is
        ' added for L or X.
        tt = wWH.TaxTables.Add("S")
        ' Rows run from the highest first value down to 0. Each row's second value is the row
        ' below it plus the band width times that lower row's rate: 273 + (23279 − 19519) ×
        ' 0.06625 = 522.1, kept as 522. Likewise 0 + (13504 − 12000) × 0.01125 = 16.92, kept as
        ' 17.
        tt.Add(23279, 522, 0.06925)
        tt.Add(19519, 273, 0.06625)
        tt.Add(18015, 188, 0.05625)
        tt.Add(16511, 118, 0.04625)
        tt.Add(15008, 64, 0.03625)
        tt.Add(13504, 17, 0.03125)
        tt.Add(12000, 0, 0.01125)
        tt.Add(0, 0, 0)

        ' The married rows keep the same rule, for example 34 + (30016 − 27008) × 0.03125 = 128.
        ' Their first values are roughly double the single ones, such as 24000 against 12000.
        tt = wWH.TaxTables.Add("M")
        tt.Add(46558, 1043, 0.06925)
        tt.Add(39038, 545, 0.06625)
        tt.Add(36030, 376, 0.05625)
        tt.Add(33022, 237, 0.04625)
        tt.Add(30016, 128, 0.03625)
        tt.Add(27008, 34, 0.03125)
        tt.Add(24000, 0, 0.01125)
        tt.Add(0, 0, 0)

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
        ' These codes are the strings that the later prompts list in DependentsOnValuesArray. S
        ' and M are also the tax table keys above.
        Dim TempList As New Altevia.TaxEngine.TaxObjects.alteviaPickList
        TempList.Add("S", "Single/HofH")
        TempList.Add("M", "Married")
        TempList.Add("L", "L-Flat %")
        TempList.Add("X", "Exempt")

        statusPrompt = New TaxObjects.alteviaPrompt
        statusPrompt.PickList = TempList
        statusPrompt.Desc = "Status"
        statusPrompt.Type = TaxEngine.pbInterfaces2.pbPromptType.pbPromptTypeStatic
        statusPrompt.ValueType = TaxEngine.pbInterfaces2.pbPromptValueType.pbPromptValueTypeString
        ' The default M is one of the two codes that has a tax table.
        statusPrompt.DeftValue = "M"
        tax.UIPrompts.Add(statusPrompt)

        myPrompt = New TaxObjects.alteviaPrompt
        myPrompt.Desc = "Qualifying Children"
        myPrompt.Type = TaxEngine.pbInterfaces2.pbPromptType.pbPromptTypeInputNumeric
        myPrompt.SubType = TaxEngine.pbInterfaces2.pbPromptSubType.pbPromptSubTypeMonetaryAllowance
        myPrompt.ValueType = TaxEngine.pbInterfaces2.pbPromptValueType.pbPromptValueTypeNumeric
        myPrompt.DeftValue = 0
        ' The entered count is paired with mStdAllow as its monetary allowance.
        myPrompt.AssocValue = mStdAllow
        myPrompt.PromptWhen = TaxEngine.pbInterfaces2.pbPromptWhen.pbPromptWhenGTEZero
        ' Tied to statusPrompt for X and L, the two codes that have no tax table.
        myPrompt.DependentsOnPrompt = statusPrompt
        myPrompt.DependentsOnValuesArray = New ArrayList(2)
        myPrompt.DependentsOnValuesArray.Add("X")
        myPrompt.DependentsOnValuesArray.Add("L")
        tax.UIPrompts.Add(myPrompt)

        myPrompt = New TaxObjects.alteviaPrompt
        myPrompt.Desc = "Flat %"
        myPrompt.Type = TaxEngine.pbInterfaces2.pbPromptType.pbPromptTypeInputRate
        myPrompt.ValueType = TaxEngine.pbInterfaces2.pbPromptValueType.pbPromptValueTypeRate
        ' Copied from mDeftSupRate, so it equals wWH.DeftRate and the top bracket rate of 0.06925.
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
        mTaxGuideLink = "https://tax.idaho.gov/pubs/EPB00006_04-27-2018.pdf"
        mTaxGuideName = "Withholding Tax Guide"
        mW4Name = "W-4"
        mW4Link = "http://www.irs.gov/pub/irs-pdf/fw4.pdf"
        ' These run after every base field above is assigned, so anything they read from the base
        ' already holds this type's values.
        InitEmpTaxes() 'Load the employee taxes
        InitEmperTaxes() 'Load the employer taxes
    End Sub

End Class
