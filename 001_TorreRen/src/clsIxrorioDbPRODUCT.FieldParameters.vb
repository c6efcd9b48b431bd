' Builds typed SqlParameter objects for a set of table columns, so callers can bind values into
' parameterised SQL commands without repeating type and null handling. Each shared function
' creates a new parameter named after its column, fixes its SqlDbType and sets its Value; nullable
' inputs without a value become DBNull.Value, so the column is written or compared as SQL NULL.
' The Like variants turn a text fragment into a contains-pattern with the LIKE wildcards escaped,
' and they use the same parameter name as the matching exact builder. No state is shared between
' calls, so the functions can be called in any order.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

	''' <summary>
	''' Builds the exact-value parameter for the description column. The string is assigned
	''' directly, and because no Size is set on the VarChar, SqlClient takes the length from the
	''' value it is given.
	''' </summary>
	Friend Shared Function ParamfldProductDescription( _
			ByVal strfldProductDescription As String) _
			As SqlParameter

		' A new object is returned on every call. This matters because a SqlParameter can belong
		' to only one command's parameter collection at a time, and adding the same instance to a
		' second collection raises an ArgumentException.
		Return New SqlParameter("@fldProductDescription", SqlDbType.VarChar) With _
			{.Value = strfldProductDescription}

	End Function

	Friend Shared Function LikeParamfldProductDescription( _
			ByVal strfldProductDescription As String) _
			As SqlParameter

		' The escaping order matters: "[" is bracketed first so that the brackets added later for
		' "%" and "_" are not escaped again. For example, "50%_a[b" becomes "50[%][_]a[[]b" and
		' then "%50[%][_]a[[]b%", so every character matches literally. An empty string gives
		' "%%", which matches any non-NULL value, and Nothing raises a NullReferenceException at
		' the first Replace.
		Return New SqlParameter("@fldProductDescription", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' A nullable Decimal maps to SQL money, which keeps four decimal places and a range of about
	''' plus or minus 922 trillion. A value outside that range is rejected when the command runs,
	''' not here.
	''' </summary>
	Friend Shared Function ParamfldProductFixWeight( _
			ByVal decfldProductFixWeight As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductFixWeight", SqlDbType.Money)
		' For a Nullable, Is Nothing is true exactly when HasValue is False. DBNull is assigned
		' explicitly because a Value left as Nothing makes SqlClient treat the parameter as not
		' supplied rather than as SQL NULL.
		If decfldProductFixWeight Is Nothing Then
			Param.Value = DBNull.Value
		Else
			' Assigning the Nullable to the Object-typed Value boxes its underlying Decimal, so
			' the parameter holds a plain Decimal and not a Nullable wrapper.
			Param.Value = decfldProductFixWeight
		End If

		Return Param

	End Function

	''' <summary>
	''' Follows the same null-to-DBNull pattern as the fixed weight. The minimum and maximum weights
	''' are independent parameters, and nothing here checks that the minimum does not exceed the
	''' maximum.
	''' </summary>
	Friend Shared Function ParamfldProductMinWeight( _
			ByVal decfldProductMinWeight As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductMinWeight", SqlDbType.Money)
		If decfldProductMinWeight Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductMinWeight
		End If

		Return Param

	End Function

	''' <summary>
	''' The upper bound that pairs with the minimum weight above. An empty Nullable sends NULL, so a
	''' caller can leave either bound open.
	''' </summary>
	Friend Shared Function ParamfldProductMaxWeight( _
			ByVal decfldProductMaxWeight As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductMaxWeight", SqlDbType.Money)
		If decfldProductMaxWeight Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductMaxWeight
		End If

		Return Param

	End Function

	''' <summary>
	''' Int16 maps to SmallInt, whose range is the same as Short's (-32768 to 32767), so any value
	''' passed in fits without conversion.
	''' </summary>
	Friend Shared Function ParamfldProductMSAGrade( _
			ByVal shtfldProductMSAGrade As System.Nullable(Of Int16)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductMSAGrade", SqlDbType.SmallInt)
		If shtfldProductMSAGrade Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = shtfldProductMSAGrade
		End If

		Return Param

	End Function

	''' <summary>
	''' For string columns, Nothing becomes DBNull, while an empty string is sent as an empty
	''' VarChar. The database therefore keeps the two cases distinct.
	''' </summary>
	Friend Shared Function ParamfldProductHungStyle( _
			ByVal strfldProductHungStyle As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductHungStyle", SqlDbType.VarChar)
		If strfldProductHungStyle Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductHungStyle
		End If

		Return Param

	End Function

	''' <summary>
	''' Uses the same escaping as the description pattern, but no Nothing-to-DBNull step applies
	''' here. A Nothing input throws at Replace, so callers must test for Nothing before choosing
	''' this builder over the exact one.
	''' </summary>
	Friend Shared Function LikeParamfldProductHungStyle( _
			ByVal strfldProductHungStyle As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductHungStyle", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductHungStyle.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' The ID is a plain Long, so the parameter always carries a number. A missing ID cannot be
	''' expressed through this builder, and 0 is sent as 0, not as NULL.
	''' </summary>
	Friend Shared Function ParamfldMSAGrillGradeID( _
			ByVal lngfldMSAGrillGradeID As Long) _
			As SqlParameter

		Return New SqlParameter("@fldMSAGrillGradeID", SqlDbType.BigInt) With _
			{.Value = lngfldMSAGrillGradeID}

	End Function

	''' <summary>
	''' Has the same shape as the grill-grade builder: a BigInt with no null path.
	''' </summary>
	Friend Shared Function ParamfldMSACornGradeID( _
			ByVal lngfldMSACornGradeID As Long) _
			As SqlParameter

		Return New SqlParameter("@fldMSACornGradeID", SqlDbType.BigInt) With _
			{.Value = lngfldMSACornGradeID}

	End Function

	''' <summary>
	''' A BigInt with no null path. Long and BigInt share the same 64-bit range, so no value can
	''' overflow.
	''' </summary>
	Friend Shared Function ParamfldMSARoastGradeID( _
			ByVal lngfldMSARoastGradeID As Long) _
			As SqlParameter

		Return New SqlParameter("@fldMSARoastGradeID", SqlDbType.BigInt) With _
			{.Value = lngfldMSARoastGradeID}

	End Function

	''' <summary>
	''' Like the other grade-ID builders, this always sends a definite number.
	''' </summary>
	Friend Shared Function ParamfldMSAStirFryGradeID( _
			ByVal lngfldMSAStirFryGradeID As Long) _
			As SqlParameter

		Return New SqlParameter("@fldMSAStirFryGradeID", SqlDbType.BigInt) With _
			{.Value = lngfldMSAStirFryGradeID}

	End Function

	''' <summary>
	''' A BigInt with no null path, which matches the grade-ID builders above it.
	''' </summary>
	Friend Shared Function ParamfldMSASlowCookGradeID( _
			ByVal lngfldMSASlowCookGradeID As Long) _
			As SqlParameter

		Return New SqlParameter("@fldMSASlowCookGradeID", SqlDbType.BigInt) With _
			{.Value = lngfldMSASlowCookGradeID}

	End Function

	''' <summary>
	''' The last of the non-nullable grade-ID builders, and identical in behaviour to them.
	''' </summary>
	Friend Shared Function ParamfldMSAThinSliceGradeID( _
			ByVal lngfldMSAThinSliceGradeID As Long) _
			As SqlParameter

		Return New SqlParameter("@fldMSAThinSliceGradeID", SqlDbType.BigInt) With _
			{.Value = lngfldMSAThinSliceGradeID}

	End Function

	''' <summary>
	''' Boolean maps to Bit, with True stored as 1 and False as 0. There is no null path, so the
	''' column always receives a definite value.
	''' </summary>
	Friend Shared Function ParamfldProductActive( _
			ByVal blnfldProductActive As Boolean) _
			As SqlParameter

		Return New SqlParameter("@fldProductActive", SqlDbType.Bit) With _
			{.Value = blnfldProductActive}

	End Function

	''' <summary>
	''' A non-nullable Bit, so a caller cannot leave this flag unset through this builder.
	''' </summary>
	Friend Shared Function ParamfldProductEnterPieces( _
			ByVal blnfldProductEnterPieces As Boolean) _
			As SqlParameter

		Return New SqlParameter("@fldProductEnterPieces", SqlDbType.Bit) With _
			{.Value = blnfldProductEnterPieces}

	End Function

	''' <summary>
	''' The price uses the money mapping. Money holds four decimal places, so fractions finer than
	''' that do not survive a round trip through the column.
	''' </summary>
	Friend Shared Function ParamfldProductPrice( _
			ByVal decfldProductPrice As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductPrice", SqlDbType.Money)
		If decfldProductPrice Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductPrice
		End If

		Return Param

	End Function

	''' <summary>
	''' A plain Boolean, so this flag is always sent as 1 or 0.
	''' </summary>
	Friend Shared Function ParamfldProductUseExpiry( _
			ByVal blnfldProductUseExpiry As Boolean) _
			As SqlParameter

		Return New SqlParameter("@fldProductUseExpiry", SqlDbType.Bit) With _
			{.Value = blnfldProductUseExpiry}

	End Function

	''' <summary>
	''' A nullable money value, with no value sent as NULL. Nothing here relates it to the fixed,
	''' minimum or maximum weights.
	''' </summary>
	Friend Shared Function ParamfldProductTareWeight( _
			ByVal decfldProductTareWeight As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductTareWeight", SqlDbType.Money)
		If decfldProductTareWeight Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductTareWeight
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable Int32 maps to Int, whose range matches Integer exactly, so every value fits.
	''' </summary>
	Friend Shared Function ParamfldProductTypeID( _
			ByVal intfldProductTypeID As System.Nullable(Of Int32)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductTypeID", SqlDbType.Int)
		If intfldProductTypeID Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = intfldProductTypeID
		End If

		Return Param

	End Function

	''' <summary>
	''' Nullable(Of Boolean) gives three states: True sends 1, False sends 0, and no value sends
	''' NULL. The plain Boolean builders above cannot send NULL.
	''' </summary>
	Friend Shared Function ParamfldProductTax( _
			ByVal blnfldProductTax As System.Nullable(Of Boolean)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductTax", SqlDbType.Bit)
		If blnfldProductTax Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = blnfldProductTax
		End If

		Return Param

	End Function

	''' <summary>
	''' A three-state Bit built the same way as the tax flag.
	''' </summary>
	Friend Shared Function ParamfldProductWeightBase( _
			ByVal blnfldProductWeightBase As System.Nullable(Of Boolean)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductWeightBase", SqlDbType.Bit)
		If blnfldProductWeightBase Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = blnfldProductWeightBase
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable SmallInt built the same way as the grade value above, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldSpecieCode( _
			ByVal shtfldSpecieCode As System.Nullable(Of Int16)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldSpecieCode", SqlDbType.SmallInt)
		If shtfldSpecieCode Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = shtfldSpecieCode
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable VarChar whose size is inferred from the value, since no Size is set.
	''' </summary>
	Friend Shared Function ParamfldProductPackage( _
			ByVal strfldProductPackage As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductPackage", SqlDbType.VarChar)
		If strfldProductPackage Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductPackage
		End If

		Return Param

	End Function

	''' <summary>
	''' The pattern counterpart of ParamfldProductPackage. It requires a non-Nothing string and
	''' shares that builder's parameter name.
	''' </summary>
	Friend Shared Function LikeParamfldProductPackage( _
			ByVal strfldProductPackage As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductPackage", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductPackage.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' Nothing maps to DBNull. Any other string, including an empty one, is sent as given.
	''' </summary>
	Friend Shared Function ParamfldProductGrade( _
			ByVal strfldProductGrade As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductGrade", SqlDbType.VarChar)
		If strfldProductGrade Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductGrade
		End If

		Return Param

	End Function

	''' <summary>
	''' A contains-pattern built with the same bracket-first escaping. For example, "A_1" becomes
	''' "%A[_]1%".
	''' </summary>
	Friend Shared Function LikeParamfldProductGrade( _
			ByVal strfldProductGrade As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductGrade", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductGrade.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' An exact-match or write parameter for this code column, with Nothing sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductAccountingCode( _
			ByVal strfldProductAccountingCode As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductAccountingCode", SqlDbType.VarChar)
		If strfldProductAccountingCode Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductAccountingCode
		End If

		Return Param

	End Function

	''' <summary>
	''' Literal "%" and "_" in a code are escaped, so "10%" matches only text that contains "10%"
	''' and not any text that merely starts with "10".
	''' </summary>
	Friend Shared Function LikeParamfldProductAccountingCode( _
			ByVal strfldProductAccountingCode As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductAccountingCode", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductAccountingCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' A nullable money value. Minimum, maximum, level and their second variants are separate
	''' parameters, and no ordering between them is enforced here.
	''' </summary>
	Friend Shared Function ParamfldProductMinLevel( _
			ByVal decfldProductMinLevel As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductMinLevel", SqlDbType.Money)
		If decfldProductMinLevel Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductMinLevel
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable money value, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductValue( _
			ByVal decfldProductValue As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductValue", SqlDbType.Money)
		If decfldProductValue Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductValue
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable money value, following the same pattern as the other level fields.
	''' </summary>
	Friend Shared Function ParamfldProductLevel( _
			ByVal decfldProductLevel As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductLevel", SqlDbType.Money)
		If decfldProductLevel Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductLevel
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable Int, so a piece count with no value is stored as NULL rather than 0.
	''' </summary>
	Friend Shared Function ParamfldProductPieces( _
			ByVal intfldProductPieces As System.Nullable(Of Int32)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductPieces", SqlDbType.Int)
		If intfldProductPieces Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = intfldProductPieces
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable money value for this weight column.
	''' </summary>
	Friend Shared Function ParamfldProductLevelWeight( _
			ByVal decfldProductLevelWeight As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductLevelWeight", SqlDbType.Money)
		If decfldProductLevelWeight Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductLevelWeight
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable money value that pairs with ParamfldProductMinLevel2 further down.
	''' </summary>
	Friend Shared Function ParamfldProductMaxLevel2( _
			ByVal decfldProductMaxLevel2 As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductMaxLevel2", SqlDbType.Money)
		If decfldProductMaxLevel2 Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductMaxLevel2
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable DateTime maps to SQL datetime. That type cannot hold DateTime.MinValue and rounds
	''' times to steps of about three milliseconds, so a value read back may differ slightly from
	''' the one sent.
	''' </summary>
	Friend Shared Function ParamfldProductLastWarning( _
			ByVal dtfldProductLastWarning As System.Nullable(Of DateTime)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductLastWarning", SqlDbType.DateTime)
		If dtfldProductLastWarning Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = dtfldProductLastWarning
		End If

		Return Param

	End Function

	''' <summary>
	''' A three-state Bit built like the tax and weight-base flags.
	''' </summary>
	Friend Shared Function ParamfldProductTriger( _
			ByVal blnfldProductTriger As System.Nullable(Of Boolean)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductTriger", SqlDbType.Bit)
		If blnfldProductTriger Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = blnfldProductTriger
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable datetime with the same range and rounding limits as the last-warning time.
	''' </summary>
	Friend Shared Function ParamfldProductLastPrint( _
			ByVal dtfldProductLastPrint As System.Nullable(Of DateTime)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductLastPrint", SqlDbType.DateTime)
		If dtfldProductLastPrint Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = dtfldProductLastPrint
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable VarChar, with Nothing sent as NULL and any other string sent as given.
	''' </summary>
	Friend Shared Function ParamfldProductLevelDays2( _
			ByVal strfldProductLevelDays2 As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductLevelDays2", SqlDbType.VarChar)
		If strfldProductLevelDays2 Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductLevelDays2
		End If

		Return Param

	End Function

	''' <summary>
	''' A contains-pattern for this column. Like the other pattern builders, it throws on Nothing
	''' instead of sending NULL.
	''' </summary>
	Friend Shared Function LikeParamfldProductLevelDays2( _
			ByVal strfldProductLevelDays2 As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductLevelDays2", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductLevelDays2.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' A nullable VarChar, with Nothing sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductLevelDays( _
			ByVal strfldProductLevelDays As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductLevelDays", SqlDbType.VarChar)
		If strfldProductLevelDays Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductLevelDays
		End If

		Return Param

	End Function

	''' <summary>
	''' Bracket-first escaping wrapped in "%". For example, "1,2" becomes "%1,2%" because it has no
	''' special characters.
	''' </summary>
	Friend Shared Function LikeParamfldProductLevelDays( _
			ByVal strfldProductLevelDays As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductLevelDays", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductLevelDays.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' A nullable money value. No comparison with ParamfldProductMinLevel is made here.
	''' </summary>
	Friend Shared Function ParamfldProductMaxLevel( _
			ByVal decfldProductMaxLevel As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductMaxLevel", SqlDbType.Money)
		If decfldProductMaxLevel Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductMaxLevel
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable money value that pairs with ParamfldProductMaxLevel2 above.
	''' </summary>
	Friend Shared Function ParamfldProductMinLevel2( _
			ByVal decfldProductMinLevel2 As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductMinLevel2", SqlDbType.Money)
		If decfldProductMinLevel2 Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductMinLevel2
		End If

		Return Param

	End Function

	''' <summary>
	''' A three-state Bit, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductCounter( _
			ByVal blnfldProductCounter As System.Nullable(Of Boolean)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductCounter", SqlDbType.Bit)
		If blnfldProductCounter Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = blnfldProductCounter
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable Int, with no value sent as NULL and not as 0.
	''' </summary>
	Friend Shared Function ParamfldProductShelfSize( _
			ByVal intfldProductShelfSize As System.Nullable(Of Int32)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductShelfSize", SqlDbType.Int)
		If intfldProductShelfSize Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = intfldProductShelfSize
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable Int built the same way as the shelf size.
	''' </summary>
	Friend Shared Function ParamfldProductPicked( _
			ByVal intfldProductPicked As System.Nullable(Of Int32)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductPicked", SqlDbType.Int)
		If intfldProductPicked Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = intfldProductPicked
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable Int64 maps to BigInt. Unlike the non-nullable grade-ID builders, this ID can be
	''' sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductLocationID( _
			ByVal lngfldProductLocationID As System.Nullable(Of Int64)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)
		If lngfldProductLocationID Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = lngfldProductLocationID
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable VarChar for this code column, with an inferred size.
	''' </summary>
	Friend Shared Function ParamfldProductCustCode( _
			ByVal strfldProductCustCode As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductCustCode", SqlDbType.VarChar)
		If strfldProductCustCode Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductCustCode
		End If

		Return Param

	End Function

	''' <summary>
	''' The pattern counterpart of ParamfldProductCustCode, with the same parameter name and the
	''' same precondition of a non-Nothing string.
	''' </summary>
	Friend Shared Function LikeParamfldProductCustCode( _
			ByVal strfldProductCustCode As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductCustCode", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductCustCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' A three-state Bit, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductNonInventory( _
			ByVal blnfldProductNonInventory As System.Nullable(Of Boolean)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNonInventory", SqlDbType.Bit)
		If blnfldProductNonInventory Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = blnfldProductNonInventory
		End If

		Return Param

	End Function

	''' <summary>
	''' Sent as money, so values with up to four decimal places are kept.
	''' </summary>
	Friend Shared Function ParamfldProductPackets( _
			ByVal decfldProductPackets As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductPackets", SqlDbType.Money)
		If decfldProductPackets Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductPackets
		End If

		Return Param

	End Function

	''' <summary>
	''' A nullable money value built the same way as the packets value.
	''' </summary>
	Friend Shared Function ParamfldProductPacked( _
			ByVal decfldProductPacked As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductPacked", SqlDbType.Money)
		If decfldProductPacked Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductPacked
		End If

		Return Param

	End Function

	''' <summary>
	''' VarChar is non-Unicode, so characters outside the database's code page may be replaced when
	''' stored.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionAllergens( _
			ByVal strfldProductNutritionAllergens As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionAllergens", SqlDbType.VarChar)
		If strfldProductNutritionAllergens Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductNutritionAllergens
		End If

		Return Param

	End Function

	''' <summary>
	''' The same code-page conversion applies to the pattern, so a fragment containing such
	''' characters may not match as expected.
	''' </summary>
	Friend Shared Function LikeParamfldProductNutritionAllergens( _
			ByVal strfldProductNutritionAllergens As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductNutritionAllergens", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductNutritionAllergens.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' A nullable VarChar, with Nothing sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionIngredients( _
			ByVal strfldProductNutritionIngredients As String) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionIngredients", SqlDbType.VarChar)
		If strfldProductNutritionIngredients Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = strfldProductNutritionIngredients
		End If

		Return Param

	End Function

	''' <summary>
	''' A contains-pattern for this text, escaped bracket-first and wrapped in "%".
	''' </summary>
	Friend Shared Function LikeParamfldProductNutritionIngredients( _
			ByVal strfldProductNutritionIngredients As String) _
			As SqlParameter

		Return New SqlParameter("@fldProductNutritionIngredients", SqlDbType.VarChar) With _
			{.Value = "%" & strfldProductNutritionIngredients.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' The nutrition amounts all use nullable money, so each is limited to four decimal places, and
	''' no value is sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionPotassium( _
			ByVal decfldProductNutritionPotassium As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionPotassium", SqlDbType.Money)
		If decfldProductNutritionPotassium Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductNutritionPotassium
		End If

		Return Param

	End Function

	''' <summary>
	''' Nullable money, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionSodium( _
			ByVal decfldProductNutritionSodium As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionSodium", SqlDbType.Money)
		If decfldProductNutritionSodium Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductNutritionSodium
		End If

		Return Param

	End Function

	''' <summary>
	''' Nullable money, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionSugars( _
			ByVal decfldProductNutritionSugars As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionSugars", SqlDbType.Money)
		If decfldProductNutritionSugars Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductNutritionSugars
		End If

		Return Param

	End Function

	''' <summary>
	''' Nullable money. Nothing here checks that it is at least the sugars value.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionCarbTotal( _
			ByVal decfldProductNutritionCarbTotal As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionCarbTotal", SqlDbType.Money)
		If decfldProductNutritionCarbTotal Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductNutritionCarbTotal
		End If

		Return Param

	End Function

	''' <summary>
	''' Nullable money, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionFat( _
			ByVal decfldProductNutritionFat As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionFat", SqlDbType.Money)
		If decfldProductNutritionFat Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductNutritionFat
		End If

		Return Param

	End Function

	''' <summary>
	''' Nullable money, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionProtein( _
			ByVal decfldProductNutritionProtein As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionProtein", SqlDbType.Money)
		If decfldProductNutritionProtein Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductNutritionProtein
		End If

		Return Param

	End Function

	''' <summary>
	''' Nullable money, with no value sent as NULL.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionEnergy( _
			ByVal decfldProductNutritionEnergy As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionEnergy", SqlDbType.Money)
		If decfldProductNutritionEnergy Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductNutritionEnergy
		End If

		Return Param

	End Function

	''' <summary>
	''' The last builder in this part of the class. It is nullable money like the other nutrition
	''' amounts.
	''' </summary>
	Friend Shared Function ParamfldProductNutritionSize( _
			ByVal decfldProductNutritionSize As System.Nullable(Of Decimal)) _
			As SqlParameter

		Dim Param As New SqlParameter("@fldProductNutritionSize", SqlDbType.Money)
		If decfldProductNutritionSize Is Nothing Then
			Param.Value = DBNull.Value
		Else
			Param.Value = decfldProductNutritionSize
		End If

		Return Param

	End Function


End Class
