' Adjusts each diet entry row as the repeater binds it, using hidden status fields to hide
' cancelled rows and choose which action cells show.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports Cylaza.Mediware.CAS.Domain

Partial Class NS_DietBooking

    Inherits System.Web.UI.Page

    Protected Sub RptrDietEntryTable_ItemDataBound(sender As Object, e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles RptrDietEntryTable.ItemDataBound
        Dim objGenfn As GenFunction
        ' Only data rows are checked, since header and footer items lack these hidden fields.
        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) Then
            If CType(e.Item.FindControl("hdndietLItemCancel"), HtmlInputHidden).Value = "C" Then
                e.Item.Visible = False
            End If
            Dim DietChangeAdd As ImageButton = CType(e.Item.FindControl("btnDietChangeAdd"), ImageButton)
            ' The add-today button shows only for "Y"; any other value, even empty, hides it.
            If CType(e.Item.FindControl("hdnChangetodays"), HtmlInputHidden).Value = "Y" Then
                DietChangeAdd.ImageUrl = "../Img/add_today.png"
            Else
                DietChangeAdd.Visible = False
            End If

            ' Billed "Y" or "K" hides the edit and close cells; otherwise only hidedietentrycol is
            ' hidden.
            If CType(e.Item.FindControl("hdnBilled"), HtmlInputHidden).Value = "Y" Or CType(e.Item.FindControl("hdnBilled"), HtmlInputHidden).Value = "K" Then
                Dim Closecolhid As HtmlTableCell
                Dim Editcolhid As HtmlTableCell = CType(e.Item.FindControl("Editcolhid"), HtmlTableCell)
                Closecolhid = CType(e.Item.FindControl("Closecolhid"), HtmlTableCell)
                Editcolhid.Visible = False
                Closecolhid.Visible = False
            Else
                Dim hideDietEntryCol As HtmlTableCell = CType(e.Item.FindControl("hidedietentrycol"), HtmlTableCell)
                hideDietEntryCol.Visible = False
            End If
        End If
        ' This sits outside the item-type check, so it runs for every repeater item, header and
        ' footer included.
        objGenfn = New GenFunction
        objGenfn.RunScript(Me, "dietRepeaterControlReset();", False)
    End Sub

End Class
