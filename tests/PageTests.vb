''' <summary>The page's jobs, driven over HTTP through the running site as a browser posts them.</summary>
Public Class PageTests

    <Fact>
    Public Sub PageAnswersWithItsFormAndTitle()
        Dim page As PageClient = New PageClient().Get("/NS/DietBooking.aspx?CallFrom=DTDietbooking&Cmodule=DT")
        Assert.Equal(Net.HttpStatusCode.OK, page.StatusCode)
        Assert.Contains("<form", page.Html)
        Assert.Matches("<title>\s*Diet Booking\s*</title>", page.Html)
    End Sub

End Class
