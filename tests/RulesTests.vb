''' <summary>The rules of the program's own helpers that its jobs rest on.</summary>
Public Class RulesTests

    <Fact>
    Public Sub FieldCodeAndFieldNumAreInverse()
        ' FieldCode and FieldNum must map back and forth for every index from 0 to FieldMaxIndex.
        ' FieldCount has no code, giving "", and an unknown name such as "Company" gives -1.
        For i As Integer = 0 To FieldMaxIndex
            Assert.Equal(i, FieldNum(FieldCode(i)))
        Next
        Assert.Equal("", FieldCode(FieldCount))
        Assert.Equal(-1, FieldNum("Company"))
    End Sub

    <Fact>
    Public Sub ShortFieldNameDitoGivesTheLongName()
        clsXMLContactLang.Init()
        Reset_LocalisedFieldName()
        ' "DITO" as the short default makes the short name take the long user name, so field 33
        ' shows "Surname" in both forms.
        clsXMLContactLang.Set_LocalisedOrUserFieldName(33, clsXMLContactLang.enLangStringType.EN_LANG_SHORT_DEFAULT, "DITO")
        clsXMLContactLang.Set_LocalisedOrUserFieldName(33, clsXMLContactLang.enLangStringType.EN_LANG_LONG_USER, "Surname")
        Assert.Equal("Surname", Get_LocalisedFieldNameShort(33))
        clsXMLContactLang.Set_LocalisedOrUserFieldName(23, clsXMLContactLang.enLangStringType.EN_LANG_SHORT_USER, "FN")
        Assert.Equal("FN", Get_LocalisedFieldNameShort(23))
        Assert.Equal("FirstName", Get_LocalisedFieldNameLong(23))
        ' The field names are shared state, so they are reset for the tests that follow.
        Reset_LocalisedFieldName()
    End Sub

    <Fact>
    Public Sub BirthdaySortOrdersByNextBirthdayWithoutBirthdayLast()
        Dim objSort As New clsContactSpecificSort
        Dim datToday As Date = Date.Today
        objSort.ClearSpecificSort()
        ' An empty date sorts last. A birthday 3 days past is almost a year away, and one 5 days
        ' ahead is nearest. The expected order is therefore 3, 2, 1, and only the two dated
        ' entries count as relevant.
        objSort.InsertSpecificSortData(1, 11, objSort.GetMonthAndDayDifferenceFromNow(""))
        objSort.InsertSpecificSortData(2, 12, objSort.GetMonthAndDayDifferenceFromNow(datToday.AddDays(-3).AddYears(-30).ToString("yyyyMMdd")))
        objSort.InsertSpecificSortData(3, 13, objSort.GetMonthAndDayDifferenceFromNow(datToday.AddDays(5).AddYears(-20).ToString("yyyyMMdd")))
        objSort.FinishSpecificSort()
        Assert.Equal({3, 2, 1}, {objSort.GetDBIndex(1), objSort.GetDBIndex(2), objSort.GetDBIndex(3)})
        Assert.Equal(2, objSort.CountRelevant)
    End Sub

    <Fact>
    Public Sub GetInkAndDecodeRtfRoundTrip()
        Dim strText As String = "B" & ChrW(228) & "r " & ChrW(12288) & "x {C:\y}"
        ' The text mixes non-ASCII characters, braces and a backslash, which RTF must escape.
        ' GetInk ends its bytes with 0, and decoding must give back the exact text.
        Dim aryInk() As Byte = GetInk(strText)
        Assert.Equal(0, aryInk(aryInk.Length - 1))
        Assert.Equal(strText, decode_rtf(get_str(aryInk)))
    End Sub

    <Fact>
    Public Sub FillCollectionSplitsAtEachComma()
        ' An empty part between two commas stays as an empty entry, while an empty input gives no
        ' entries at all.
        Assert.Equal({"23", "33", "", "31"}, FillCollection("23,33,,31").Cast(Of String).ToArray)
        Assert.Equal(0, FillCollection("").Count)
    End Sub

End Class
