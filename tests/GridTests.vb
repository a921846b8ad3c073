Imports System.Text.RegularExpressions
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>
''' The page's header, lists and entry grids, driven over HTTP as the browser posts them, on an
''' admission each test stores for itself. Hidden code fields that the client script fills are
''' posted with the codes it would set.
''' </summary>
Public Class GridTests

    ''' <summary>
    ''' Grid ids as rendered; every field of a grid is named grid$ctlNN$id.
    ''' </summary>
    Private Const Diets As String = "RptrDietEntryTable", Extras As String = "RptrExtraDietList", Groups As String = "RptDietGroup"

    ''' <summary>
    ''' The admission number goes in as both pt_no and IpNo; more appends extra query pairs such as
    ''' "&amp;DietGroup=Y".
    ''' </summary>
    Private Shared Function Open(ip As String, Optional more As String = "") As PageClient
        Return New PageClient().Get("/NS/DietBooking.aspx?pt_no=" & ip & "&IpNo=" & ip & "&Cmodule=NS" & more)
    End Function

    ''' <summary>The full name of a grid's field (the grids share some ids); the last one when rows repeat it.</summary>
    Private Shared Function F(page As PageClient, grid As String, id As String, Optional row As Integer = -1) As String
        ' The $ separators are escaped, so this finds names like
        ' "RptrDietEntryTable$ctl02$hdnFooterDietCode"; grid and id go into the pattern as they
        ' are. The assert fails the test when a grid lacks the field.
        Dim names = Regex.Matches(page.Html, "name=""(" & grid & "\$ctl\d+\$" & id & ")""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        Assert.True(names.Count > 0, "no field " & grid & "$..." & id)
        ' row -1 takes the last match, which for footer fields and buttons is the footer;
        ' otherwise row counts rendered rows from 0.
        Return names(If(row < 0, names.Count - 1, row))
    End Function

    ''' <summary>The values of a grid's field in its rendered rows, in order.</summary>
    Private Shared Function Col(page As PageClient, grid As String, id As String) As String()
        ' Matches only a value attribute that follows the name inside the same tag.
        Return Regex.Matches(page.Html, "name=""" & grid & "\$ctl\d+\$" & id & """[^>]*value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The text of an element, tags left out.</summary>
    Private Shared Function Text(page As PageClient, id As String) As String
        ' Takes the inner HTML up to the first closing div and strips tags; HTML entities stay
        ' encoded, so the name test expects &lt;b&gt;.
        Return Regex.Replace(Regex.Match(page.Html, "id=""" & id & """[^>]*>(.*?)</div>", RegexOptions.Singleline).Groups(1).Value, "<[^>]*>", "").Trim()
    End Function

    ''' <summary>Clicks an image button of a grid (row: which rendered row; footer buttons are the last), posting id/value pairs.</summary>
    Private Shared Function Click(page As PageClient, grid As String, button As String, Optional row As Integer = -1, Optional fields() As String = Nothing) As PageClient
        Dim changes As New Dictionary(Of String, String)
        ' fields alternates id and value, hence step 2; Nothing means no changed fields.
        For i As Integer = 0 To If(fields, {}).Length - 1 Step 2
            ' Each id resolves to its last name, the footer's copy of the field.
            changes(F(page, grid, fields(i))) = fields(i + 1)
        Next
        ' An image button click is posted as its name plus ".x" with value "1", together with the
        ' changed fields.
        Return page.Post(F(page, grid, button, row) & ".x", changes, "1")
    End Function

    Private Shared Function AddDiet(page As PageClient, supply As String, diet As String, Optional person As String = "P") As PageClient
        ' Both the visible text and the hidden code fields are set, because client script would
        ' normally fill the hidden ones.
        Return Click(page, Diets, "DietListingImagebtnAdd", fields:={"OptDiet_PersonType", person, "hdnFooterPersonType", person, "hidFooterSupplyCode", supply,
                     "Txt_SupplyTime", supply, "hdnFooterDietCode", diet, "txt_DietType", diet, "txtItem_qty", "1"})
    End Function

    Private Shared Function AddExtra(page As PageClient, supply As String, item As String, Optional qty As String = "1", Optional person As String = "P") As PageClient
        ' The extra item is posted as not chargeable, "N", with the quantity as given, so zero and
        ' non-numeric values can be tried.
        Return Click(page, Extras, "ExtrFoodBtnAdd", fields:={"OptExtra_PersonType", person, "hdnFooterExtraPatType", person, "hidFooterSupplyTimeCode", supply,
                     "txt_FootersupplyTime", supply, "hidFooteritemCode", item, "txt_Item", item, "txt_qty", qty, "hdnExtraChargable", "N"})
    End Function

    Private Shared Function AddGroup(page As PageClient, code As String, Optional person As String = "P") As PageClient
        ' The group footer has no supply time, only person type and diet code.
        Return Click(page, Groups, "DietListingImagebtnAdd", fields:={"OptDiet_PersonType", person, "hdnFooterPersonType", person, "hdnFooterDietCode", code, "txt_DietType", code})
    End Function

    ''' <summary>The footer's person-type select: its options' values, in order.</summary>
    Private Shared Function FooterOptions(page As PageClient, grid As String, id As String) As String()
        ' Escapes the field name because it contains $, then takes the whole select up to its
        ' closing tag.
        Dim select_ = Regex.Match(page.Html, "<select name=""" & Regex.Escape(F(page, grid, id)) & """.*?</select>", RegexOptions.Singleline).Value
        Return Regex.Matches(select_, "<option[^>]*value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub OpeningForAnAdmissionShowsHeaderBookingHistoryAndDailyTemplates()
        ' Stored with markup in the name and no birth date, so no age.
        Dim ip = NewAdmission("Test <b>Patient</b>")
        Dim day = Date.Today.AddDays(30)
        Dim booking As New InPatDietBookingDto With {.InPatNo = ip, .PatientNo = ip, .HospitalCode = "HO1", .UserCode = "U001", .BookedDate = day, .BookedToDate = day.AddDays(1), .DietRemarks = "No salt"}
        booking.DietList.Add(New DietItem With {.DietBookedToPerson = "P", .DietCode = "SOFT", .SupplyTimeCode = "L", .Qty = "1"})
        Assert.True(New InPatDietBookingBLL().InsertDietRequest(booking, ""))

        Dim page = Open(ip)
        Assert.Equal(ip, Text(page, "divLbl_pId"))
        ' The stored markup comes back HTML-encoded, followed by a comma and no age.
        Assert.StartsWith("Test &lt;b&gt;Patient&lt;/b&gt;,", Text(page, "divLbl_PatientName"))
        Assert.Equal(ip, Text(page, "divLbl_IpNo"))
        Assert.Equal("Ward 1", Text(page, "divLbl_NursingStation"))
        Assert.Equal("101-A", Text(page, "divLbl_BedNo"))
        ' The history grid lists exactly the one stored booking, by its serial and its date.
        Assert.Equal({New InPatDietBookingBLL().GetDietSlno(ip, day)}, Col(page, "RptrDietHistoryList", "hdndbslno"))
        Assert.Equal({day.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)}, Col(page, "RptrDietHistoryList", "hdndietDate"))
        Assert.Contains("No salt", page.Html)
        Assert.Contains("Standard Day", page.Html)
        ' Only checks that the daily template grid renders a select button; F fails the test
        ' otherwise.
        F(page, "Rptr_dailyDietList", "btnimgSelDietList")
    End Sub

    <Fact>
    Public Sub DietaryOfficeSearchFillsTheHeaderOrSaysWhatIsWrong()
        Dim ip = NewAdmission()
        ' Opened as the dietary office with no admission, so the header stays empty until a
        ' search.
        Dim page = New PageClient().Get("/NS/DietBooking.aspx?CallFrom=DTDietbooking&Cmodule=DT")
        page.PostBackEvent("btnSearch", New Dictionary(Of String, String) From {{"Txtptno", ip}})
        Assert.Empty(page.Messages())
        Assert.Equal(ip, Text(page, "divLbl_pId"))
        Assert.Equal(ip, Text(page, "divLbl_IpNo"))
        Assert.Equal("Ward 1", Text(page, "divLbl_NursingStation"))

        ' An unknown number reports "Patient not found" and clears the header.
        page.PostBackEvent("btnSearch", New Dictionary(Of String, String) From {{"Txtptno", "NOSUCH" & ip}})
        Assert.Equal({"Patient not found"}, page.Messages())
        Assert.Equal("", Text(page, "divLbl_pId"))

        page.PostBackEvent("btnSearch", New Dictionary(Of String, String) From {{"Txtptno", ""}})
        Assert.Equal({"Please Enter Patient ID."}, page.Messages())

        ' Opened with no admission number and not by the dietary office, it opens and searches too.
        page = New PageClient().Get("/NS/DietBooking.aspx?Cmodule=NS").PostBackEvent("btnSearch")
        Assert.Equal(Net.HttpStatusCode.OK, page.StatusCode)
        Assert.Equal({"Please Enter Patient ID."}, page.Messages())
    End Sub

    <Fact>
    Public Sub DietGridAddsRefusesEditsInPlaceDeletesAndClears()
        Dim page = Open(NewAdmission())
        AddDiet(page, "B", "NORMAL")
        AddDiet(page, "L", "SOFT")
        Assert.Empty(page.Messages())
        ' Item ids count from 1 in the order the lines were added.
        Assert.Equal({"1", "2"}, Col(page, Diets, "hdndietLItemId"))
        Assert.Equal({"NORMAL", "SOFT"}, Col(page, Diets, "hdndietLDietCode"))

        ' A blank supply time is refused and the grid keeps its two rows.
        AddDiet(page, "", "LIQUID")
        Assert.Equal({"Supply Time cannot be blank"}, page.Messages())
        Assert.Equal({"1", "2"}, Col(page, Diets, "hdndietLItemId"))

        ' Edit copies row 0 into the footer, including its item number.
        Click(page, Diets, "DietListingimgEdit", 0)
        Assert.Equal("1", page.Value(F(page, Diets, "hidFootItemSlno")))
        Assert.Equal("NORMAL", page.Value(F(page, Diets, "hdnFooterDietCode")))
        ' With the item number in the footer, Add replaces row 1 in place and keeps its id.
        Click(page, Diets, "DietListingImagebtnAdd", fields:={"hdnFooterDietCode", "DIAB", "txt_DietType", "DIAB"})
        Assert.Equal({"1", "2"}, Col(page, Diets, "hdndietLItemId"))
        Assert.Equal({"DIAB", "SOFT"}, Col(page, Diets, "hdndietLDietCode"))

        Click(page, Diets, "DietListingimgDelete", 0)
        ' The remaining row keeps id 2; ids are not renumbered after a delete.
        Assert.Equal({"2"}, Col(page, Diets, "hdndietLItemId"))

        Click(page, Diets, "DietListingimgEdit", 0)
        ' Clear empties the footer, so the next Add appends a new row instead of replacing the
        ' edited one.
        Click(page, Diets, "DietListingImagebtnClear")
        Assert.Equal("", page.Value(F(page, Diets, "hidFootItemSlno")))
        Assert.Equal("", page.Value(F(page, Diets, "hdnFooterDietCode")))
        AddDiet(page, "D", "LIQUID")
        Assert.Equal({"SOFT", "LIQUID"}, Col(page, Diets, "hdndietLDietCode"))
    End Sub

    <Fact>
    Public Sub ExtraFoodGridAddsRefusesZeroQuantityEditsAndDeletes()
        Dim page = Open(NewAdmission())
        AddExtra(page, "B", "MILK")
        AddExtra(page, "T", "JUICE", "2")
        AddExtra(page, "D", "EGG", "0")
        Assert.Equal({"Qty cannot be zero"}, page.Messages())
        ' A non-numeric quantity gets the same message as zero, and neither row is added.
        AddExtra(page, "D", "EGG", "one")
        Assert.Equal({"Qty cannot be zero"}, page.Messages())
        Assert.Equal({"MILK", "JUICE"}, Col(page, Extras, "hidExtraItemCode"))

        Click(page, Extras, "ExtrFoodBtnEdit", 0)
        Assert.Equal("1", page.Value(F(page, Extras, "hidFooterItemNo")))
        ' Only the quantity changes; the row stays first with its item code.
        Click(page, Extras, "ExtrFoodBtnAdd", fields:={"txt_qty", "3"})
        Assert.Equal({"MILK", "JUICE"}, Col(page, Extras, "hidExtraItemCode"))
        Assert.Equal({"3", "2"}, Col(page, Extras, "hidExtraQty"))

        ' The cancel button on row 1 removes JUICE.
        Click(page, Extras, "ExtrFoodBtnCancel", 1)
        Assert.Equal({"MILK"}, Col(page, Extras, "hidExtraItemCode"))
    End Sub

    <Fact>
    Public Sub DietGroupGridTakesOneGroupAndDeletesIt()
        Dim page = Open(NewAdmission(), "&DietGroup=Y")
        AddGroup(page, "GEN")
        Assert.Equal({"GEN"}, Col(page, Groups, "hdnDGCode"))

        AddGroup(page, "RENAL")
        ' With DietGroup=Y a second group is refused and the first stays.
        Assert.Equal({"Only one diet group can be add at a time"}, page.Messages())
        Assert.Equal({"GEN"}, Col(page, Groups, "hdnDGCode"))

        Click(page, Groups, "DGimgDelete", 0)
        Assert.Empty(Col(page, Groups, "hdnDGCode"))

        ' A By-Stander's group is edited in place.
        AddGroup(page, "GEN", "B")
        Click(page, Groups, "DGimgEdit", 0)
        Click(page, Groups, "DietListingImagebtnAdd", fields:={"hdnFooterDietCode", "RENAL", "txt_DietType", "RENAL"})
        Assert.Equal({"RENAL"}, Col(page, Groups, "hdnDGCode"))
        Assert.Equal({"B"}, Col(page, Groups, "hdnDGPersonType"))

        ' Without DietGroup=Y the grid takes several groups, but an edit makes no second row of a group.
        page = Open(NewAdmission())
        AddGroup(page, "GEN")
        AddGroup(page, "RENAL")
        Click(page, Groups, "DGimgEdit", 0)
        Click(page, Groups, "DietListingImagebtnAdd", fields:={"hdnFooterDietCode", "RENAL", "txt_DietType", "RENAL"})
        ' Editing GEN to RENAL while RENAL is already listed is refused, and both rows stay
        ' unchanged.
        Assert.Equal({"Diet schedule already added"}, page.Messages())
        Assert.Equal({"GEN", "RENAL"}, Col(page, Groups, "hdnDGCode"))
    End Sub

    <Fact>
    Public Sub DailyTemplateIsAddedOnce()
        Dim page = Open(NewAdmission())
        Click(page, "Rptr_dailyDietList", "btnimgSelDietList", 0)
        ' Row 0 of the daily templates adds three lines in one click: NORMAL for B and L, SOFT for
        ' D.
        Assert.Equal({"NORMAL", "NORMAL", "SOFT"}, Col(page, Diets, "hdndietLDietCode"))
        Assert.Equal({"B", "L", "D"}, Col(page, Diets, "hdndietLSupplyCode"))

        Click(page, "Rptr_dailyDietList", "btnimgSelDietList", 0)
        ' A second click on the same template is refused and the ids stay 1 to 3.
        Assert.Equal({"Template already added"}, page.Messages())
        Assert.Equal({"1", "2", "3"}, Col(page, Diets, "hdndietLItemId"))
    End Sub

    <Fact>
    Public Sub SortingOrdersBothGridsBySupplyTimeRank()
        Dim page = Open(NewAdmission())
        AddDiet(page, "D", "NORMAL")
        AddDiet(page, "E", "NORMAL")
        AddDiet(page, "L", "SOFT")
        AddExtra(page, "T", "MILK")
        AddExtra(page, "B", "JUICE")
        page.PostBackEvent("btnSortSupplyTimeEntry")
        ' Added as D, E, L, the lines sort to E, L, D, so the rank is not alphabetical by code.
        Assert.Equal({"E", "L", "D"}, Col(page, Diets, "hdndietLSupplyCode"))
        page.PostBackEvent("btnSoutSupplyTimeExtra")
        Assert.Equal({"B", "T"}, Col(page, Extras, "hidExtraSuplyCode"))
    End Sub

    <Fact>
    Public Sub AfterAnAddTheFooterOffersBothPersonTypesAndTheRowKeepsTheChosenOne()
        Dim page = Open(NewAdmission())
        ' Takes the HTML from the first occurrence of the field to the end of its table row.
        Dim firstRow = Function(field As String) Regex.Match(page.Html, field & ".*?</tr>", RegexOptions.Singleline).Value
        AddDiet(page, "B", "NORMAL", "B")
        Assert.Equal({"B"}, Col(page, Diets, "hdndietLPersonType"))
        Assert.Contains("By-Stander", firstRow("hdndietLItemId"))
        Assert.Equal({"P", "B"}, FooterOptions(page, Diets, "OptDiet_PersonType"))

        ' By-Stander lines may repeat, and one is edited in place.
        AddDiet(page, "B", "NORMAL", "B")
        Click(page, Diets, "DietListingimgEdit", 1)
        Click(page, Diets, "DietListingImagebtnAdd", fields:={"hdnFooterDietCode", "SOFT", "txt_DietType", "SOFT"})
        Assert.Empty(page.Messages())
        Assert.Equal({"NORMAL", "SOFT"}, Col(page, Diets, "hdndietLDietCode"))

        AddExtra(page, "B", "MILK", person:="B")
        Assert.Equal({"B"}, Col(page, Extras, "hidExtraPersonType"))
        Assert.Contains("By-Stander", firstRow("hidExtraItemSlno"))
        Assert.Equal({"P", "B"}, FooterOptions(page, Extras, "OptExtra_PersonType"))
    End Sub

    <Fact>
    Public Sub RowAddedAfterASortGetsItsOwnIdSoDeletingItCancelsThatRow()
        Dim page = Open(NewAdmission())
        AddDiet(page, "D", "NORMAL")
        AddDiet(page, "B", "NORMAL")
        AddExtra(page, "D", "MILK")
        AddExtra(page, "B", "MILK")
        page.PostBackEvent("btnSortSupplyTimeEntry")
        page.PostBackEvent("btnSoutSupplyTimeExtra")
        ' Added after both sorts, so it renders third in each grid.
        AddDiet(page, "L", "SOFT")
        AddExtra(page, "L", "JUICE")
        Click(page, Diets, "DietListingimgDelete", 2)
        Click(page, Extras, "ExtrFoodBtnCancel", 2)
        ' Deleting rendered row 2 removed only the new L line, leaving the sorted B and D rows.
        Assert.Equal({"B", "D"}, Col(page, Diets, "hdndietLSupplyCode"))
        Assert.Equal({"B", "D"}, Col(page, Extras, "hidExtraSuplyCode"))
    End Sub

End Class
