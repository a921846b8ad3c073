Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.UI.MasterPage
Imports System.Web.Caching
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.Page
Imports System.Web.SessionState
Imports Cylaza.Mediware.CAS.Domain
Partial Public Class NS_DietBooking
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


End Class
