' Defines a strongly typed in-memory table for product records and Shared helpers that turn typed
' .NET values into SqlClient parameters for product queries. The nested table class keeps one
' DataColumn reference per product field, exposes each through a read-only property and raises
' typed row events. The parameter builders create a new SqlParameter on every call and set its
' name, SQL type and value. Nullable or Nothing input becomes DBNull.Value. The Like builders
' escape and wrap text for substring searches. The table and the builders share no state, so the
' builders can be called in any order without a table instance.
Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

    Partial Friend Class clsIxrorioDtPRODUCT
        Inherits TypedTableBase(Of clsIxrorioDrPRODUCT)

#Region " Class Member Declarations "
        ''' <summary>
        ''' Each field holds the DataColumn for one product field. Declared this way, every field
        ''' starts as Nothing and stays Nothing until assigned. The Column properties return the
        ''' reference unchanged, so any code that reads them before assignment gets Nothing rather
        ''' than an error.
        ''' </summary>
        Private m_dcfldProductCode, m_dcfldProductEANBarcode, m_dcfldProductGeneralStatement As DataColumn
        Private m_dcfldProductDescription, m_dcfldProductFixWeight, m_dcfldProductMinWeight As DataColumn
        Private m_dcfldProductMaxWeight, m_dcfldProductMSAGrade, m_dcfldProductHungStyle As DataColumn
        Private m_dcfldMSAGrillGradeID, m_dcfldMSACornGradeID, m_dcfldMSARoastGradeID As DataColumn
        Private m_dcfldMSAStirFryGradeID, m_dcfldMSASlowCookGradeID, m_dcfldMSAThinSliceGradeID As DataColumn
        Private m_dcfldProductActive, m_dcfldProductEnterPieces, m_dcfldProductPrice As DataColumn
        Private m_dcfldProductUseExpiry, m_dcfldProductTareWeight, m_dcfldProductTypeID As DataColumn
        Private m_dcfldProductTax, m_dcfldProductWeightBase, m_dcfldSpecieCode As DataColumn
        Private m_dcfldProductPackage, m_dcfldProductGrade, m_dcfldProductAccountingCode As DataColumn
        Private m_dcfldProductMinLevel, m_dcfldProductValue, m_dcfldProductLevel As DataColumn
        Private m_dcfldProductPieces, m_dcfldProductLevelWeight, m_dcfldProductMaxLevel2 As DataColumn
        Private m_dcfldProductLastWarning, m_dcfldProductTriger, m_dcfldProductLastPrint As DataColumn
        Private m_dcfldProductLevelDays2, m_dcfldProductLevelDays, m_dcfldProductMaxLevel As DataColumn
        Private m_dcfldProductMinLevel2, m_dcfldProductCounter, m_dcfldProductShelfSize As DataColumn
        Private m_dcfldProductPicked, m_dcfldProductLocationID, m_dcfldProductCustCode As DataColumn
        Private m_dcfldProductNonInventory, m_dcfldProductPackets, m_dcfldProductPacked As DataColumn
        Private m_dcfldProductNutritionAllergens, m_dcfldProductNutritionIngredients As DataColumn
        Private m_dcfldProductNutritionPotassium, m_dcfldProductNutritionSodium, m_dcfldProductNutritionSugars As DataColumn
        Private m_dcfldProductNutritionCarbTotal, m_dcfldProductNutritionFat, m_dcfldProductNutritionProtein As DataColumn
        Private m_dcfldProductNutritionEnergy, m_dcfldProductNutritionSize, m_dcfldProductNutritionServes As DataColumn
        Private m_dcfldProductCategoryID, m_dcfldProductNutritionFatTotal, m_dcfldProductPackedWeight As DataColumn
        Private m_dcfldPriceRetailCost, m_dcfldPriceRetailPrice1, m_dcfldPriceRetailPrice2 As DataColumn
        Private m_dcfldPriceRetailPrice3, m_dcfldPriceRetailPrice4, m_dcfldPriceRetailPrice5 As DataColumn
        Private m_dcfldPriceRetailPrice6, m_dcfldProductRetailReadyDescription, m_dcfldProductRetailReadyPackage As DataColumn
        Private m_dcfldProductPickedTarget, m_dcfldProductPickedTargetWeight, m_dcfldProductRetailReadyFixWeight As DataColumn
        Private m_dcfldProductPiecesDependent, m_dcfldPriceRetailPrice7, m_dcfldPriceRetailPrice8 As DataColumn
        Private m_dcfldPriceRetailPrice9, m_dcfldPriceRetailPrice10, m_dcfldProductHideReplenishment As DataColumn
        Private m_dcfldProductWarningDays, m_dcfldProductFrozen, m_dcfldProductExport As DataColumn
        Private m_dcfldMSAYakinikuGradeID, m_dcfldMSAShabuShabuGradeID As DataColumn
        Private m_dcProductIsSynch As DataColumn
        Private m_dcProductLabel As DataColumn
#End Region

#Region " Event Declarations "
        ''' <summary>
        ''' These four events share the PRODUCTRowChangeEventHandler delegate type. Handlers
        ''' subscribe per table instance, so a table built through another constructor carries no
        ''' subscriptions from this one.
        ''' </summary>
        Public Event PRODUCTRowChanging As PRODUCTRowChangeEventHandler
        Public Event PRODUCTRowChanged As PRODUCTRowChangeEventHandler
        Public Event PRODUCTRowDeleting As PRODUCTRowChangeEventHandler
        Public Event PRODUCTRowDeleted As PRODUCTRowChangeEventHandler
#End Region

#Region " Class Constructor "
        ''' <summary>
        ''' The public constructor builds a complete empty table. The name is fixed before
        ''' initialisation so that everything set up afterwards belongs to a table already called
        ''' PRODUCT.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PRODUCT"
            ' BeginInit and EndInit bracket InitClass. DataTable holds back parts of its setup,
            ' such as constraint and expression handling, until EndInit runs. Calling InitClass
            ' outside this bracket, or skipping EndInit, would leave the table half initialised.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table: name, and conditionally case
        ''' sensitivity, locale and namespace, then always prefix and minimum capacity. No columns
        ''' or rows are copied here. The source table must belong to a DataSet, because each test
        ''' reads table.DataSet; a stand-alone table throws a NullReferenceException at the first
        ''' comparison.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' A setting is copied only when the source table overrides its DataSet's value.
            ' Otherwise it is left unset here, so this table picks up the value from whatever
            ' DataSet it joins later rather than freezing a copy.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names through ToString rather than by
            ' reference. Two different CultureInfo objects for the same culture therefore count as
            ' equal and nothing is copied.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied with no comparison, because a DataSet has no
            ' setting of its own for them to inherit.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The deserialization constructor. The base class rebuilds the table from the serialized
        ''' data first. InitVars runs only after that, so it works against the restored table and
        ''' not an empty one.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub
#End Region

#Region " Class Property Declarations "
        ''' <summary>
        ''' Every Column property below follows the same pattern: a getter with no setter that
        ''' returns the stored field. Callers can read a column object and its metadata but cannot
        ''' replace which column the table uses through these properties.
        ''' </summary>
        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCode
            End Get
        End Property

        Public ReadOnly Property fldProductEANBarcodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductEANBarcode
            End Get
        End Property

        Public ReadOnly Property fldProductGeneralStatementColumn() As DataColumn
            Get
                Return Me.m_dcfldProductGeneralStatement
            End Get
        End Property

        Public ReadOnly Property fldProductDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldProductDescription
            End Get
        End Property

        Public ReadOnly Property fldProductFixWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductFixWeight
            End Get
        End Property

        Public ReadOnly Property fldProductMinWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMinWeight
            End Get
        End Property

        Public ReadOnly Property fldProductMaxWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMaxWeight
            End Get
        End Property

        Public ReadOnly Property fldProductMSAGradeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMSAGrade
            End Get
        End Property

        Public ReadOnly Property fldProductHungStyleColumn() As DataColumn
            Get
                Return Me.m_dcfldProductHungStyle
            End Get
        End Property

        Public ReadOnly Property fldMSAGrillGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAGrillGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSACornGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSACornGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSARoastGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSARoastGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSAStirFryGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAStirFryGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSASlowCookGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSASlowCookGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSAThinSliceGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAThinSliceGradeID
            End Get
        End Property

        ''' <summary>
        ''' Reading a column through these properties is a field read, not a lookup by name in
        ''' Columns, so it costs nothing extra inside row loops. A renamed database column also
        ''' cannot silently break it.
        ''' </summary>
        Public ReadOnly Property fldProductActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldProductActive
            End Get
        End Property

        Public ReadOnly Property fldProductEnterPiecesColumn() As DataColumn
            Get
                Return Me.m_dcfldProductEnterPieces
            End Get
        End Property

        Public ReadOnly Property fldProductPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPrice
            End Get
        End Property

        Public ReadOnly Property fldProductUseExpiryColumn() As DataColumn
            Get
                Return Me.m_dcfldProductUseExpiry
            End Get
        End Property

        Public ReadOnly Property fldProductTareWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTareWeight
            End Get
        End Property

        Public ReadOnly Property fldProductTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTypeID
            End Get
        End Property

        Public ReadOnly Property fldProductTaxColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTax
            End Get
        End Property

        Public ReadOnly Property fldProductWeightBaseColumn() As DataColumn
            Get
                Return Me.m_dcfldProductWeightBase
            End Get
        End Property

        Public ReadOnly Property fldSpecieCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSpecieCode
            End Get
        End Property

        Public ReadOnly Property fldProductPackageColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPackage
            End Get
        End Property

        Public ReadOnly Property fldProductGradeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductGrade
            End Get
        End Property

        Public ReadOnly Property fldProductAccountingCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductAccountingCode
            End Get
        End Property

        Public ReadOnly Property fldProductMinLevelColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMinLevel
            End Get
        End Property

        Public ReadOnly Property fldProductValueColumn() As DataColumn
            Get
                Return Me.m_dcfldProductValue
            End Get
        End Property

        Public ReadOnly Property fldProductLevelColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLevel
            End Get
        End Property

        Public ReadOnly Property fldProductPiecesColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPieces
            End Get
        End Property

        Public ReadOnly Property fldProductLevelWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLevelWeight
            End Get
        End Property

        Public ReadOnly Property fldProductMaxLevel2Column() As DataColumn
            Get
                Return Me.m_dcfldProductMaxLevel2
            End Get
        End Property

        Public ReadOnly Property fldProductLastWarningColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLastWarning
            End Get
        End Property

        Public ReadOnly Property fldProductTrigerColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTriger
            End Get
        End Property

        Public ReadOnly Property fldProductLastPrintColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLastPrint
            End Get
        End Property

        Public ReadOnly Property fldProductLevelDays2Column() As DataColumn
            Get
                Return Me.m_dcfldProductLevelDays2
            End Get
        End Property

        Public ReadOnly Property fldProductLevelDaysColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLevelDays
            End Get
        End Property

        Public ReadOnly Property fldProductMaxLevelColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMaxLevel
            End Get
        End Property

        Public ReadOnly Property fldProductMinLevel2Column() As DataColumn
            Get
                Return Me.m_dcfldProductMinLevel2
            End Get
        End Property

        Public ReadOnly Property fldProductCounterColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCounter
            End Get
        End Property

        Public ReadOnly Property fldProductShelfSizeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductShelfSize
            End Get
        End Property

        Public ReadOnly Property fldProductPickedColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPicked
            End Get
        End Property

        Public ReadOnly Property fldProductLocationIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLocationID
            End Get
        End Property

        Public ReadOnly Property fldProductCustCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCustCode
            End Get
        End Property

        Public ReadOnly Property fldProductNonInventoryColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNonInventory
            End Get
        End Property

        Public ReadOnly Property fldProductPacketsColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPackets
            End Get
        End Property

        Public ReadOnly Property fldProductPackedColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPacked
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionAllergensColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionAllergens
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionIngredientsColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionIngredients
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionPotassiumColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionPotassium
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionSodiumColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionSodium
            End Get
        End Property

#End Region

    End Class

#Region "Param Function"
    ''' <summary>
    ''' Every scalar builder that follows repeats one shape: set the @-prefixed name, set an
    ''' explicit SqlDbType, then choose between DBNull.Value and the value. Setting the type
    ''' explicitly stops SqlClient from inferring one from the runtime value. The name must match
    ''' the placeholder in the SQL text or procedure exactly, or the command fails when it runs.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionServes(ByVal decfldProductNutritionServes As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductNutritionServes"
        ' Decimal values go out as SQL money. That type keeps four decimal places, so a serves
        ' figure of 2.5 is sent as 2.5000. A value beyond money's range fails when the command
        ' executes, not here.
        paramSQL.SqlDbType = SqlDbType.Money

        ' A Nullable with no value must become DBNull.Value and not Nothing. SqlClient treats a
        ' Nothing Value as a parameter that was never supplied, while DBNull.Value sends an actual
        ' SQL NULL.
        If decfldProductNutritionServes.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            ' Assigning the Nullable to the Object-typed Value boxes only the underlying Decimal,
            ' because HasValue is True on this branch. The parameter therefore holds a plain
            ' Decimal, such as 3D, and not a Nullable wrapper.
            paramSQL.Value = decfldProductNutritionServes
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' A Long maps to SQL bigint, which has the same 64-bit range, so any Long value is sent
    ''' without overflow.
    ''' </summary>
    Friend Shared Function ParamfldProductCategoryID(ByVal lngfldProductCategoryID As Nullable(Of Long)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductCategoryID"
        paramSQL.SqlDbType = SqlDbType.BigInt

        If lngfldProductCategoryID.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = lngfldProductCategoryID
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldProductNutritionFatTotal(ByVal decfldProductNutritionFatTotal As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductNutritionFatTotal"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldProductNutritionFatTotal.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldProductNutritionFatTotal
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' Weights also use money. Only four decimal places travel, so a weight of 1.23456 cannot come
    ''' back from the database exactly as entered.
    ''' </summary>
    Friend Shared Function ParamfldProductPackedWeight(ByVal decfldProductPackedWeight As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductPackedWeight"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldProductPackedWeight.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldProductPackedWeight
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' The cost and the ten retail price builders, numbered 1 through 10, are independent. Passing
    ''' a Nullable with no value to any one of them sets only that column to NULL and affects none
    ''' of the others.
    ''' </summary>
    Friend Shared Function ParamfldPriceRetailCost(ByVal decfldPriceRetailCost As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailCost"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailCost.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailCost
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice1(ByVal decfldPriceRetailPrice1 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice1"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice1.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice1
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice2(ByVal decfldPriceRetailPrice2 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice2"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice2.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice2
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice3(ByVal decfldPriceRetailPrice3 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice3"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice3.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice3
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice4(ByVal decfldPriceRetailPrice4 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice4"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice4.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice4
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice5(ByVal decfldPriceRetailPrice5 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice5"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice5.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice5
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice6(ByVal decfldPriceRetailPrice6 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice6"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice6.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice6
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' Strings use VarChar, which is non-Unicode, and no Size is set, so SqlClient derives the
    ''' length from the value it is given. Characters outside the column's code page may not survive
    ''' the trip.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailReadyDescription(ByVal strfldProductRetailReadyDescription As String) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductRetailReadyDescription"
        paramSQL.SqlDbType = SqlDbType.VarChar

        ' Only Nothing becomes NULL. An empty string passes this test and is sent as an empty
        ' VarChar, so NULL and an empty description stay distinct in the database.
        If strfldProductRetailReadyDescription Is Nothing Then
            paramSQL.Value = DBNull.Value
        Else
            paramSQL.Value = strfldProductRetailReadyDescription
        End If

        Return paramSQL
    End Function
    ''' <summary>
    ''' Builds a substring-search pattern under the same parameter name as the exact-match builder,
    ''' so either can be bound to the same placeholder. Unlike that builder it has no Nothing check:
    ''' Nothing input throws a NullReferenceException at Replace. An empty string produces %%, which
    ''' matches every non-NULL value.
    ''' </summary>
    Friend Shared Function LikeParamfldProductRetailReadyDescription(ByVal strfldProductRetailReadyDescription As String) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductRetailReadyDescription"
        paramSQL.SqlDbType = SqlDbType.VarChar
        ' The bracket is escaped first. If it came later, the brackets added around % and _ would
        ' be escaped again and the pattern would change. For example, 50%_off[ becomes 50%_off[[],
        ' then 50[%]_off[[], then 50[%][_]off[[], and finally %50[%][_]off[[]% once the outer
        ' wildcards are added.
        paramSQL.Value = "%" & strfldProductRetailReadyDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"

        Return paramSQL
    End Function

    ''' <summary>
    ''' Same as the description builder: Nothing becomes NULL and an empty string is sent as an
    ''' empty VarChar.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailReadyPackage(ByVal strfldProductRetailReadyPackage As String) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductRetailReadyPackage"
        paramSQL.SqlDbType = SqlDbType.VarChar

        If strfldProductRetailReadyPackage Is Nothing Then
            paramSQL.Value = DBNull.Value
        Else
            paramSQL.Value = strfldProductRetailReadyPackage
        End If

        Return paramSQL
    End Function
    ''' <summary>
    ''' The same escaping order and wrapping as the description search apply here. The caller must
    ''' pass a non-Nothing string.
    ''' </summary>
    Friend Shared Function LikeParamfldProductRetailReadyPackage(ByVal strfldProductRetailReadyPackage As String) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductRetailReadyPackage"
        paramSQL.SqlDbType = SqlDbType.VarChar
        paramSQL.Value = "%" & strfldProductRetailReadyPackage.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"

        Return paramSQL
    End Function

    ''' <summary>
    ''' Integer maps to SQL int. Both are 32-bit, so every Integer value fits.
    ''' </summary>
    Friend Shared Function ParamfldProductPickedTarget(ByVal intfldProductPickedTarget As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductPickedTarget"
        paramSQL.SqlDbType = SqlDbType.Int

        If intfldProductPickedTarget.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = intfldProductPickedTarget
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' A target weight has the same four-decimal money limit as the other weight fields.
    ''' </summary>
    Friend Shared Function ParamfldProductPickedTargetWeight(ByVal decfldProductPickedTargetWeight As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductPickedTargetWeight"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldProductPickedTargetWeight.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldProductPickedTargetWeight
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldProductRetailReadyFixWeight(ByVal decfldProductRetailReadyFixWeight As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductRetailReadyFixWeight"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldProductRetailReadyFixWeight.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldProductRetailReadyFixWeight
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' Booleans go out as SQL bit: True becomes 1, False becomes 0, and no value becomes NULL. This
    ''' gives the column three states, so the query side must handle NULL separately from False.
    ''' </summary>
    Friend Shared Function ParamfldProductPiecesDependent(ByVal blnfldProductPiecesDependent As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductPiecesDependent"
        paramSQL.SqlDbType = SqlDbType.Bit

        If blnfldProductPiecesDependent.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = blnfldProductPiecesDependent
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice7(ByVal decfldPriceRetailPrice7 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice7"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice7.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice7
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice8(ByVal decfldPriceRetailPrice8 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice8"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice8.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice8
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice9(ByVal decfldPriceRetailPrice9 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice9"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice9.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice9
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldPriceRetailPrice10(ByVal decfldPriceRetailPrice10 As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldPriceRetailPrice10"
        paramSQL.SqlDbType = SqlDbType.Money

        If decfldPriceRetailPrice10.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = decfldPriceRetailPrice10
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' This and the other bit builders use the same three-state mapping, so a form left unset sends
    ''' NULL rather than False.
    ''' </summary>
    Friend Shared Function ParamfldProductHideReplenishment(ByVal blnfldProductHideReplenishment As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductHideReplenishment"
        paramSQL.SqlDbType = SqlDbType.Bit

        If blnfldProductHideReplenishment.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = blnfldProductHideReplenishment
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' A days count sent as int. Zero and negative values are passed through unchanged, because the
    ''' only special case is a Nullable with no value.
    ''' </summary>
    Friend Shared Function ParamfldProductWarningDays(ByVal intfldProductWarningDays As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductWarningDays"
        paramSQL.SqlDbType = SqlDbType.Int

        If intfldProductWarningDays.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = intfldProductWarningDays
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldProductFrozen(ByVal blnfldProductFrozen As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductFrozen"
        paramSQL.SqlDbType = SqlDbType.Bit

        If blnfldProductFrozen.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = blnfldProductFrozen
        End If

        Return paramSQL
    End Function

    Friend Shared Function ParamfldProductExport(ByVal blnfldProductExport As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldProductExport"
        paramSQL.SqlDbType = SqlDbType.Bit

        If blnfldProductExport.HasValue = False Then
            paramSQL.Value = System.DBNull.Value
        Else
            paramSQL.Value = blnfldProductExport
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' This builder takes a plain Long, so it has no NULL path. Every call sends a number, and a
    ''' caller holding no grade must choose one, such as 0, which then reaches the database as 0 and
    ''' not NULL.
    ''' </summary>
    Friend Shared Function ParamfldMSAYakinikuGradeID(ByVal lngfldMSAYakinikuGradeID As Long) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldMSAYakinikuGradeID"
        paramSQL.SqlDbType = SqlDbType.BigInt
        paramSQL.Value = lngfldMSAYakinikuGradeID

        Return paramSQL
    End Function
    ''' <summary>
    ''' Same non-nullable shape as the Yakiniku builder. The value is always sent as bigint and is
    ''' never NULL.
    ''' </summary>
    Friend Shared Function ParamfldMSAShabuShabuGradeID(ByVal lngfldMSAShabuShabuGradeID As Long) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@fldMSAShabuShabuGradeID"
        paramSQL.SqlDbType = SqlDbType.BigInt
        paramSQL.Value = lngfldMSAShabuShabuGradeID

        Return paramSQL
    End Function

    Friend Shared Function ParamProductIsSynch(ByVal blnProductIsSynch As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@ProductIsSynch"
        paramSQL.SqlDbType = SqlDbType.Bit

        ' For a Nullable, Is Nothing tests the same thing as HasValue = False in the other
        ' builders, so the mapping to DBNull.Value is the same.
        If blnProductIsSynch Is Nothing Then
            paramSQL.Value = DBNull.Value
        Else
            paramSQL.Value = blnProductIsSynch
        End If

        Return paramSQL
    End Function

    ''' <summary>
    ''' Unlike the other text builders, the label uses NVarChar. Unicode text is therefore sent
    ''' without conversion to a code page.
    ''' </summary>
    Friend Shared Function ParamProductLabel(ByVal strProductLabel As String) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@ProductLabel"
        paramSQL.SqlDbType = SqlDbType.NVarChar

        If strProductLabel Is Nothing Then
            paramSQL.Value = DBNull.Value
        Else
            paramSQL.Value = strProductLabel
        End If

        Return paramSQL
    End Function
    ''' <summary>
    ''' The label search applies the same escaping and % wrapping as the VarChar searches, but sends
    ''' the pattern as NVarChar so Unicode search text reaches LIKE intact. Nothing input throws at
    ''' Replace.
    ''' </summary>
    Friend Shared Function LikeParamProductLabel(ByVal strProductLabel As String) As SqlClient.SqlParameter
        Dim paramSQL As New SqlClient.SqlParameter

        paramSQL.ParameterName = "@ProductLabel"
        paramSQL.SqlDbType = SqlDbType.NVarChar
        ' For example, a label of A_1 is sent as %A[_]1%. This matches only a literal underscore
        ' between A and 1, not any single character.
        paramSQL.Value = "%" & strProductLabel.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"

        Return paramSQL
    End Function

#End Region

End Class
