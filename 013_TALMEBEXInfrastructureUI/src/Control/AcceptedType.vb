Namespace Control

    ''' <summary>
    ''' What a text box accepts as input (WICExtender.SetValueType) and the kind of value of a
    ''' WICComboBox. The numeric kinds accept digits only; the decimal and money kinds also one
    ''' decimal point; alpha letters and spaces; AlphaNumeric letters and digits; the rest anything.
    ''' </summary>
    Public Enum AcceptedType
        All
        [String]
        Text
        Generic
        StringType
        Standard
        AllPrintable
        NotRestricted
        FreeText_IgnoreSpecialCharacters
        None
        alpha
        AlphaNumeric
        [Integer]
        Int
        NonZeroInteger
        NumericInteger
        NumberOnly
        PAN
        Numeric
        [Decimal]
        DecimalType
        Dec2
        ToNumber
        MONEY
        MoneyType
        Currency
        CurrencyTwoDecimals
    End Enum

End Namespace
