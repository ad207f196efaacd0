' Stand-in for the tax engine that loads this catalog: the ids, enums and interfaces it shares
' with its catalogs, with only the members the catalog and its callers use.
Namespace pbInterfaces2

    Public Enum pbTaxObjId
        Fed
        NoTaxSol
        Al
        Ak
        Az
        Ar
        Ca
        Co
        Ct
        De
        Dc
        Fl
        Ga
        Hi
        Id
        Il
        [In]
        Ia
        Ks
        Ky
        La
        [Me]
        Md
        Ma
        Mi
        Mn
        Ms
        Mo
        Mt
        Ne
        Nv
        Nh
        Nj
        Nm
        Ny
        Nc
        Nd
        Oh
        Ok
        [Or]
        Pa
        Pr
        Ri
        Sd
        Sc
        Tn
        Tx
        Ut
        Vt
        Va
        Wa
        Wv
        Wi
        Wy
    End Enum

    Public Enum pbTaxRateType
        pbTaxRateTypeAmtPerAf
        pbTaxRateTypeFlatTax
    End Enum

    Public Enum pbPreTaxType
        pbPlanPretax_Std
        pbPlanPretax_Cont
        pbCafeteriaPlanPretax_Std
        pbCafeteriaPlanPretax_Cont
    End Enum

    Public Enum pbExclude
        pbWith_Holding_Tax
    End Enum

    Public Enum pbTaxType
        pbTaxTypeWith_Holding
    End Enum

    Public Enum pbPromptType
        pbPromptTypeStatic
        pbPromptTypeInputNumeric
        pbPromptTypeInputRate
        pbPromptTypeInputAmount
    End Enum

    Public Enum pbPromptSubType
        pbPromptSubTypeMonetaryAllowance
    End Enum

    Public Enum pbPromptValueType
        pbPromptValueTypeString
        pbPromptValueTypeNumeric
        pbPromptValueTypeRate
        pbPromptValueTypeAmount
    End Enum

    Public Enum pbPromptWhen
        pbPromptWhenGTEZero
        pbPromptWhenDeftValue
    End Enum

    ''' <summary>
    ''' One jurisdiction's withholding calculator, as a selector hands it out.
    ''' </summary>
    Public Interface ITaxObject
        ReadOnly Property TaxObjName As String
        ReadOnly Property EffectiveDate As Date
        ReadOnly Property ImplementationDate As Date
        ReadOnly Property IsDemo As Boolean
        ReadOnly Property W4Name As String
        ReadOnly Property W4Link As String
        ReadOnly Property TaxGuideName As String
        ReadOnly Property TaxGuideLink As String
        ReadOnly Property EmpTaxes As TaxObjects.alteviaTaxDescriptions
        ReadOnly Property EmperTaxes As TaxObjects.alteviaTaxDescriptions
    End Interface

    Public Interface ICatalogRevision
        ReadOnly Property Note As String
        ReadOnly Property ImplementationDate As Date
        ReadOnly Property EffectiveDate As Date
        ReadOnly Property ReleaseDate As Date
        ReadOnly Property RevisionCode As String
    End Interface

End Namespace
