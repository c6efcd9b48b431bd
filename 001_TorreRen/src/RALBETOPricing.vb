Imports TorreRen.Data

''' <summary>
''' Prices order lines from tables loaded once in the constructor, so later database changes are
''' not seen by an existing instance. Only active specials and exceptions are ever loaded.
''' Dispose releases the tables.
''' </summary>
Public Class RALBETOPricing
    Implements IDisposable

    Private m_dtRalbetoProducts As clsRalbetoDbProduct.clsRalbetoDtProduct
    Private m_dtIxrorioProducts As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
    Private m_dtIxrorioSpecials As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
    Private m_dtRalbetoExceptions As clsRalbetoDbProductException.clsRalbetoDtProductException
    Private m_dtRalbetoCompanies As clsRalbetoDbCompany.clsRalbetoDtCompany
    Private m_dtIxrorioRetails As clsIxrorioDbProductRetail.clsIxrorioDtProductRetail
    Private m_dicRalbetoConfig As Dictionary(Of String, String)
    Private m_strCustomization As String
    Private m_blnSpecialsCheckoutDate As Boolean
    Private m_blnRetailReadyEnable As Boolean
    Private m_blnRetailReadySpecialsOnly As Boolean
    Private m_blnRetailReadySpecialsCheckoutDate As Boolean

    Private m_StrInvoiceNoPrefix As String
    Private m_intImportEmployeeID As Integer
    Private m_intImportLocationID As Integer

    ''' <summary>
    ''' When False, every product lookup falls back to inactive rows if no active row matches.
    ''' When True, inactive products are never found.
    ''' </summary>
    Public Property IgnoreInactiveProducts As Boolean

    ''' <summary>
    ''' Fixed at construction from config; a missing key stores and returns an empty string.
    ''' </summary>
    Public ReadOnly Property InvoiceNoPrefix As String
        Get
            Return m_StrInvoiceNoPrefix
        End Get
    End Property

    Public ReadOnly Property ImportEmployeeID As Integer
        Get
            Return m_intImportEmployeeID
        End Get
    End Property

    Public ReadOnly Property ImportLocationID As Integer
        Get
            Return m_intImportLocationID
        End Get
    End Property

    ''' <summary>
    ''' Reading configuration also writes: every missing key is inserted into the RALBETO config
    ''' with its default. The employee and location fallback queries run even when their keys
    ''' exist, because the argument is evaluated before the lookup.
    ''' </summary>
    Public Sub New(scIxrorioConnection As SqlClient.SqlConnection, scRalbetoConnection As SqlClient.SqlConnection)
        'Populate RALBETO config values into a dictionary for fast local lookup
        m_dicRalbetoConfig = clsRalbetoDbConfig.GetConfigDictionary(scRalbetoConnection)
        'Get the configuration into local members that are defaults (source can differ per company)
        m_strCustomization = GetConfigString("DefaultCustomerCustomization", "", scRalbetoConnection)
        m_blnSpecialsCheckoutDate = GetConfigBoolean("DefaultSpecialsCheckoutDate", True, scRalbetoConnection)
        m_blnRetailReadyEnable = GetConfigBoolean("DefaultRetailReadyEnable", False, scRalbetoConnection)
        m_blnRetailReadySpecialsOnly = GetConfigBoolean("DefaultRetailReadySpecialsOnly", False, scRalbetoConnection)
        m_blnRetailReadySpecialsCheckoutDate = GetConfigBoolean("DefaultRetailReadySpecialsCheckOutDate", False, scRalbetoConnection)
        m_StrInvoiceNoPrefix = GetConfigString("InvoiceNoPrefix", "", scRalbetoConnection)
        'Lookup the import values for employee and location
        m_intImportEmployeeID = GetConfigInteger("DefaultOrderImportEmployeeID", clsRalbetoDbEmployee.GetDataRow(scRalbetoConnection).EmployeeID, scRalbetoConnection)
        m_intImportLocationID = GetConfigInteger("DefaultOrderImportLocationID", clsRalbetoDbProductLocation.GetDataRow(scRalbetoConnection).ProductLocationID, scRalbetoConnection)
        'Populate datatables for fast local lookup
        m_dtRalbetoProducts = clsRalbetoDbProduct.GetDataTable(scRalbetoConnection)
        m_dtIxrorioProducts = clsIxrorioDbPRODUCT.GetDataTable(scIxrorioConnection)
        ' Only active specials are cached, so inactive ones are invisible to every lookup
        ' below.
        m_dtIxrorioSpecials = clsIxrorioDbProductRetailSpecial.GetDataTable(scIxrorioConnection, clsIxrorioDbProductRetailSpecial.ParamfldProductRetailSpecialActive(True))
        m_dtRalbetoExceptions = clsRalbetoDbProductException.GetDataTable(scRalbetoConnection, clsRalbetoDbProductException.ParamExceptionActive(True))
        m_dtRalbetoCompanies = clsRalbetoDbCompany.GetDataTable(scRalbetoConnection)
        m_dtIxrorioRetails = clsIxrorioDbProductRetail.GetDataTable(scIxrorioConnection)
    End Sub

    ''' <summary>
    ''' Same as the other constructor, but all reads and default inserts join the given
    ''' transactions. Rolling back the RALBETO transaction discards the stored defaults.
    ''' </summary>
    Public Sub New(scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction)
        'Populate RALBETO config values into a dictionary for fast local lookup
        m_dicRalbetoConfig = clsRalbetoDbConfig.GetConfigDictionary(scRalbetoConnection, stRalbetoTransaction)
        'Get the configuration into local members that are defaults (source can differ per company)
        m_strCustomization = GetConfigString("DefaultCustomerCustomization", "", scRalbetoConnection, stRalbetoTransaction)
        m_blnSpecialsCheckoutDate = GetConfigBoolean("DefaultSpecialsCheckoutDate", True, scRalbetoConnection, stRalbetoTransaction)
        m_blnRetailReadyEnable = GetConfigBoolean("DefaultRetailReadyEnable", False, scRalbetoConnection, stRalbetoTransaction)
        m_blnRetailReadySpecialsOnly = GetConfigBoolean("DefaultRetailReadySpecialsOnly", False, scRalbetoConnection, stRalbetoTransaction)
        m_blnRetailReadySpecialsCheckoutDate = GetConfigBoolean("DefaultRetailReadySpecialsCheckOutDate", False, scRalbetoConnection, stRalbetoTransaction)
        m_StrInvoiceNoPrefix = GetConfigString("InvoiceNoPrefix", "", scRalbetoConnection, stRalbetoTransaction)
        'Lookup the import values for employee and location
        m_intImportEmployeeID = GetConfigInteger("DefaultOrderImportEmployeeID", clsRalbetoDbEmployee.GetDataRow(scRalbetoConnection, stRalbetoTransaction).EmployeeID, scRalbetoConnection, stRalbetoTransaction)
        m_intImportLocationID = GetConfigInteger("DefaultOrderImportLocationID", clsRalbetoDbProductLocation.GetDataRow(scRalbetoConnection, stRalbetoTransaction).ProductLocationID, scRalbetoConnection, stRalbetoTransaction)
        'Populate datatables for fast local lookup
        m_dtRalbetoProducts = clsRalbetoDbProduct.GetDataTable(scRalbetoConnection, stRalbetoTransaction)
        m_dtIxrorioProducts = clsIxrorioDbPRODUCT.GetDataTable(scIxrorioConnection, stIxrorioTransaction)
        m_dtIxrorioSpecials = clsIxrorioDbProductRetailSpecial.GetDataTable(scIxrorioConnection, stIxrorioTransaction, clsIxrorioDbProductRetailSpecial.ParamfldProductRetailSpecialActive(True))
        m_dtRalbetoExceptions = clsRalbetoDbProductException.GetDataTable(scRalbetoConnection, stRalbetoTransaction, clsRalbetoDbProductException.ParamExceptionActive(True))
        m_dtRalbetoCompanies = clsRalbetoDbCompany.GetDataTable(scRalbetoConnection, stRalbetoTransaction)
        m_dtIxrorioRetails = clsIxrorioDbProductRetail.GetDataTable(scIxrorioConnection, stIxrorioTransaction)
    End Sub

    ''' <summary>
    ''' A stored value must parse with Boolean.Parse ("True"/"False", case-insensitive) or a
    ''' FormatException is thrown. A missing key returns the default and stores CStr of it,
    ''' which parses back the same way.
    ''' </summary>
    Private Function GetConfigBoolean(strConfigName As String, blnDefault As Boolean, scRalbetoConnection As SqlClient.SqlConnection, Optional stRalbetoTransaction As SqlClient.SqlTransaction = Nothing) As Boolean
        If m_dicRalbetoConfig.ContainsKey(strConfigName) Then
            Return Boolean.Parse(m_dicRalbetoConfig.Item(strConfigName))
        Else
            GetConfigBoolean = blnDefault
            If stRalbetoTransaction IsNot Nothing Then
                clsRalbetoDbConfig.Insert(scRalbetoConnection, stRalbetoTransaction, strConfigName, CStr(GetConfigBoolean))
            Else
                clsRalbetoDbConfig.Insert(scRalbetoConnection, strConfigName, CStr(GetConfigBoolean))
            End If
        End If
    End Function

    ''' <summary>
    ''' A stored value must be a valid Int32 or Integer.Parse throws. A missing key returns the
    ''' default and stores it as text.
    ''' </summary>
    Private Function GetConfigInteger(strConfigName As String, intDefault As Integer, scRalbetoConnection As SqlClient.SqlConnection, Optional stRalbetoTransaction As SqlClient.SqlTransaction = Nothing) As Integer
        If m_dicRalbetoConfig.ContainsKey(strConfigName) Then
            Return Integer.Parse(m_dicRalbetoConfig.Item(strConfigName))
        Else
            GetConfigInteger = intDefault
            If stRalbetoTransaction IsNot Nothing Then
                clsRalbetoDbConfig.Insert(scRalbetoConnection, stRalbetoTransaction, strConfigName, CStr(GetConfigInteger))
            Else
                clsRalbetoDbConfig.Insert(scRalbetoConnection, strConfigName, CStr(GetConfigInteger))
            End If
        End If
    End Function

    ''' <summary>
    ''' A missing key returns the default and stores it unchanged.
    ''' </summary>
    Private Function GetConfigString(strConfigName As String, strDefault As String, scRalbetoConnection As SqlClient.SqlConnection, Optional stRalbetoTransaction As SqlClient.SqlTransaction = Nothing) As String
        If m_dicRalbetoConfig.ContainsKey(strConfigName) Then
            Return m_dicRalbetoConfig.Item(strConfigName)
        Else
            GetConfigString = strDefault
            If stRalbetoTransaction IsNot Nothing Then
                clsRalbetoDbConfig.Insert(scRalbetoConnection, stRalbetoTransaction, strConfigName, GetConfigString)
            Else
                clsRalbetoDbConfig.Insert(scRalbetoConnection, strConfigName, GetConfigString)
            End If
        End If
    End Function

    ''' <summary>
    ''' Matches on PLU code and prefers an active product. Returns -1 when nothing matches, so
    ''' callers must check for it before pricing.
    ''' </summary>
    Public Function TransformRalbetoProductCodeToProductID(ByVal strRalbetoProductCode As String) As Integer
        Dim drRalbetoProduct As clsRalbetoDbProduct.clsRalbetoDrProduct

        drRalbetoProduct = clsRalbetoDbProduct.LookupDataRowFromTable(m_dtRalbetoProducts, clsRalbetoDbProduct.ParamProductPLUCode(strRalbetoProductCode), clsRalbetoDbProduct.ParamProductInactive(False))
        If drRalbetoProduct Is Nothing AndAlso Not Me.IgnoreInactiveProducts Then
            drRalbetoProduct = clsRalbetoDbProduct.LookupDataRowFromTable(m_dtRalbetoProducts, clsRalbetoDbProduct.ParamProductPLUCode(strRalbetoProductCode), clsRalbetoDbProduct.ParamProductInactive(True))
        End If
        If drRalbetoProduct IsNot Nothing Then
            Return drRalbetoProduct.ProductID
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Both rows must exist. The IXRORIO product is matched by the RALBETO PLU code against
    ''' fldProductCode. RALBETO filters on an Inactive flag and IXRORIO on an Active flag, so the
    ''' Boolean arguments are opposite.
    ''' </summary>
    Public Function IxrorioRalbetoProductIDExists(ByVal intRalbetoProductID As Integer) As Boolean
        'Slower verification based on rows instead of extracted values
        'used for situations when we do not know the company ID
        Dim drRalbetoProduct As clsRalbetoDbProduct.clsRalbetoDrProduct
        Dim drIxrorioProduct As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT = Nothing

        drRalbetoProduct = clsRalbetoDbProduct.LookupDataRowFromTable(m_dtRalbetoProducts, clsRalbetoDbProduct.ParamProductID(intRalbetoProductID), clsRalbetoDbProduct.ParamProductInactive(False))
        If drRalbetoProduct Is Nothing AndAlso Not Me.IgnoreInactiveProducts Then
            drRalbetoProduct = clsRalbetoDbProduct.LookupDataRowFromTable(m_dtRalbetoProducts, clsRalbetoDbProduct.ParamProductID(intRalbetoProductID), clsRalbetoDbProduct.ParamProductInactive(True))
        End If
        If drRalbetoProduct IsNot Nothing Then
            drIxrorioProduct = clsIxrorioDbPRODUCT.LookupDataRowFromTable(m_dtIxrorioProducts, clsIxrorioDbPRODUCT.ParamfldProductCode(drRalbetoProduct.ProductPLUCode), clsIxrorioDbPRODUCT.ParamfldProductActive(True))
            If drIxrorioProduct Is Nothing AndAlso Not Me.IgnoreInactiveProducts Then
                drIxrorioProduct = clsIxrorioDbPRODUCT.LookupDataRowFromTable(m_dtIxrorioProducts, clsIxrorioDbPRODUCT.ParamfldProductCode(drRalbetoProduct.ProductPLUCode), clsIxrorioDbPRODUCT.ParamfldProductActive(False))
            End If
        End If
        Return (drRalbetoProduct IsNot Nothing AndAlso drIxrorioProduct IsNot Nothing)
    End Function

    Public Function RalbetoCompanyExists(ByVal intRalbetoCompanyID As Integer) As Boolean
        Return (GetRalbetoCompany(intRalbetoCompanyID) IsNot Nothing)
    End Function

    ''' <summary>
    ''' Order: list or level price, then special/exception, then rebate, then DBC customization,
    ''' then retail-ready cost. Each later step may overwrite the earlier result. Throws
    ''' ArgumentException when the company, RALBETO product or IXRORIO product is missing. A final zero
    ''' falls back to ProductPrice when that is positive; negative results are returned
    ''' unchanged.
    ''' </summary>
    Public Function PriceItem(ByVal intRalbetoCompanyID As Integer, ByVal intRalbetoProductID As Integer, ByVal dtNow As Date) As Decimal
        Dim drRalbetoCompany As clsRalbetoDbCompany.clsRalbetoDrCompany
        Dim drRalbetoProduct As clsRalbetoDbProduct.clsRalbetoDrProduct
        Dim drIxrorioProduct As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT
        Dim drIxrorioSpecial As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial
        Dim drRalbetoException As clsRalbetoDbProductException.clsRalbetoDrProductException
        Dim drIxrorioRetail As clsIxrorioDbProductRetail.clsIxrorioDrProductRetail
        Dim decProductPrice As Decimal
        Dim decDefaultPrice As Decimal
        Dim decProduct5 As Decimal

        'Check that we have the necessary products for pricing
        drRalbetoCompany = GetRalbetoCompany(intRalbetoCompanyID)
        If drRalbetoCompany Is Nothing Then Throw New ArgumentException("Company ID " & intRalbetoCompanyID & " not found in RALBETO")
        drRalbetoProduct = GetRalbetoProduct(intRalbetoProductID)
        If drRalbetoProduct Is Nothing Then Throw New ArgumentException("Product ID " & intRalbetoProductID & " not found in RALBETO")
        drIxrorioProduct = GetIxrorioProduct(drRalbetoProduct.ProductPLUCode)
        If drIxrorioProduct Is Nothing Then Throw New ArgumentException("Product code '" & drRalbetoProduct.ProductPLUCode & "' not found in IXRORIO")

        'Get the default price from the product table
        If drRalbetoCompany.CompanyPricingLevel = 0 Then
            decProductPrice = drRalbetoProduct.ProductPrice
        Else
            ' The level selects a column named "PriceLvl" plus the number. A level with no
            ' such column, or a null value, throws instead of falling back.
            decProductPrice = CDec(drRalbetoProduct("PriceLvl" & drRalbetoCompany.CompanyPricingLevel))
        End If
        'Always check for a possible exception
        drRalbetoException = GetRalbetoException(intRalbetoCompanyID, intRalbetoProductID, dtNow)
        'Load the special, ignore effective dates if repackaging has happened (so that we always get a cost)
        If m_blnSpecialsCheckoutDate Then
            ' dtNow is used only when the flag is set; otherwise the special is checked
            ' against the current clock.
            drIxrorioSpecial = GetIxrorioSpecial(intRalbetoCompanyID, drRalbetoProduct.ProductPLUCode, dtNow)
        Else
            drIxrorioSpecial = GetIxrorioSpecial(intRalbetoCompanyID, drRalbetoProduct.ProductPLUCode, Date.Now)
        End If
        'If special is found, compare it to the default price or apply the exception (the lowest price prevails)
        If drIxrorioSpecial IsNot Nothing Then
            If drRalbetoException IsNot Nothing Then
                ' The lower of the two wins, and the special wins a tie. A lone special or
                ' exception replaces the list price even when it is higher.
                If drRalbetoException.ExceptionPrice < drIxrorioSpecial.ProductRetailSpecialPrice Then
                    decProductPrice = drRalbetoException.ExceptionPrice
                Else
                    decProductPrice = drIxrorioSpecial.ProductRetailSpecialPrice
                End If
            Else
                decProductPrice = drIxrorioSpecial.ProductRetailSpecialPrice
            End If
        ElseIf drRalbetoException IsNot Nothing Then
            decProductPrice = drRalbetoException.ExceptionPrice
        End If

        decDefaultPrice = decProductPrice
        'Apply customer rebate, which could come after the customization as it could already assume it
        If drRalbetoCompany.CompanyRebate > 0 Then
            ' A positive rebate raises the price, for example 10.00 * 100 / (100 - 2) =
            ' 10.2041. The rebate must stay below 100 or the divisor reaches zero.
            decProductPrice = decProductPrice * (100 / (100 - drRalbetoCompany.CompanyRebate))
        ElseIf drRalbetoCompany.CompanyRebate < 0 Then
            ' A negative rebate lowers the price, for example 10.00 * (-2 / 100 + 1) = 9.80.
            decProductPrice = decProductPrice * ((drRalbetoCompany.CompanyRebate / 100) + 1)
        End If
        'Customization requires applying the rebate after calculating the customization
        If m_strCustomization = "DBC" AndAlso Not drRalbetoCompany.IsGroupIDNull AndAlso drRalbetoCompany.GroupID = 20 AndAlso Not drRalbetoProduct.IsProductCustomText5Null AndAlso Decimal.TryParse(drRalbetoProduct.ProductCustomText5, decProduct5) Then
            'The sales figures as far as we know was the pre-Rebate price and all DBC rebates are -2%
            'So apply the 2% after adding the Pricing Logic figure
            decProductPrice = (decDefaultPrice + decProduct5) / (1 - (drRalbetoCompany.CompanyRebate / 100))
        End If
        ' Retail-ready mode can replace everything computed above, including rebate and
        ' customization, with a cost value. It uses its own date flag, which is independent of
        ' the specials flag used earlier.
        If m_blnRetailReadyEnable Then
            If m_blnRetailReadySpecialsOnly Then
                'By default, this method uses the current time
                If m_blnRetailReadySpecialsCheckoutDate Then
                    'Look for a special in IXRORIO, using DateTime.Now or the transaction's date
                    drIxrorioSpecial = GetIxrorioSpecial(intRalbetoCompanyID, drRalbetoProduct.ProductPLUCode, dtNow)
                Else
                    ' always use current DateTime.Now to see if there is a Special.  That is this price without a GST deduction too.
                    drIxrorioSpecial = GetIxrorioSpecial(intRalbetoCompanyID, drRalbetoProduct.ProductPLUCode, Date.Now)
                End If
                'If special is found, use this instead.  Maybe or maybe not cheaper than PriceItem value
                If drIxrorioSpecial IsNot Nothing Then
                    ' Special cost, not special price. When no special exists, the earlier
                    ' result stands.
                    decProductPrice = drIxrorioSpecial.fldProductRetailSpecialCost
                End If

            Else
                drIxrorioRetail = GetIxrorioRetail(intRalbetoCompanyID)
                If drIxrorioRetail IsNot Nothing Then
                    ' Levels 1-10 need both the retail cost and the matching
                    ' fldPriceRetailPrice column to be non-null, but only the cost is used.
                    ' Level 0 needs only the cost. Other levels leave the price unchanged.
                    If drIxrorioRetail.fldProductRetailLevel >= 1 AndAlso drIxrorioRetail.fldProductRetailLevel <= 10 Then
                        If Not drIxrorioProduct.IsfldPriceRetailCostNull AndAlso Not drIxrorioProduct.IsNull("fldPriceRetailPrice" & drIxrorioRetail.fldProductRetailLevel) Then
                            'Here we are assuming that the Retail Ready price that will be tax-deducted has been computed on Save and will be valid
                            decProductPrice = drIxrorioProduct.fldPriceRetailCost
                        End If
                    ElseIf drIxrorioRetail.fldProductRetailLevel = 0 Then
                        If Not drIxrorioProduct.IsfldPriceRetailCostNull Then
                            decProductPrice = drIxrorioProduct.fldPriceRetailCost
                        End If
                    End If
                End If

                If m_blnRetailReadySpecialsCheckoutDate Then
                    'Look for a special in IXRORIO, using DateTime.Now or the transaction's date
                    drIxrorioSpecial = GetIxrorioSpecial(intRalbetoCompanyID, drRalbetoProduct.ProductPLUCode, dtNow)
                Else
                    ' always use Date.Now to see if there is a Special. That is this price without a GST deduction too.
                    drIxrorioSpecial = GetIxrorioSpecial(intRalbetoCompanyID, drRalbetoProduct.ProductPLUCode, Date.Now)
                End If
                'If special is found, use this instead.  Maybe or maybe not cheaper than PriceItem value
                If drIxrorioSpecial IsNot Nothing Then
                    ' A special cost found here overrides the retail-level cost set just
                    ' above.
                    decProductPrice = drIxrorioSpecial.fldProductRetailSpecialCost
                End If

            End If

        End If
        'Last resort if price is still zero, then use the default price 
        If decProductPrice = 0D AndAlso drRalbetoProduct.ProductPrice > 0D Then decProductPrice = drRalbetoProduct.ProductPrice
        Return decProductPrice
    End Function

    ''' <summary>
    ''' Active rows are preferred; inactive rows are used only when IgnoreInactiveProducts is
    ''' False.
    ''' </summary>
    Friend Function GetRalbetoProduct(ByVal intRalbetoProductID As Integer) As clsRalbetoDbProduct.clsRalbetoDrProduct
        Dim drRalbetoProduct As clsRalbetoDbProduct.clsRalbetoDrProduct
        drRalbetoProduct = clsRalbetoDbProduct.LookupDataRowFromTable(m_dtRalbetoProducts, clsRalbetoDbProduct.ParamProductID(intRalbetoProductID), clsRalbetoDbProduct.ParamProductInactive(False))
        If drRalbetoProduct Is Nothing AndAlso Not Me.IgnoreInactiveProducts Then
            drRalbetoProduct = clsRalbetoDbProduct.LookupDataRowFromTable(m_dtRalbetoProducts, clsRalbetoDbProduct.ParamProductID(intRalbetoProductID), clsRalbetoDbProduct.ParamProductInactive(True))
        End If
        Return drRalbetoProduct
    End Function

    Friend Function GetIxrorioProduct(ByVal strProductPLU As String) As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT
        Dim drIxrorioProduct As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT
        drIxrorioProduct = clsIxrorioDbPRODUCT.LookupDataRowFromTable(m_dtIxrorioProducts, clsIxrorioDbPRODUCT.ParamfldProductCode(strProductPLU), clsIxrorioDbPRODUCT.ParamfldProductActive(True))
        If drIxrorioProduct Is Nothing AndAlso Not Me.IgnoreInactiveProducts Then
            drIxrorioProduct = clsIxrorioDbPRODUCT.LookupDataRowFromTable(m_dtIxrorioProducts, clsIxrorioDbPRODUCT.ParamfldProductCode(strProductPLU), clsIxrorioDbPRODUCT.ParamfldProductActive(False))
        End If
        Return drIxrorioProduct
    End Function

    ''' <summary>
    ''' The RALBETO company ID is compared directly with the IXRORIO special's company ID. The first
    ''' matching row in table order wins. A date-dependent row counts only when start &lt;=
    ''' dtNow &lt; end; a non-matching row is skipped and the search continues.
    ''' </summary>
    Friend Function GetIxrorioSpecial(ByVal intRalbetoCompanyID As Integer, ByVal strProductPLU As String, ByVal dtNow As Date) As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial
        Dim drIxrorioSpecial As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial
        drIxrorioSpecial = Nothing

        For Each drRow As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial In m_dtIxrorioSpecials.Rows
            If drRow.fldProductRetailSpecialCompanyID = intRalbetoCompanyID AndAlso drRow.fldProductCode = strProductPLU Then
                If drRow.fldProductRetailSpecialDateDependent Then
                    If dtNow >= drRow.fldProductRetailSpecialStartDate AndAlso dtNow < drRow.fldProductRetailSpecialEndDate Then drIxrorioSpecial = drRow : Exit For
                Else
                    drIxrorioSpecial = drRow
                    Exit For
                End If
            End If
        Next
        Return drIxrorioSpecial
    End Function

    ''' <summary>
    ''' Same rules as GetIxrorioSpecial: first match in row order, start inclusive, end exclusive,
    ''' undated rows always match.
    ''' </summary>
    Friend Function GetRalbetoException(ByVal intRalbetoCompanyID As Integer, ByVal intRalbetoProductID As Integer, ByVal dtNow As Date) As clsRalbetoDbProductException.clsRalbetoDrProductException
        Dim drRalbetoException As clsRalbetoDbProductException.clsRalbetoDrProductException
        drRalbetoException = Nothing

        For Each drRow As clsRalbetoDbProductException.clsRalbetoDrProductException In m_dtRalbetoExceptions.Rows
            If drRow.CompanyID = intRalbetoCompanyID AndAlso drRow.ProductID = intRalbetoProductID Then
                If drRow.ExceptionDateRequired Then
                    If dtNow >= drRow.ExceptionStartDate AndAlso dtNow < drRow.ExceptionEndDate Then drRalbetoException = drRow : Exit For
                Else
                    drRalbetoException = drRow
                    Exit For
                End If
            End If
        Next
        Return drRalbetoException
    End Function

    Friend Function GetRalbetoCompany(ByVal intRalbetoCompanyID As Integer) As clsRalbetoDbCompany.clsRalbetoDrCompany
        Return clsRalbetoDbCompany.LookupDataRowFromTable(m_dtRalbetoCompanies, clsRalbetoDbCompany.ParamCompanyID(intRalbetoCompanyID))
    End Function

    ''' <summary>
    ''' IXRORIO retail rows are keyed by the RALBETO company ID.
    ''' </summary>
    Friend Function GetIxrorioRetail(ByVal intRalbetoCompanyID As Integer) As clsIxrorioDbProductRetail.clsIxrorioDrProductRetail
        Return clsIxrorioDbProductRetail.LookupDataRowFromTable(m_dtIxrorioRetails, clsIxrorioDbProductRetail.ParamfldProductRetailCompanyID(intRalbetoCompanyID))
    End Function


    'IDisposable
    Private m_blnDisposed As Boolean

    ''' <summary>
    ''' After disposal the tables are Nothing, so pricing calls fail. Repeated calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not m_blnDisposed Then
            If disposing Then
                If m_dtRalbetoProducts IsNot Nothing Then m_dtRalbetoProducts.Dispose() : m_dtRalbetoProducts = Nothing
                If m_dtIxrorioProducts IsNot Nothing Then m_dtIxrorioProducts.Dispose() : m_dtIxrorioProducts = Nothing
                If m_dtIxrorioSpecials IsNot Nothing Then m_dtIxrorioSpecials.Dispose() : m_dtIxrorioSpecials = Nothing
                If m_dtRalbetoExceptions IsNot Nothing Then m_dtRalbetoExceptions.Dispose() : m_dtRalbetoExceptions = Nothing
                If m_dtRalbetoCompanies IsNot Nothing Then m_dtRalbetoCompanies.Dispose() : m_dtRalbetoCompanies = Nothing
                If m_dtIxrorioRetails IsNot Nothing Then m_dtIxrorioRetails.Dispose() : m_dtIxrorioRetails = Nothing
            End If
        End If
        m_blnDisposed = True
    End Sub

    'This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        'Do not change this code. Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub

End Class
