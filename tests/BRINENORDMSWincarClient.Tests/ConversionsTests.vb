''' <summary>
''' The rules the jobs rest on that need no archive or service: the SQL literals of cp_ToStr, the
''' null handling of GetFieldNull, and the code conversions between the archives and the DMS.
''' </summary>
Public Class ConversionsTests

    <Fact>
    Public Sub TextLiteralsDoubleQuotesAfterTruncation()
        ' The text is cut before its quotes are doubled, so "a'bc" cut to 3 becomes a'b and then
        ' 'a''b', which is longer than the limit of 3.
        Assert.Equal("'O''Neil'", cp_ToStr("T", "O'Neil"))
        Assert.Equal("'a''b'", cp_ToStr("T", "a'bc", 3))
        Assert.Equal("''", cp_ToStr("T", Nothing))
    End Sub

    <Fact>
    Public Sub LogicalLiteralsFollowJetTrue()
        ' S, 1, -1 and true in any case, as well as Boolean True, all give Jet's -1. N and False
        ' give 0, but Nothing gives the text False rather than 0.
        For Each v In New Object() {"S", "s", "1", "-1", "true", True}
            Assert.Equal("-1", cp_ToStr("L", v))
        Next
        Assert.Equal("0", cp_ToStr("L", "N"))
        Assert.Equal("0", cp_ToStr("L", False))
        Assert.Equal("False", cp_ToStr("L", Nothing))
    End Sub

    <Fact>
    Public Sub DateLiteralsAreMonthFirstAndDropSeconds()
        ' Seconds are dropped before the time is judged, so 00:00:30 counts as midnight and leaves
        ' only the date. The year 1850, text that is not a date, Nothing and an empty Nullable all
        ' give NULL.
        Assert.Equal("#03/05/2021 14:30#", cp_ToStr("D", New Date(2021, 3, 5, 14, 30, 59)))
        Assert.Equal("#03/05/2021#", cp_ToStr("D", New Date(2021, 3, 5, 0, 0, 30)))
        Assert.Equal("NULL", cp_ToStr("D", New Date(1850, 1, 1)))
        Assert.Equal("NULL", cp_ToStr("D", "not a date"))
        Assert.Equal("NULL", cp_ToStr("D", Nothing))
        Dim missing As Nullable(Of Date) = Nothing
        Assert.Equal("NULL", cp_ToStr("D", missing))
    End Sub

    <Fact>
    Public Sub NumericLiteralsNormaliseSeparators()
        For Each t In {"N", "V"}
            ' With both a comma and a dot present, the comma is read as the thousands separator.
            ' With only a comma, it is read as the decimal point. S always gives two decimals, so
            ' 1234.5 becomes 1234.50.
            Assert.Equal("1234.56", cp_ToStr(t, "1,234.56"))
            Assert.Equal("12.5", cp_ToStr(t, "12,5"))
            Assert.Equal("0", cp_ToStr(t, ""))
            Assert.Equal("0", cp_ToStr(t, DBNull.Value))
            Assert.Equal("0", cp_ToStr(t, Nothing))
        Next
        Assert.Equal("1234.50", cp_ToStr("S", 1234.5))
        Assert.Equal("0.00", cp_ToStr("S", ""))
    End Sub

    <Fact>
    Public Sub GetFieldNullTrimsCutsAndEmptiesNulls()
        ' The value is trimmed before it is cut, so "  ABCDE " with length 3 gives ABC rather than
        ' "  A". With length 0, True comes back as its text.
        Assert.Equal("", GetFieldNull(DBNull.Value, 0))
        Assert.Equal("ABC", GetFieldNull("  ABCDE ", 3))
        Assert.Equal("AB", GetFieldNull(" AB ", 3))
        Assert.Equal("True", GetFieldNull(True, 0))
    End Sub

    <Fact>
    Public Sub DamageLevelsCollapseToFourCodes()
        ' The detailed levels fold into L, M and G, plus S for replacement and a blank for
        ' shading. Reading a letter back gives the middle level of its group.
        Assert.Equal("L", ConvertXML2Damage(DamageLevel.DamageLightHigh))
        Assert.Equal("L", ConvertDamage2DB(DamageLevel.DamageAligneamentToPoint6))
        Assert.Equal("M", ConvertXML2Damage(DamageLevel.DamageMediumLow))
        Assert.Equal("G", ConvertDamage2DB(DamageLevel.DamageHighHigh))
        Assert.Equal("S", ConvertXML2Damage(DamageLevel.DamageReplace))
        Assert.Equal(" ", ConvertDamage2DB(DamageLevel.DamageShading))
        Assert.Equal(DamageLevel.DamageLightMed, ConvertDamage2XML("L"))
        Assert.Equal(DamageLevel.DamageMediumMed, ConvertDamage2XML("M"))
        Assert.Equal(DamageLevel.DamageHighMed, ConvertDamage2XML("G"))
        ' Unknown and lower-case codes become a replacement.
        Assert.Equal(DamageLevel.DamageReplace, ConvertDamage2XML("l"))
        Assert.Equal(DamageLevel.DamageReplace, ConvertDamage2XML(" "))
    End Sub

    <Fact>
    Public Sub SidesAreFoundBySubstringRightFirst()
        ' D is looked for before S and case is ignored, so SD gives Dx. Going back to a letter,
        ' NoSide and Both both give a blank.
        Assert.Equal(Side.Dx, ConvertLato2XML("dx"))
        Assert.Equal(Side.Sx, ConvertLato2XML("Sx"))
        Assert.Equal(Side.Dx, ConvertLato2XML("SD"))
        Assert.Equal(Side.None, ConvertLato2XML(""))
        Assert.Equal("D", ConvertXML2Lato(Side.Dx))
        Assert.Equal("S", ConvertXML2Lato(Side.Sx))
        Assert.Equal(" ", ConvertXML2Lato(Side.NoSide))
        Assert.Equal(" ", ConvertXML2Lato(Side.Both))
    End Sub

    <Fact>
    Public Sub PaintTypesShareCodesByFinish()
        Assert.Equal("P", ConvertPaintType2XML(PaintType.PastelSingleLayer))
        Assert.Equal("D", ConvertPaintType2XML(PaintType.PastelDoubleLayer))
        Assert.Equal("M", ConvertPaintType2XML(PaintType.MetallizedSingleLayer))
        Assert.Equal("I", ConvertPaintType2XML(PaintType.MicalizedSingleLayer))
        Assert.Null(ConvertPaintType2XML(PaintType.UnKnow))
        Assert.Equal(PaintType.MetallizedDoubleLayer, ConvertXML2PaintType("M"))
        Assert.Equal(PaintType.MicalizedDoubleLayer, ConvertXML2PaintType("I"))
        Assert.Equal(PaintType.UnKnow, ConvertXML2PaintType("m"))
    End Sub

    <Fact>
    Public Sub RecordTypesRoundTrip()
        ' Codes are trimmed and upper-cased before matching. An unknown letter such as X gives
        ' Operation, which goes out as O, so X does not come back unchanged.
        Assert.Equal(RecordType.AggregatePart, ConvertRecordType2XML(" a "))
        Assert.Equal(RecordType.SinglePart, ConvertRecordType2XML("S"))
        Assert.Equal(RecordType.None, ConvertRecordType2XML(""))
        Assert.Equal(RecordType.Operation, ConvertRecordType2XML("X"))
        Assert.Equal("O", ConvertXML2RecordType(RecordType.Operation))
        Assert.Equal("A", ConvertXML2RecordType(RecordType.AggregatePart))
        Assert.Equal("", ConvertXML2RecordType(RecordType.None))
    End Sub

End Class
