Imports Valtatia.Logging

''' <summary>
''' Step 2 of the order: a quantity and a unit for each product, grouped by category in sort order,
''' plus order notes. Next keeps the lines with a quantity above zero, marks the order complete and
''' goes on to the deposit.
''' </summary>
Public Class EnterOrder
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim ohOrder As OrderHeader = State.CurrentOrder

        If ohOrder Is Nothing Then
            Response.Redirect("~\Customer.aspx")
            Exit Sub
        ElseIf ohOrder.PaymentStatus <> PaymentStatusEnum.Unpaid Then
            ' Orders already paid or in payment cannot be changed any more.
            State.CurrentOrder = Nothing
            Response.Redirect("~\Customer.aspx")
            Exit Sub
        End If

        If IsPostBack = False Then
            ' Grouped by category in the order of each category's first product.
            Dim lstProducts As List(Of Product) = Product.LoadAll().OrderBy(Function(p) p.SortOrder).ToList()
            rptCategories.DataSource = lstProducts.GroupBy(Function(p) p.Category)
            rptCategories.DataBind()
            txtNotes.Text = ohOrder.Notes
        End If

    End Sub

    ''' <summary>
    ''' The inner product repeater is bound by then, so each product row is filled from the order's
    ''' line for that product, if it has one.
    ''' </summary>
    Private Sub rptCategories_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles rptCategories.ItemDataBound

        Dim ohOrder As OrderHeader = State.CurrentOrder

        For Each riProduct As RepeaterItem In CType(e.Item.FindControl("rptProducts"), Repeater).Items
            Dim pProduct As Product = CType(riProduct.DataItem, Product)
            Dim olLine As OrderLine = ohOrder.Lines.Find(Function(l) l.ProductID = pProduct.ID)
            Dim cmbUnit As DropDownList = CType(riProduct.FindControl("cmbUnit"), DropDownList)
            Dim lblPrice As Label = CType(riProduct.FindControl("lblPrice"), Label)

            cmbUnit.Items.Add(New ListItem("each", Config.RALBETOItemTypeEach))
            cmbUnit.Items.Add(New ListItem("kg", Config.RALBETOItemTypeKilo))
            Dim strUnit As String = If(olLine IsNot Nothing AndAlso cmbUnit.Items.FindByValue(olLine.Unit) IsNot Nothing, olLine.Unit, GetDefaultUnit(pProduct))
            cmbUnit.SelectedValue = strUnit
            cmbUnit.Enabled = Config.AllowUomChanges

            lblPrice.Visible = Config.ShowPrices
            lblPrice.Text = pProduct.Price.ToString("C2") & If(pProduct.WeightBased, " / kg", " each")

            If olLine IsNot Nothing Then
                CType(riProduct.FindControl("txtQuantity"), TextBox).Text = olLine.Quantity.ToString("0.###")
            End If
        Next

    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click

        Dim ohOrder As OrderHeader = State.CurrentOrder

        If ohOrder IsNot Nothing Then
            ohOrder.Delete()
            Log.LogInfo("Cancelled order entry. ID=" & ohOrder.ID.ToString)
            State.CurrentOrder = Nothing
        End If

        Response.Redirect("~\")

    End Sub

    Private Sub butBack_Click(sender As Object, e As EventArgs) Handles butBack.Click

        Response.Redirect("~\Customer.aspx")

    End Sub

    ''' <summary>
    ''' Every row is checked before anything is saved: a quantity must be a number of at least 0,
    ''' whole for items sold each and with at most 3 decimals for kilograms. Blank and zero rows
    ''' give no line, so lines set to zero are removed; at least one line must remain.
    ''' </summary>
    Private Sub butNext_Click(sender As Object, e As EventArgs) Handles butNext.Click

        Dim ohOrder As OrderHeader = State.CurrentOrder
        ' Prices and tax come from the stored products, not from the page.
        Dim dctProducts As Dictionary(Of Integer, Product) = Product.Load()
        Dim lstLines As New List(Of OrderLine)
        Dim bPassedTests As Boolean = True

        For Each riCategory As RepeaterItem In rptCategories.Items
            For Each riProduct As RepeaterItem In CType(riCategory.FindControl("rptProducts"), Repeater).Items
                Dim intProductID As Integer = CInt(CType(riProduct.FindControl("hfProductID"), HiddenField).Value)
                Dim strQuantity As String = CType(riProduct.FindControl("txtQuantity"), TextBox).Text.Trim

                ' A product deleted since the page was shown is left out.
                If strQuantity.Length = 0 OrElse Not dctProducts.ContainsKey(intProductID) Then Continue For

                Dim pProduct As Product = dctProducts(intProductID)
                Dim strUnit As String = If(Config.AllowUomChanges, CType(riProduct.FindControl("cmbUnit"), DropDownList).SelectedValue, GetDefaultUnit(pProduct))
                Dim intDecimals As Integer = If(strUnit = Config.RALBETOItemTypeKilo, 3, 0)
                Dim decQuantity As Decimal

                If Not Decimal.TryParse(strQuantity, decQuantity) OrElse decQuantity < 0 OrElse decQuantity <> Math.Round(decQuantity, intDecimals) Then
                    BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert(String.Format("Quantity for {0} is invalid. Please enter {1}.", pProduct.Name, If(intDecimals = 0, "a whole number", "a number with up to 3 decimals")), BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
                    bPassedTests = False
                ElseIf decQuantity > 0 Then
                    ' The order's existing line for this product is kept, so it is updated rather
                    ' than deleted and inserted again.
                    Dim olLine As OrderLine = ohOrder.Lines.Find(Function(l) l.ProductID = intProductID)
                    If olLine Is Nothing Then
                        olLine = New OrderLine(pProduct.ID, decQuantity, strUnit, pProduct.Tax, String.Empty, pProduct.Price)
                    Else
                        olLine.Unit = strUnit
                        olLine.Taxable = pProduct.Tax
                        olLine.UnitPriceIncTax = pProduct.Price
                        olLine.Quantity = decQuantity
                    End If
                    lstLines.Add(olLine)
                End If
            Next
        Next

        If bPassedTests AndAlso lstLines.Count = 0 Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Please enter a quantity for at least one product.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        End If

        If bPassedTests = True Then
            ' Lines missing from the new list are deleted by Save.
            ohOrder.Lines.Clear()
            ohOrder.Lines.AddRange(lstLines)
            ohOrder.Notes = txtNotes.Text
            ohOrder.Complete = True
            ohOrder.Save()
            Log.LogInfo("Order entered. ID=" & ohOrder.ID.ToString & ", Lines=" & lstLines.Count.ToString)

            Response.Redirect("~/Deposit.aspx")
        End If

    End Sub

    Private Function GetDefaultUnit(ByVal pProduct As Product) As String

        Return If(pProduct.WeightBased, Config.RALBETOItemTypeKilo, Config.RALBETOItemTypeEach)

    End Function

End Class
