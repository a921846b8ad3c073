Imports System.Text.RegularExpressions

''' <summary>The page's jobs, driven over HTTP through the running site as a browser posts them.</summary>
Public Class PageTests

    <Fact>
    Public Sub PageAnswersWithItsFormAndTitle()
        ' Opened with a CallFrom query and no patient number. The page must still answer OK with
        ' its form.
        Dim page As PageClient = New PageClient().Get("/NS/DietBooking.aspx?CallFrom=DTDietbooking&Cmodule=DT")
        Assert.Equal(Net.HttpStatusCode.OK, page.StatusCode)
        Assert.Contains("<form", page.Html)
        Assert.Matches("<title>\s*Diet Booking\s*</title>", page.Html)
    End Sub

    <Fact>
    Public Sub PageForAPatientRendersEverySliceOfItsMarkup()
        Dim ip As String = NewAdmission()
        ' NewAdmission numbers the patient and the admission alike, so one number fills both pt_no
        ' and IpNo.
        Dim html As String = New PageClient().Get("/NS/DietBooking.aspx?pt_no=" & ip & "&IpNo=" & ip & "&Cmodule=NS").Html
        For Each part In {"<script src=""../js/jquery.min.js"">", "function ShowError(", "function DispNpo(", "function dietRepeaterControlReset(",
                          "function ExtraDietRepeaterControlReset(", "function DisplayPreviousEntryView(", "CancelDiet",
                          "<td style=""width: 15%;"">Patient ID</td>", "id=""tblPatientDetails""", "id=""slidePanel""",
                          "id=""div_stopDietBook""", "id=""imgBtn_StopDiet""", "id=""thchargeable""", ">Diet Group<", ">Diet Type<", ">Supply Time<"}
            Assert.Contains(part, html)
        Next
        ' Counts opening and closing tags as a check on whole markup. "\b" keeps longer tag names
        ' out of the count. Nesting is not checked.
        Assert.Equal(Regex.Matches(html, "<table\b").Count, Regex.Matches(html, "</table>").Count)
        Assert.Equal(Regex.Matches(html, "<tr\b").Count, Regex.Matches(html, "</tr>").Count)
    End Sub

End Class
