' Gives typed access to one product record held in a DataRow. Each product column gets a property
' that reads the cell and casts it to Integer, Long, Decimal, String or Boolean, plus a function
' that tests the cell for DBNull, and for every column but the last a method that stores DBNull in
' it. Every read and write goes through the row's indexer with a column object taken from
' m_dtPRODUCT, so that table object must already hold these columns before any row member is used.
' A DBNull cell makes a getter throw StrongTypingException, so callers test the matching Is...Null
' function first. The columns hold picking and packing counts, location and category IDs, a
' customer code, nutrition figures, a retail cost, six numbered retail prices and retail-ready
' text.
Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

    Partial Friend Class clsIxrorioDrPRODUCT
        Inherits DataRow

        ''' <summary>
        ''' The value is read as a 32-bit Integer. While the cell holds DBNull the getter throws
        ''' rather than returning 0, so a stored 0 and a cell with no value stay distinct.
        ''' </summary>
        Public Property fldProductPicked() As Integer
            Get
                ' The Try covers only the cast. A DBNull cell cannot be converted to Integer, so
                ' CType raises InvalidCastException, and the Catch below turns it into the
                ' typed-dataset exception.
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPickedColumn), Integer)
                Catch e As InvalidCastException
                    ' The cast error is kept as InnerException, so a handler can still read the
                    ' underlying conversion message. This text names DBNull for any
                    ' InvalidCastException caught here, whatever caused it.
                    Throw New StrongTypingException("The value for column 'fldProductPicked' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                ' Writing through the row indexer lets the DataRow check the value against the
                ' column's DataType. Outside a BeginEdit block, the table's column and row change
                ' events fire at once for this single assignment.
                Me(Me.m_dtPRODUCT.fldProductPickedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Call this before reading fldProductPicked. True means the getter would throw. For
        ''' example, after SetfldProductPickedNull this returns True, and after fldProductPicked = 3
        ''' it returns False.
        ''' </summary>
        Public Function IsfldProductPickedNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPickedColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is DBNull.Value, the marker a DataRow uses for an empty cell. The
        ''' property setter takes an Integer and cannot carry that marker, so within this class this
        ''' method is how the cell is cleared.
        ''' </summary>
        Public Sub SetfldProductPickedNull()
            Me(Me.m_dtPRODUCT.fldProductPickedColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The ID is held as a 64-bit Long. Long has no null of its own, so a row with no location
        ''' can only be represented by DBNull, which IsfldProductLocationIDNull reports.
        ''' </summary>
        Public Property fldProductLocationID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductLocationIDColumn), Long)
                Catch e As InvalidCastException
                    ' Same wrapping as the other getters: the caller gets StrongTypingException
                    ' with the InvalidCastException inside, never a default of 0.
                    Throw New StrongTypingException("The value for column 'fldProductLocationID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Long)
                Me(Me.m_dtPRODUCT.fldProductLocationIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A True result means no location ID is stored for this row. Reading fldProductLocationID
        ''' at that point would throw.
        ''' </summary>
        Public Function IsfldProductLocationIDNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductLocationIDColumn)
        End Function

        Public Sub SetfldProductLocationIDNull()
            Me(Me.m_dtPRODUCT.fldProductLocationIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a text column, yet a DBNull cell still throws instead of returning Nothing or a
        ''' zero-length string. That is because Visual Basic's CType from DBNull to String raises
        ''' InvalidCastException.
        ''' </summary>
        Public Property fldProductCustCode() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductCustCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductCustCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                ' A zero-length string is stored as text, so IsfldProductCustCodeNull returns
                ' False afterwards. Use SetfldProductCustCodeNull to mark the code as absent.
                Me(Me.m_dtPRODUCT.fldProductCustCodeColumn) = value
            End Set
        End Property

        Public Function IsfldProductCustCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductCustCodeColumn)
        End Function

        Public Sub SetfldProductCustCodeNull()
            Me(Me.m_dtPRODUCT.fldProductCustCodeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' With DBNull the flag has a third state besides True and False. Code that branches on it
        ''' must call IsfldProductNonInventoryNull first, or the read throws before any branch runs.
        ''' </summary>
        Public Property fldProductNonInventory() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNonInventoryColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductNonInventory' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                ' The Boolean is boxed into the cell as is. Setting False does not clear a DBNull
                ' state to "unknown"; it records an explicit False.
                Me(Me.m_dtPRODUCT.fldProductNonInventoryColumn) = value
            End Set
        End Property

        Public Function IsfldProductNonInventoryNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNonInventoryColumn)
        End Function

        Public Sub SetfldProductNonInventoryNull()
            Me(Me.m_dtPRODUCT.fldProductNonInventoryColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Packets are held as Decimal, so fractional counts such as 2.5 round-trip exactly through
        ''' the cell.
        ''' </summary>
        Public Property fldProductPackets() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPacketsColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPackets' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductPacketsColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Test this before arithmetic on fldProductPackets. A DBNull cell would otherwise stop the
        ''' calculation with an exception rather than counting as zero.
        ''' </summary>
        Public Function IsfldProductPacketsNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPacketsColumn)
        End Function

        Public Sub SetfldProductPacketsNull()
            Me(Me.m_dtPRODUCT.fldProductPacketsColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' fldProductPacked is a separate cell from fldProductPackets and fldProductPackedWeight.
        ''' Writing one leaves the others unchanged.
        ''' </summary>
        Public Property fldProductPacked() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPackedColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPacked' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductPackedColumn) = value
            End Set
        End Property

        Public Function IsfldProductPackedNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPackedColumn)
        End Function

        Public Sub SetfldProductPackedNull()
            Me(Me.m_dtPRODUCT.fldProductPackedColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Allergen text follows the same rule as the other strings: a DBNull cell throws when
        ''' read, so check IsfldProductNutritionAllergensNull before display.
        ''' </summary>
        Public Property fldProductNutritionAllergens() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionAllergensColumn), String)
                Catch e As InvalidCastException
                    ' The two literals are joined with & into one message of the same form that
                    ' the single-line getters produce.
                    Throw New StrongTypingException("The value for column 'fldProductNutritionAllergens' in table 'dtDataTable' is " &
                            "DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtPRODUCT.fldProductNutritionAllergensColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionAllergensNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionAllergensColumn)
        End Function

        Public Sub SetfldProductNutritionAllergensNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionAllergensColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The ingredients text is stored and returned unchanged. No trimming or length check is
        ''' applied here.
        ''' </summary>
        Public Property fldProductNutritionIngredients() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionIngredientsColumn), String)
                Catch e As InvalidCastException
                    ' "DB" & "Null." joins to "DBNull.", so the message reads the same as the
                    ' others.
                    Throw New StrongTypingException("The value for column 'fldProductNutritionIngredients' in table 'dtDataTable' is DB" &
                            "Null.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtPRODUCT.fldProductNutritionIngredientsColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionIngredientsNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionIngredientsColumn)
        End Function

        Public Sub SetfldProductNutritionIngredientsNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionIngredientsColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Each nutrition figure is Decimal, which keeps base-10 values exact. For example, 0.1
        ''' stored here reads back as 0.1, not a binary approximation.
        ''' </summary>
        Public Property fldProductNutritionPotassium() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionPotassiumColumn), Decimal)
                Catch e As InvalidCastException
                    ' The split literal "DBNul" & "l." joins to "DBNull.", giving the full
                    ' message.
                    Throw New StrongTypingException("The value for column 'fldProductNutritionPotassium' in table 'dtDataTable' is DBNul" &
                            "l.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionPotassiumColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Each nutrition column has its own null state. A product can have potassium set while
        ''' sodium or sugars are still DBNull, so test every figure a caller reads.
        ''' </summary>
        Public Function IsfldProductNutritionPotassiumNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionPotassiumColumn)
        End Function

        Public Sub SetfldProductNutritionPotassiumNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionPotassiumColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Sodium follows the same read, cast and wrap pattern. Only the column object taken from
        ''' m_dtPRODUCT differs.
        ''' </summary>
        Public Property fldProductNutritionSodium() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionSodiumColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductNutritionSodium' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionSodiumColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionSodiumNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionSodiumColumn)
        End Function

        ''' <summary>
        ''' Storing DBNull here affects only the sodium cell. The other nutrition figures keep their
        ''' values.
        ''' </summary>
        Public Sub SetfldProductNutritionSodiumNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionSodiumColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Sugars and fldProductNutritionCarbTotal are separate cells. Nothing in this class keeps
        ''' one consistent with the other.
        ''' </summary>
        Public Property fldProductNutritionSugars() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionSugarsColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductNutritionSugars' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionSugarsColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionSugarsNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionSugarsColumn)
        End Function

        Public Sub SetfldProductNutritionSugarsNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionSugarsColumn) = Convert.DBNull
        End Sub

        Public Property fldProductNutritionCarbTotal() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionCarbTotalColumn), Decimal)
                Catch e As InvalidCastException
                    ' As elsewhere, the message joins to "...is DBNull." and the cast error
                    ' travels as the inner exception.
                    Throw New StrongTypingException("The value for column 'fldProductNutritionCarbTotal' in table 'dtDataTable' is DBNul" &
                            "l.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionCarbTotalColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionCarbTotalNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionCarbTotalColumn)
        End Function

        Public Sub SetfldProductNutritionCarbTotalNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionCarbTotalColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' fldProductNutritionFat and fldProductNutritionFatTotal are two distinct columns. Setting
        ''' or clearing one leaves the other as it was.
        ''' </summary>
        Public Property fldProductNutritionFat() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionFatColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductNutritionFat' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionFatColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionFatNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionFatColumn)
        End Function

        Public Sub SetfldProductNutritionFatNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionFatColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Protein is read the same way. A DBNull cell makes the getter throw StrongTypingException
        ''' rather than return 0.
        ''' </summary>
        Public Property fldProductNutritionProtein() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionProteinColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductNutritionProtein' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionProteinColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionProteinNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionProteinColumn)
        End Function

        Public Sub SetfldProductNutritionProteinNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionProteinColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The energy figure is held as Decimal like the other nutrition values. No unit conversion
        ''' happens in the getter or setter.
        ''' </summary>
        Public Property fldProductNutritionEnergy() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionEnergyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductNutritionEnergy' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionEnergyColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionEnergyNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionEnergyColumn)
        End Function

        Public Sub SetfldProductNutritionEnergyNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionEnergyColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Serving size has its own null state. Check IsfldProductNutritionSizeNull before using it
        ''' in any per-serving calculation.
        ''' </summary>
        Public Property fldProductNutritionSize() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionSizeColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductNutritionSize' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionSizeColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionSizeNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionSizeColumn)
        End Function

        Public Sub SetfldProductNutritionSizeNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionSizeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' fldProductNutritionServes is independent of fldProductNutritionSize. Neither property
        ''' computes or checks the other.
        ''' </summary>
        Public Property fldProductNutritionServes() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionServesColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductNutritionServes' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionServesColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True here means the servings count is unset. Reading the property would throw.
        ''' </summary>
        Public Function IsfldProductNutritionServesNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionServesColumn)
        End Function

        Public Sub SetfldProductNutritionServesNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionServesColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Like fldProductLocationID, the category ID is a Long that can only be absent through
        ''' DBNull.
        ''' </summary>
        Public Property fldProductCategoryID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductCategoryIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductCategoryID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Long)
                Me(Me.m_dtPRODUCT.fldProductCategoryIDColumn) = value
            End Set
        End Property

        Public Function IsfldProductCategoryIDNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductCategoryIDColumn)
        End Function

        ''' <summary>
        ''' This clears the category link for this row only. Nothing here touches other tables or
        ''' rows.
        ''' </summary>
        Public Sub SetfldProductCategoryIDNull()
            Me(Me.m_dtPRODUCT.fldProductCategoryIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The cast to Decimal follows the same pattern: a DBNull cell raises InvalidCastException,
        ''' which is wrapped below.
        ''' </summary>
        Public Property fldProductNutritionFatTotal() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductNutritionFatTotalColumn), Decimal)
                Catch e As InvalidCastException
                    ' The trailing & "" adds nothing, so the message is the same one-line form as
                    ' the other getters.
                    Throw New StrongTypingException("The value for column 'fldProductNutritionFatTotal' in table 'dtDataTable' is DBNull." &
                            "", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductNutritionFatTotalColumn) = value
            End Set
        End Property

        Public Function IsfldProductNutritionFatTotalNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductNutritionFatTotalColumn)
        End Function

        Public Sub SetfldProductNutritionFatTotalNull()
            Me(Me.m_dtPRODUCT.fldProductNutritionFatTotalColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Packed weight is a Decimal cell apart from fldProductPacked. Each needs its own null
        ''' check.
        ''' </summary>
        Public Property fldProductPackedWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPackedWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPackedWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductPackedWeightColumn) = value
            End Set
        End Property

        Public Function IsfldProductPackedWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPackedWeightColumn)
        End Function

        Public Sub SetfldProductPackedWeightNull()
            Me(Me.m_dtPRODUCT.fldProductPackedWeightColumn) = Convert.DBNull
        End Sub
        ''' <summary>
        ''' The retail cost is stored and read on its own. Nothing in this class derives it from, or
        ''' compares it with, the six retail prices below.
        ''' </summary>
        Public Property fldPriceRetailCost() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailCost' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                ' A Decimal written here keeps its scale when read back. For example, assigning
                ' 12.50D returns 12.50D, not 12.5D.
                Me(Me.m_dtPRODUCT.fldPriceRetailCostColumn) = value
            End Set
        End Property

        Public Function IsfldPriceRetailCostNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailCostColumn)
        End Function

        Public Sub SetfldPriceRetailCostNull()
            Me(Me.m_dtPRODUCT.fldPriceRetailCostColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The six numbered retail prices are independent cells of the same Decimal type. Each one
        ''' throws on DBNull and each has its own Is...Null and Set...Null pair.
        ''' </summary>
        Public Property fldPriceRetailPrice1() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice1Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice1Column) = value
            End Set
        End Property

        ''' <summary>
        ''' Test this before using fldPriceRetailPrice1 in totals. An unset price throws instead of
        ''' counting as zero.
        ''' </summary>
        Public Function IsfldPriceRetailPrice1Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice1Column)
        End Function

        Public Sub SetfldPriceRetailPrice1Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice1Column) = Convert.DBNull
        End Sub

        Public Property fldPriceRetailPrice2() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice2Column) = value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice2Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice2Column)
        End Function

        Public Sub SetfldPriceRetailPrice2Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice2Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern as the other prices; only the column differs.
        ''' </summary>
        Public Property fldPriceRetailPrice3() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice3Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice3' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice3Column) = value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice3Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice3Column)
        End Function

        Public Sub SetfldPriceRetailPrice3Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice3Column) = Convert.DBNull
        End Sub

        Public Property fldPriceRetailPrice4() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice4Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice4' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice4Column) = value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice4Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice4Column)
        End Function

        Public Sub SetfldPriceRetailPrice4Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice4Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Setting this price does not change prices 1 to 4 or 6, or the retail cost.
        ''' </summary>
        Public Property fldPriceRetailPrice5() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice5Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice5' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice5Column) = value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice5Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice5Column)
        End Function

        Public Sub SetfldPriceRetailPrice5Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice5Column) = Convert.DBNull
        End Sub

        Public Property fldPriceRetailPrice6() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice6Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice6' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice6Column) = value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice6Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice6Column)
        End Function

        ''' <summary>
        ''' After this call, IsfldPriceRetailPrice6Null returns True and reading
        ''' fldPriceRetailPrice6 throws until a Decimal is assigned again.
        ''' </summary>
        Public Sub SetfldPriceRetailPrice6Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice6Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Retail-ready description text: a DBNull cell throws when read, the same as the other
        ''' string properties.
        ''' </summary>
        Public Property fldProductRetailReadyDescription() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductRetailReadyDescriptionColumn), String)
                Catch e As InvalidCastException
                    ' "DB" & "Null." joins to the same message format as the other getters.
                    Throw New StrongTypingException("The value for column 'fldProductRetailReadyDescription' in table 'dtDataTable' is DB" &
                            "Null.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtPRODUCT.fldProductRetailReadyDescriptionColumn) = value
            End Set
        End Property

        Public Function IsfldProductRetailReadyDescriptionNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductRetailReadyDescriptionColumn)
        End Function

        Public Sub SetfldProductRetailReadyDescriptionNull()
            Me(Me.m_dtPRODUCT.fldProductRetailReadyDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The package text is separate from the description above. Each one is stored and cleared
        ''' on its own.
        ''' </summary>
        Public Property fldProductRetailReadyPackage() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductRetailReadyPackageColumn), String)
                Catch e As InvalidCastException
                    ' The & "" adds nothing to the text, so the message still ends in "DBNull.".
                    Throw New StrongTypingException("The value for column 'fldProductRetailReadyPackage' in table 'dtDataTable' is DBNull." &
                            "", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtPRODUCT.fldProductRetailReadyPackageColumn) = value
            End Set
        End Property

        Public Function IsfldProductRetailReadyPackageNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductRetailReadyPackageColumn)
        End Function

        Public Sub SetfldProductRetailReadyPackageNull()
            Me(Me.m_dtPRODUCT.fldProductRetailReadyPackageColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The picked target is an Integer like fldProductPicked. Code that compares the two must
        ''' first confirm that neither cell is DBNull, or the first read throws.
        ''' </summary>
        Public Property fldProductPickedTarget() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPickedTargetColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPickedTarget' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                ' Assigning an Integer replaces any DBNull in the cell, so
                ' IsfldProductPickedTargetNull returns False afterwards.
                Me(Me.m_dtPRODUCT.fldProductPickedTargetColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True while the target cell holds DBNull, which is when fldProductPickedTarget
        ''' would throw StrongTypingException.
        ''' </summary>
        Public Function IsfldProductPickedTargetNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPickedTargetColumn)
        End Function

    End Class

End Class
