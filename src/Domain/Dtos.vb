Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' One diet booking as the page hands it over: the header values, the period and its lines.
    ''' For a stop, one instance carries one detail line (DietBookSlNo + DBN_ORDER, DBC_STOP).
    ''' </summary>
    Public Class InPatDietBookingDto
        Public Property DietBookSlNo As String = ""
        Public Property InPatNo As String = ""
        Public Property PatientNo As String = ""
        Public Property HospitalCode As String = ""
        Public Property OutLetCode As String = ""
        Public Property Bedcode As String = ""
        Public Property BookedDate As Date
        Public Property BookedToDate As Date
        Public Property CpCurdate As Date
        Public Property UserCode As String = ""
        Public Property USEREDDATE As Date
        Public Property NSUSCODE As String = ""
        Public Property NSEDDATE As Date
        Public Property DietType As String = ""
        Public Property DietRemarks As String = ""
        Public Property NeedDisposable As Boolean
        Public Property TOTALCALORIE As String = ""
        Public Property ChangePlan As String = ""
        Public Property DietChange As Boolean
        Public Property AddDietTodaymast As Boolean
        Public Property Dietcodemast As String = ""
        Public Property NpoRestart As String = ""
        Public Property DocodeNp As String = ""
        Public Property DBC_STOP As String = ""
        Public Property DBN_ORDER As String = ""
        Public Property DietList As New List(Of DietItem)
    End Class

    ''' <summary>
    ''' One line of a booking: a diet group (DgCode only), a diet (DietCode) or an extra-food item
    ''' (ExtraFoodCode), for one person type. ListDbState "C" marks a cancelled line.
    ''' </summary>
    Public Class DietItem
        Public Property DietBookedToPerson As String = ""
        Public Property DgCode As String = ""
        Public Property DietCode As String = ""
        Public Property ExtraFoodCode As String = ""
        Public Property SupplyTimeCode As String = ""
        Public Property Qty As String = ""
        Public Property Chargeable As Boolean
        Public Property ItemRemarks As String = ""
        Public Property DietBookOrders As String = ""
        Public Property DietBookOrdersCP As String = ""
        Public Property ListDbState As String = ""
        Public Property AddDietToday As Boolean
    End Class

    ''' <summary>The special diet status of an admission: SDC_NPO N, Y (NPO) or F (no food).</summary>
    Public Class NPODto
        Public Property IP_NO As String = ""
        Public Property DO_CODE As String = ""
        Public Property OU_CODE As String = ""
        Public Property SDC_NPO As String = ""
        Public Property SDC_RESTART As String = ""
    End Class

End Namespace
