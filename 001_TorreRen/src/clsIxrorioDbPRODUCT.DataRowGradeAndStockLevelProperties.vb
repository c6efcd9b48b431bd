' Gives typed read and write access to the product columns of a DataRow, covering weights, grade
' IDs, flags, prices, stock levels and warning or print timestamps. Every accessor gets its
' DataColumn from m_dtPRODUCT and goes through the DataRow indexer, so reads and writes follow the
' row's versioning and change tracking. Most nullable columns come as a trio of members: a
' property, an Is…Null test and a Set…Null writer that stores DBNull. In the guarded getters, the
' InvalidCastException that a DBNull raises is turned into a StrongTypingException, so callers
' should test Is…Null before reading. The grade IDs and three Boolean flags are read without a
' Try, so a DBNull there escapes as a raw InvalidCastException.
Partial Friend NotInheritable Class clsIxrorioDbPRODUCT


    Partial Friend Class clsIxrorioDrPRODUCT
        Inherits DataRow

#Region " Properties "

        ''' <summary>
        ''' The getter unboxes the stored Decimal. A cell holding 2.5 returns 2.5D. A DBNull cell
        ''' cannot be cast, so the read ends in the StrongTypingException below rather than
        ''' returning zero.
        ''' </summary>
        Public Property fldProductMinWeight() As System.Decimal
            Get
                ' Only InvalidCastException is caught. Any other failure from the read passes
                ' through unchanged, for example DeletedRowInaccessibleException when the row has
                ' been deleted.
                Try
                    ' Me(column) reads the default row version. While an edit opened by BeginEdit
                    ' is pending, that is the proposed value; otherwise it is the current value.
                    Return CType(Me(Me.m_dtPRODUCT.fldProductMinWeightColumn), System.Decimal)
                Catch ex As InvalidCastException
                    ' The original InvalidCastException is kept as InnerException, so the cause is
                    ' still visible when this wrapped exception is logged or caught higher up.
                    Throw New StrongTypingException("The value for column 'fldProductMinWeight' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                ' Writing through the indexer fires the table's column-change events. It also
                ' marks an Unchanged row as Modified, so the new weight is included in the next
                ' update of changed rows.
                Me(Me.m_dtPRODUCT.fldProductMinWeightColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Call this before reading fldProductMinWeight. The getter throws on a null cell and has
        ''' no default value to fall back on.
        ''' </summary>
        Public Function IsfldProductMinWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductMinWeightColumn)
        End Function
        Public Sub SetfldProductMinWeightNull()
            ' Convert.DBNull is DBNull.Value. If the column disallows nulls, the row rejects the
            ' write with NoNullAllowedException.
            Me(Me.m_dtPRODUCT.fldProductMinWeightColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same read, test and clear trio as the minimum weight. Nothing here relates the two
        ''' columns, so a row can hold a minimum of 5 and a maximum of 3 without any error.
        ''' </summary>
        Public Property fldProductMaxWeight() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductMaxWeightColumn), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMaxWeight' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductMaxWeightColumn) = Value
            End Set
        End Property
        Public Function IsfldProductMaxWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductMaxWeightColumn)
        End Function
        Public Sub SetfldProductMaxWeightNull()
            Me(Me.m_dtPRODUCT.fldProductMaxWeightColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' This getter narrows to Int16, so a cell holding 3 comes back as 3S. A conversion failure
        ''' other than InvalidCastException, such as an overflow, is not wrapped and reaches the
        ''' caller as is.
        ''' </summary>
        Public Property fldProductMSAGrade() As System.Int16
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductMSAGradeColumn), System.Int16)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMSAGrade' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Int16)
                Me(Me.m_dtPRODUCT.fldProductMSAGradeColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' True only for DBNull. A grade of 0 is a real value and reports False here.
        ''' </summary>
        Public Function IsfldProductMSAGradeNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductMSAGradeColumn)
        End Function
        Public Sub SetfldProductMSAGradeNull()
            Me(Me.m_dtPRODUCT.fldProductMSAGradeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The value is read as a String. An empty string is a stored value, distinct from DBNull,
        ''' and only IsfldProductHungStyleNull reports the latter.
        ''' </summary>
        Public Property fldProductHungStyle() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductHungStyleColumn), String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductHungStyle' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPRODUCT.fldProductHungStyleColumn) = Value
            End Set
        End Property
        Public Function IsfldProductHungStyleNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductHungStyleColumn)
        End Function
        Public Sub SetfldProductHungStyleNull()
            ' After this write, IsfldProductHungStyleNull returns True and the getter throws until
            ' a new style is assigned.
            Me(Me.m_dtPRODUCT.fldProductHungStyleColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' No Try here. A DBNull in this column surfaces as a plain InvalidCastException instead of
        ''' StrongTypingException, so callers cannot count on one exception type across this row's
        ''' properties.
        ''' </summary>
        Public Property fldMSAGrillGradeID() As System.Int64
            Get
                ' A cell holding 12 returns 12L. The cast needs a stored value that converts to
                ' Int64.
                Return CType(Me(Me.m_dtPRODUCT.fldMSAGrillGradeIDColumn), System.Int64)
            End Get
            Set(ByVal Value As System.Int64)
                Me(Me.m_dtPRODUCT.fldMSAGrillGradeIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Same unguarded Int64 pattern as fldMSAGrillGradeID, bound to its own column. The value
        ''' is returned as stored, with no range check.
        ''' </summary>
        Public Property fldMSACornGradeID() As System.Int64
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldMSACornGradeIDColumn), System.Int64)
            End Get
            Set(ByVal Value As System.Int64)
                Me(Me.m_dtPRODUCT.fldMSACornGradeIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Unguarded like the other grade IDs. Reading it on a row whose cell is DBNull throws
        ''' before any value is returned.
        ''' </summary>
        Public Property fldMSARoastGradeID() As System.Int64
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldMSARoastGradeIDColumn), System.Int64)
            End Get
            Set(ByVal Value As System.Int64)
                Me(Me.m_dtPRODUCT.fldMSARoastGradeIDColumn) = Value
            End Set
        End Property
        Public Property fldMSAStirFryGradeID() As System.Int64
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldMSAStirFryGradeIDColumn), System.Int64)
            End Get
            Set(ByVal Value As System.Int64)
                Me(Me.m_dtPRODUCT.fldMSAStirFryGradeIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' The setter stores any Int64, including zero or negative numbers, because the property
        ''' itself does no validation.
        ''' </summary>
        Public Property fldMSASlowCookGradeID() As System.Int64
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldMSASlowCookGradeIDColumn), System.Int64)
            End Get
            Set(ByVal Value As System.Int64)
                Me(Me.m_dtPRODUCT.fldMSASlowCookGradeIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' The last of the unguarded grade IDs. Its behaviour on DBNull matches fldMSAGrillGradeID.
        ''' </summary>
        Public Property fldMSAThinSliceGradeID() As System.Int64
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldMSAThinSliceGradeIDColumn), System.Int64)
            End Get
            Set(ByVal Value As System.Int64)
                Me(Me.m_dtPRODUCT.fldMSAThinSliceGradeIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Unguarded Boolean read. The cell must hold True or False before it is read, because a
        ''' DBNull throws InvalidCastException directly.
        ''' </summary>
        Public Property fldProductActive() As Boolean
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldProductActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductActiveColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Same unguarded Boolean pattern as fldProductActive. A stored True returns True and a
        ''' DBNull throws.
        ''' </summary>
        Public Property fldProductEnterPieces() As Boolean
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldProductEnterPiecesColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductEnterPiecesColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' The price is kept as Decimal, so a stored 9.99 returns exactly 9.99D with no binary
        ''' rounding on the read.
        ''' </summary>
        Public Property fldProductPrice() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPriceColumn), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPrice' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductPriceColumn) = Value
            End Set
        End Property
        Public Function IsfldProductPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPriceColumn)
        End Function
        ''' <summary>
        ''' Clearing the price leaves fldProductPrice unreadable until a new value is set. In the
        ''' meantime IsfldProductPriceNull reports True.
        ''' </summary>
        Public Sub SetfldProductPriceNull()
            Me(Me.m_dtPRODUCT.fldProductPriceColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Another unguarded Boolean with no null test beside it in this class. A DBNull cell
        ''' throws on read.
        ''' </summary>
        Public Property fldProductUseExpiry() As Boolean
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldProductUseExpiryColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductUseExpiryColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Tare weight follows the guarded Decimal pattern. A null tare must be detected with
        ''' IsfldProductTareWeightNull, not by comparing against 0D.
        ''' </summary>
        Public Property fldProductTareWeight() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductTareWeightColumn), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTareWeight' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductTareWeightColumn) = Value
            End Set
        End Property
        Public Function IsfldProductTareWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductTareWeightColumn)
        End Function
        Public Sub SetfldProductTareWeightNull()
            Me(Me.m_dtPRODUCT.fldProductTareWeightColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Unlike the Int64 grade IDs, this Int32 ID is guarded and has its own null test, so a
        ''' missing type can be checked before it is read.
        ''' </summary>
        Public Property fldProductTypeID() As System.Int32
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductTypeIDColumn), System.Int32)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTypeID' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Int32)
                Me(Me.m_dtPRODUCT.fldProductTypeIDColumn) = Value
            End Set
        End Property
        Public Function IsfldProductTypeIDNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductTypeIDColumn)
        End Function
        Public Sub SetfldProductTypeIDNull()
            Me(Me.m_dtPRODUCT.fldProductTypeIDColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' This Boolean has a null test, so the column has three states: True, False and DBNull.
        ''' The getter can report only the first two and throws on the third.
        ''' </summary>
        Public Property fldProductTax() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductTaxColumn), Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTax' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductTaxColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Use this to tell an unset tax flag from False, which the getter alone cannot do.
        ''' </summary>
        Public Function IsfldProductTaxNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductTaxColumn)
        End Function
        Public Sub SetfldProductTaxNull()
            Me(Me.m_dtPRODUCT.fldProductTaxColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Three-state like fldProductTax. Check IsfldProductWeightBaseNull before reading if the
        ''' column may be empty.
        ''' </summary>
        Public Property fldProductWeightBase() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductWeightBaseColumn), Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductWeightBase' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductWeightBaseColumn) = Value
            End Set
        End Property
        Public Function IsfldProductWeightBaseNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductWeightBaseColumn)
        End Function
        Public Sub SetfldProductWeightBaseNull()
            Me(Me.m_dtPRODUCT.fldProductWeightBaseColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' An Int16 code with a null test. A cell holding 7 returns 7S, and a DBNull cell raises
        ''' StrongTypingException.
        ''' </summary>
        Public Property fldSpecieCode() As System.Int16
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldSpecieCodeColumn), System.Int16)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSpecieCode' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Int16)
                Me(Me.m_dtPRODUCT.fldSpecieCodeColumn) = Value
            End Set
        End Property
        Public Function IsfldSpecieCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldSpecieCodeColumn)
        End Function
        Public Sub SetfldSpecieCodeNull()
            Me(Me.m_dtPRODUCT.fldSpecieCodeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Text is stored as assigned. There is no trimming, length check or format check on this
        ''' path.
        ''' </summary>
        Public Property fldProductPackage() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPackageColumn), String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPackage' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPRODUCT.fldProductPackageColumn) = Value
            End Set
        End Property
        Public Function IsfldProductPackageNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPackageColumn)
        End Function
        Public Sub SetfldProductPackageNull()
            Me(Me.m_dtPRODUCT.fldProductPackageColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guarded String read. An empty grade and a null grade are different states, told apart
        ''' only by IsfldProductGradeNull.
        ''' </summary>
        Public Property fldProductGrade() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductGradeColumn), String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductGrade' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPRODUCT.fldProductGradeColumn) = Value
            End Set
        End Property
        Public Function IsfldProductGradeNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductGradeColumn)
        End Function
        Public Sub SetfldProductGradeNull()
            Me(Me.m_dtPRODUCT.fldProductGradeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same guarded String pattern. Whatever text is assigned is written to the column
        ''' unchanged.
        ''' </summary>
        Public Property fldProductAccountingCode() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductAccountingCodeColumn), String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductAccountingCode' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPRODUCT.fldProductAccountingCodeColumn) = Value
            End Set
        End Property
        Public Function IsfldProductAccountingCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductAccountingCodeColumn)
        End Function
        Public Sub SetfldProductAccountingCodeNull()
            Me(Me.m_dtPRODUCT.fldProductAccountingCodeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The min and max level columns, and the numbered second pair, are separate cells. Setting
        ''' one never adjusts the others.
        ''' </summary>
        Public Property fldProductMinLevel() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductMinLevelColumn), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMinLevel' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductMinLevelColumn) = Value
            End Set
        End Property
        Public Function IsfldProductMinLevelNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductMinLevelColumn)
        End Function
        Public Sub SetfldProductMinLevelNull()
            Me(Me.m_dtPRODUCT.fldProductMinLevelColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guarded Decimal. A value of 0 is stored and read back as 0D, which is distinct from
        ''' DBNull.
        ''' </summary>
        Public Property fldProductValue() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductValueColumn), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductValue' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductValueColumn) = Value
            End Set
        End Property
        Public Function IsfldProductValueNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductValueColumn)
        End Function
        Public Sub SetfldProductValueNull()
            Me(Me.m_dtPRODUCT.fldProductValueColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The level is held as Decimal, so fractional amounts such as 1.25 keep their exact value
        ''' through a write and a read.
        ''' </summary>
        Public Property fldProductLevel() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductLevelColumn), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLevel' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductLevelColumn) = Value
            End Set
        End Property
        Public Function IsfldProductLevelNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductLevelColumn)
        End Function
        Public Sub SetfldProductLevelNull()
            Me(Me.m_dtPRODUCT.fldProductLevelColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Int32 count. The setter accepts any Int32, including negative numbers, because nothing
        ''' here checks the range.
        ''' </summary>
        Public Property fldProductPieces() As System.Int32
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPiecesColumn), System.Int32)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPieces' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Int32)
                Me(Me.m_dtPRODUCT.fldProductPiecesColumn) = Value
            End Set
        End Property
        Public Function IsfldProductPiecesNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPiecesColumn)
        End Function
        Public Sub SetfldProductPiecesNull()
            Me(Me.m_dtPRODUCT.fldProductPiecesColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guarded Decimal, separate from fldProductLevel. Writing one does not change the other.
        ''' </summary>
        Public Property fldProductLevelWeight() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductLevelWeightColumn), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLevelWeight' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductLevelWeightColumn) = Value
            End Set
        End Property
        Public Function IsfldProductLevelWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductLevelWeightColumn)
        End Function
        Public Sub SetfldProductLevelWeightNull()
            Me(Me.m_dtPRODUCT.fldProductLevelWeightColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The second maximum level. It has its own null state, independent of fldProductMaxLevel.
        ''' </summary>
        Public Property fldProductMaxLevel2() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductMaxLevel2Column), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMaxLevel2' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductMaxLevel2Column) = Value
            End Set
        End Property
        Public Function IsfldProductMaxLevel2Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductMaxLevel2Column)
        End Function
        Public Sub SetfldProductMaxLevel2Null()
            Me(Me.m_dtPRODUCT.fldProductMaxLevel2Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' A DateTime cannot hold DBNull. A row with no timestamp must be detected with
        ''' IsfldProductLastWarningNull, not by comparing against a value such as DateTime.MinValue.
        ''' </summary>
        Public Property fldProductLastWarning() As System.DateTime
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductLastWarningColumn), System.DateTime)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLastWarning' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.DateTime)
                Me(Me.m_dtPRODUCT.fldProductLastWarningColumn) = Value
            End Set
        End Property
        Public Function IsfldProductLastWarningNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductLastWarningColumn)
        End Function
        Public Sub SetfldProductLastWarningNull()
            ' Resets the timestamp to DBNull. Afterwards IsfldProductLastWarningNull returns True
            ' and the getter throws.
            Me(Me.m_dtPRODUCT.fldProductLastWarningColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Three-state Boolean with a guarded read. A cleared cell raises StrongTypingException,
        ''' not InvalidCastException.
        ''' </summary>
        Public Property fldProductTriger() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductTrigerColumn), Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTriger' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductTrigerColumn) = Value
            End Set
        End Property
        Public Function IsfldProductTrigerNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductTrigerColumn)
        End Function
        Public Sub SetfldProductTrigerNull()
            Me(Me.m_dtPRODUCT.fldProductTrigerColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same DateTime pattern as fldProductLastWarning. Test for null before reading a row that
        ''' may never have had a value set here.
        ''' </summary>
        Public Property fldProductLastPrint() As System.DateTime
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductLastPrintColumn), System.DateTime)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLastPrint' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.DateTime)
                Me(Me.m_dtPRODUCT.fldProductLastPrintColumn) = Value
            End Set
        End Property
        Public Function IsfldProductLastPrintNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductLastPrintColumn)
        End Function
        Public Sub SetfldProductLastPrintNull()
            Me(Me.m_dtPRODUCT.fldProductLastPrintColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Held as String, not as a number. No parsing or check of the content is done on this
        ''' path.
        ''' </summary>
        Public Property fldProductLevelDays2() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductLevelDays2Column), String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLevelDays2' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPRODUCT.fldProductLevelDays2Column) = Value
            End Set
        End Property
        Public Function IsfldProductLevelDays2Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductLevelDays2Column)
        End Function
        Public Sub SetfldProductLevelDays2Null()
            Me(Me.m_dtPRODUCT.fldProductLevelDays2Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same String pattern as fldProductLevelDays2, bound to its own column.
        ''' </summary>
        Public Property fldProductLevelDays() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductLevelDaysColumn), String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLevelDays' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPRODUCT.fldProductLevelDaysColumn) = Value
            End Set
        End Property
        Public Function IsfldProductLevelDaysNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductLevelDaysColumn)
        End Function
        Public Sub SetfldProductLevelDaysNull()
            Me(Me.m_dtPRODUCT.fldProductLevelDaysColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guarded Decimal. As with the other level columns, nothing here compares it with
        ''' fldProductMinLevel.
        ''' </summary>
        Public Property fldProductMaxLevel() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductMaxLevelColumn), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMaxLevel' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductMaxLevelColumn) = Value
            End Set
        End Property
        Public Function IsfldProductMaxLevelNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductMaxLevelColumn)
        End Function
        Public Sub SetfldProductMaxLevelNull()
            Me(Me.m_dtPRODUCT.fldProductMaxLevelColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The second minimum level. Clearing it with SetfldProductMinLevel2Null does not touch
        ''' fldProductMinLevel.
        ''' </summary>
        Public Property fldProductMinLevel2() As System.Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductMinLevel2Column), System.Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMinLevel2' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.m_dtPRODUCT.fldProductMinLevel2Column) = Value
            End Set
        End Property
        Public Function IsfldProductMinLevel2Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductMinLevel2Column)
        End Function
        Public Sub SetfldProductMinLevel2Null()
            Me(Me.m_dtPRODUCT.fldProductMinLevel2Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Three-state Boolean like fldProductTax. The getter cannot return a value for DBNull and
        ''' throws instead.
        ''' </summary>
        Public Property fldProductCounter() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductCounterColumn), Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductCounter' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductCounterColumn) = Value
            End Set
        End Property
        Public Function IsfldProductCounterNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductCounterColumn)
        End Function
        Public Sub SetfldProductCounterNull()
            Me(Me.m_dtPRODUCT.fldProductCounterColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guarded Int32. A cell holding 4 returns 4, and a DBNull cell raises
        ''' StrongTypingException.
        ''' </summary>
        Public Property fldProductShelfSize() As System.Int32
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductShelfSizeColumn), System.Int32)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductShelfSize' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As System.Int32)
                Me(Me.m_dtPRODUCT.fldProductShelfSizeColumn) = Value
            End Set
        End Property
        Public Function IsfldProductShelfSizeNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductShelfSizeColumn)
        End Function
        Public Sub SetfldProductShelfSizeNull()
            ' This clear has the same NoNullAllowedException behaviour as the other Set…Null
            ' writers when the column disallows nulls.
            Me(Me.m_dtPRODUCT.fldProductShelfSizeColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

End Class
