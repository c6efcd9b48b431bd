' Admin page for maintaining the product list through a ListView, open only to logged-in users.
' Every handler reloads all products sorted by SortOrder, applies one change, renumbers SortOrder
' to 0..n-1, saves the whole list with Product.Save and rebinds with the edit row cleared. Each
' edit therefore works on stored data, not on view state.
Imports System.Web.UI.WebControls

Public Class Products
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		' Anonymous visitors go to login; Response.End stops the rest of the page from running.
		If (State.LoggedInUser Is Nothing) Then
			Response.Redirect("~/admin/Login.aspx")
			Response.End()
			Return
		End If

		' Only the first request binds here; postbacks are rebound by the ListView event handlers
		' themselves.
		If (Not IsPostBack) Then
            PopulateProducts()
		End If
	End Sub

    Private Sub lvProducts_ItemEditing(sender As Object, e As System.Web.UI.WebControls.ListViewEditEventArgs) Handles lvProducts.ItemEditing
		Dim lstProducts As List(Of Product) = GetSortedProducts()
		' EditIndex must be set before DataBind so that the row at that position renders its edit
		' template.
		lvProducts.EditIndex = e.NewEditIndex
		lvProducts.DataSource = lstProducts
		lvProducts.DataBind()
    End Sub

    Private Sub lvProducts_ItemUpdating(sender As Object, e As System.Web.UI.WebControls.ListViewUpdateEventArgs) Handles lvProducts.ItemUpdating
        Dim lstProducts As List(Of Product) = GetSortedProducts()

		' The row position only locates the controls; the product itself is matched by the ID in
		' the hidden field against the freshly loaded list.
		Dim hfProductID As HiddenField = DirectCast(lvProducts.Items(e.ItemIndex).FindControl("hfProductID"), HiddenField)
        Dim intProductID As Integer = Integer.Parse(hfProductID.Value)
        For Each p As Product In lstProducts
            If (p.ID = intProductID) Then
				p.Category = DirectCast(lvProducts.Items(e.ItemIndex).FindControl("txtCategory"), TextBox).Text
				p.Code = DirectCast(lvProducts.Items(e.ItemIndex).FindControl("txtCode"), TextBox).Text
				p.Name = DirectCast(lvProducts.Items(e.ItemIndex).FindControl("txtName"), TextBox).Text
				p.WeightBased = DirectCast(lvProducts.Items(e.ItemIndex).FindControl("chkWeightBased"), CheckBox).Checked
				p.Tax = DirectCast(lvProducts.Items(e.ItemIndex).FindControl("chkTaxable"), CheckBox).Checked
				' Decimal.Parse throws on an empty or non-numeric price, unlike insert, which
				' falls back to 0.
				p.Price = Decimal.Parse(DirectCast(lvProducts.Items(e.ItemIndex).FindControl("txtPrice"), TextBox).Text)
            End If
        Next

        ' Renumbering before saving keeps SortOrder consecutive even if stored values had gaps.
        SetProductSortOrder(lstProducts)

        Product.Save(lstProducts)

		lvProducts.EditIndex = -1
		lvProducts.DataSource = lstProducts
		lvProducts.DataBind()
	End Sub

    Private Sub lvProducts_ItemCanceling(sender As Object, e As System.Web.UI.WebControls.ListViewCancelEventArgs) Handles lvProducts.ItemCanceling
		Dim lstProducts As List(Of Product) = GetSortedProducts()
		lvProducts.EditIndex = -1
		lvProducts.DataSource = lstProducts
		lvProducts.DataBind()
	End Sub

    Private Sub lvProducts_ItemDeleting(sender As Object, e As System.Web.UI.WebControls.ListViewDeleteEventArgs) Handles lvProducts.ItemDeleting
        Dim lstProducts As List(Of Product) = GetSortedProducts()

		Dim hfProductID As HiddenField = DirectCast(lvProducts.Items(e.ItemIndex).FindControl("hfProductID"), HiddenField)
        Dim intProductID As Integer = Integer.Parse(hfProductID.Value)
        ' The index is not advanced after a removal, because the next item shifts into the same
        ' slot. For IDs [5, 7, 9], deleting 7 removes it at index 1, then checks 9 at index 1
        ' again. Every product with that ID is removed.
        Dim intIndex As Integer = 0
        While (intIndex < lstProducts.Count)
            Dim p As Product = lstProducts(intIndex)
            If (p.ID = intProductID) Then
                lstProducts.Remove(p)
                p.Delete()
            Else
                intIndex += 1
            End If
        End While

		' Closing the gap turns orders 0, 1, 2 into 0, 1 after the middle product is deleted.
		SetProductSortOrder(lstProducts)

		Product.Save(lstProducts)

		lvProducts.EditIndex = -1
		lvProducts.DataSource = lstProducts
		lvProducts.DataBind()
	End Sub

    Private Sub lvProducts_ItemInserting(sender As Object, e As System.Web.UI.WebControls.ListViewInsertEventArgs) Handles lvProducts.ItemInserting
		Dim lstProducts As List(Of Product) = GetSortedProducts()

		Dim p As New Product
		With p
			.Category = DirectCast(e.Item.FindControl("txtCategory"), TextBox).Text
			.Code = DirectCast(e.Item.FindControl("txtCode"), TextBox).Text
            .Name = DirectCast(e.Item.FindControl("txtName"), TextBox).Text
            .WeightBased = DirectCast(e.Item.FindControl("chkWeightBased"), CheckBox).Checked
			.Tax = DirectCast(e.Item.FindControl("chkTaxable"), CheckBox).Checked

			Dim decTemp As Decimal
			' An unparsable price is stored as 0 rather than raising an error.
			.Price = If(Decimal.TryParse(DirectCast(e.Item.FindControl("txtPrice"), TextBox).Text, decTemp), decTemp, 0D)

			' Count places the new product last; with three products numbered 0 to 2, it gets 3.
			.SortOrder = lstProducts.Count
		End With
		lstProducts.Add(p)

		SetProductSortOrder(lstProducts)

		Product.Save(lstProducts)

        lvProducts.EditIndex = -1
		lvProducts.DataSource = lstProducts
		lvProducts.DataBind()
	End Sub

	Private Function GetSortedProducts() As List(Of Product)
		Dim lstProducts As List(Of Product) = Product.LoadAll()
		' Sorts ascending by SortOrder; List.Sort is not stable, so products with equal values may
		' come back in any order.
		lstProducts.Sort(Function(l, r) (l.SortOrder.CompareTo(r.SortOrder)))
		Return lstProducts
	End Function

	Private Sub SetProductSortOrder(lstProducts As List(Of Product))
		' Starts at 0 by default, so positions follow the list's current order.
		Dim intIndex As Integer
        For Each p As Product In lstProducts
            p.SortOrder = intIndex
			intIndex += 1
		Next
	End Sub

    Private Sub PopulateProducts()
		Dim lstProducts As List(Of Product) = GetSortedProducts()
		lvProducts.DataSource = lstProducts
		lvProducts.DataBind()
    End Sub

End Class
