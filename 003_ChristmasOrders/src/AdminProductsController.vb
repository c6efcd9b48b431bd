' Serves authenticated JSON endpoints that list products, fetch one by ID, and rewrite the display
' order; SetOrder loads all products, renumbers them and saves the whole set at once.
Imports System.Web.Http

<Authenticated>
Public Class AdminProductsController
    Inherits ApiController

    <Route("api/product"), HttpGet>
    Public Function GetProducts() As IHttpActionResult
        Return Json(Product.LoadAll())
    End Function

    <Route("api/product/{id:int}"), HttpGet>
    Public Function GetProducts(id As Integer) As IHttpActionResult
        If Product.LoadByID(id) IsNot Nothing Then
            Return Json(Product.LoadByID(id))
        Else
            Return NotFound()
        End If
    End Function

    <Route("api/product/setOrder"), HttpPost>
    Public Function SetOrder(<FromBody> aintProductIDs As Integer()) As IHttpActionResult
        Dim lstProducts As New List(Of Product)
        Dim lstOrphans As New List(Of Integer)
        Dim dicProducts As Dictionary(Of Integer, Product) = Product.Load()
        Dim intPosition As Integer
        Dim objProduct As Product

        For Each id As Integer In aintProductIDs
            If dicProducts.ContainsKey(id) Then
                objProduct = dicProducts(id)
                ' Removing the entry means a repeated ID finds no match the second time, so no
                ' product gets two positions.
                dicProducts.Remove(id)
                objProduct.SortOrder = intPosition
                lstProducts.Add(objProduct)
                intPosition += 1
            Else
                lstOrphans.Add(id)
            End If
        Next

        ' Products left out of the request follow the listed ones: stored {1,2,3} and request
        ' [3,1,9] give 3→0, 1→1, 2→2, with 9 ignored.
        For Each objOrphan As Product In dicProducts.Values
            objOrphan.SortOrder = intPosition
            lstProducts.Add(objOrphan)
            intPosition += 1
        Next

        Product.Save(lstProducts)

        Return Ok()
    End Function

End Class
