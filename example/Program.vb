''' <summary>
''' Does the engine's part with Selector19: lists the catalog, or picks one jurisdiction's
''' calculator and prints what it holds.
''' </summary>
Module Program

    ''' <summary>
    ''' Returns the process exit code: 0 after listing or describing, 2 for arguments it cannot
    ''' read, and 1 when picking or printing a calculator throws.
    ''' </summary>
    Function Main(ByVal args As String()) As Integer
        ' Invariant culture fixes how the rates and table numbers printed below are formatted, for
        ' example a decimal point rather than a comma, whatever the machine's settings.
        CultureInfo.CurrentCulture = CultureInfo.InvariantCulture
        ' "--demo" counts only as the first argument; dropping it keeps the positions the same, so
        ' "--demo Mn 2019-03-01" is read like "Mn 2019-03-01".
        Dim demo = args.Length > 0 AndAlso args(0) = "--demo"
        If demo Then args = args.Skip(1).ToArray()
        Dim selector = If(demo, New Selector19(True, 0), New Selector19())
        ' With no jurisdiction or date left, the catalog is listed instead.
        If args.Length = 0 Then
            ListCatalog(selector)
            Return 0
        End If

        Dim objId As pbTaxObjId
        Dim day As Date
        ' Enum.TryParse also accepts numbers, so IsDefined is what rejects "99". The name match is
        ' case-sensitive, so "mn" fails, and the date must be exactly yyyy-MM-dd, so "2019-3-1"
        ' fails.
        If args.Length > 3 OrElse args.Length < 2 OrElse Not [Enum].TryParse(args(0), objId) OrElse Not [Enum].IsDefined(objId) _
            OrElse Not Date.TryParseExact(args(1), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, day) _
            OrElse (args.Length = 3 AndAlso args(2) <> "eff") Then
            Console.Error.WriteLine("usage: Example [--demo] [<jurisdiction such as Id, Fed, Mn, NoTaxSol> <yyyy-MM-dd> [eff]]")
            Return 2
        End If
        Try
            ' A third argument (which can only be "eff" here) picks by effective date; otherwise
            ' the day is matched against implementation dates.
            Describe(If(args.Length = 3, selector.SelectByEffectivityDate(objId, day), selector.SelectByImplementationDate(objId, day)))
            Return 0
        Catch e As Exception
            Console.Error.WriteLine(e.Message)
            Return 1
        End Try
    End Function

    Private Sub ListCatalog(ByVal selector As Selector19)
        Console.WriteLine("Years: " & String.Join(", ", Selector19.AvailableYears))
        Console.WriteLine($"Tax year {selector.TaxYear}, revision {selector.Revision}")
        For Each revision In Selector19.CatalogRevisions
            Console.WriteLine($"{revision.RevisionCode}  implemented {revision.ImplementationDate:yyyy-MM-dd}  effective {revision.EffectiveDate:yyyy-MM-dd}  released {revision.ReleaseDate:yyyy-MM-dd}  {revision.Note}")
        Next
    End Sub

    Private Sub Describe(ByVal calculator As ITaxObject)
        Console.WriteLine($"{calculator.GetType().Name}: {calculator.TaxObjName}")
        Console.WriteLine($"  effective {calculator.EffectiveDate:yyyy-MM-dd}, implemented {calculator.ImplementationDate:yyyy-MM-dd}, demo {calculator.IsDemo}")
        ' VB's string comparison treats Nothing as equal to "", so a missing name skips the line
        ' just as an empty one does.
        If calculator.W4Name <> "" Then Console.WriteLine($"  {calculator.W4Name}: {calculator.W4Link}")
        If calculator.TaxGuideName <> "" Then Console.WriteLine($"  {calculator.TaxGuideName}: {calculator.TaxGuideLink}")
        DescribeTaxes("employee", calculator.EmpTaxes)
        DescribeTaxes("employer", calculator.EmperTaxes)
    End Sub

    ''' <summary>
    ''' Each row prints as Over / BaseTax / Rate. A Nothing TaxDefinitions throws partway through
    ''' the output, and Main turns that into exit code 1.
    ''' </summary>
    Private Sub DescribeTaxes(ByVal Kind As String, ByVal Taxes As alteviaTaxDescriptions)
        For Each tax In Taxes
            Console.WriteLine($"  {Kind} tax {tax.ShortName} ({tax.LongName})")
            For Each definition In tax.TaxDefinitions
                Console.WriteLine($"    {definition.Name}: {definition.TaxRateType}, default rate {definition.DeftRate}, whole-dollar rounding {definition.ReqWholeDollarRound}")
                For Each table In definition.TaxTables
                    Console.WriteLine($"      table {table.Key}")
                    For Each row In table
                        Console.WriteLine($"        {row.Over} / {row.BaseTax} / {row.Rate}")
                    Next
                Next
            Next
            For Each prompt In tax.UIPrompts
                Console.WriteLine($"    prompt {prompt.Desc}, default {prompt.DeftValue}")
            Next
        Next
    End Sub

End Module
