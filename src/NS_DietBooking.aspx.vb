' Declares the code-behind fields of an ASP.NET page that lists and books diet entries. The fields
' are WithEvents references to server controls, plus a few per-request state fields. Because they
' are declared WithEvents, event handlers elsewhere in this partial class can attach to control
' events through Handles clauses. The page also marks itself as requiring read and write session
' state.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports System.Data
Imports System.Web
#Region "DietBook"
''' <summary>
''' NS_DietBooking :Partial Class implements all operations of Diet, which is called in Nursing station and ward pages
''' </summary>
Partial Public Class NS_DietBooking
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Protected WithEvents divLoadMessage As UpdateProgress
    ''' <summary>
    ''' Each field name must match the ID of a server control in the page markup so that ASP.NET
    ''' assigns the control to it. If the names do not match, the field stays Nothing and any code
    ''' that uses it fails.
    ''' </summary>
    Protected WithEvents hdnMaximized As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnstopped As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ScriptManager1 As ScriptManager
    Protected WithEvents DivRightCloseButton As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnSearch As System.Web.UI.WebControls.Button
    Protected WithEvents btclear As System.Web.UI.WebControls.Button
    Protected WithEvents divsearchpatient As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divSearch As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Hidden inputs such as this one carry values between browser script and server code, because
    ''' the Value set on either side is posted back with the next request.
    ''' </summary>
    Protected WithEvents hdnPatNo As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divLbl_DocName As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hdnInpatNo As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnslnoextraitem As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnchargeable As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdncheck As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdneditmode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnAllExtraFood As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnModifyChargeable As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Div_Room As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divNPO As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divCP As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divBystanderNPO As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div_FromDate As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div_ToDate As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents HidServiceType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnScCode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnRcCode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnslcode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnNpostatus As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnNoFoodStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents div_SelFoodType As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents imgBtn_doctorDiagnosis As System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents hdnServerDate As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnMaxDate As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidSelectedDate As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents imgBtn_DietList As System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents div_dropList As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents imgViewDiet As System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents btnViewDiet As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Divstopdietclose As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Hidden1 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtDietCurntDate As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivOneDate As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnShow As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DivBetweenDates As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' The Repeater produces no markup until it is given a data source and bound; its items are
    ''' then rendered from its templates.
    ''' </summary>
    Protected WithEvents RptrDietBook As System.Web.UI.WebControls.Repeater
    ''' <summary>
    ''' Controls placed inside this UpdatePanel are refreshed by partial postbacks instead of a full
    ''' page reload, which is why it is paired with the ScriptManager.
    ''' </summary>
    Protected WithEvents upPaneldt As UpdatePanel
    Protected WithEvents RptrDietBookExtra As System.Web.UI.WebControls.Repeater
    Protected WithEvents SaveStop As System.Web.UI.WebControls.Button
    Protected WithEvents div_EntryBlock As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents headerGroup As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divDietGroup As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div_DietEntryList As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' This field starts as an empty string rather than Nothing, so string operations on it are
    ''' safe before it is assigned.
    ''' </summary>
    Public strBookedDates As String = ""
    ''' <summary>
    ''' ASP.NET creates a new page object for each request, so this business object and the
    ''' DataTable below are created fresh per request and are not shared between users.
    ''' </summary>
    Public _dietParamBLL As New Cylaza.Mediware.CAS.Domain.DiataryBLL
    Private _dtParm As New DataTable
    ''' <summary>
    ''' Like the other string fields, this one starts empty, so code that reads it before assignment
    ''' gets an empty string rather than Nothing.
    ''' </summary>
    Public bystanderdietNPO As String = ""

    ''' <summary>
    ''' The constructor is parameterless so ASP.NET can instantiate the page. Field initializers run
    ''' as part of it, before the empty body.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
#End Region
