Imports System.Drawing

''' <summary> contains functions for parsing config values(from string and to string) </summary>
Friend Class ValueSerialization

  ''' <summary> returns the value for the given type and string value </summary>
  Public Shared Function ParseValue(tType As Type, strValue As String) As Object
    ' Enum names match case-insensitively. Text that names no member throws rather than returning
    ' a default.
    If tType.IsEnum Then
      Return [Enum].Parse(tType, strValue, ignoreCase:=True)
    Else
      Select Case tType
        'string basic types
        Case GetType(String) : Return strValue
        'boolean basic types, return value is based solely on whether it's true values contains the string value
        Case GetType(Boolean) : Return {"TRUE", "YES", "Y", "T", "1"}.Contains(strValue.ToUpper)
        ' This has three outcomes. Text in neither list, such as "maybe" or "Null", gives Nothing
        ' rather than False. A Nothing strValue throws on ToUpper.
        Case GetType(Boolean?)
          If {"TRUE", "YES", "Y", "T", "1"}.Contains(strValue.ToUpper) Then
            Return True
          ElseIf {"FALSE", "NO", "N", "F", "0"}.Contains(strValue.ToUpper) Then
            Return False
          Else
            Return Nothing
          End If
          'numeric basic types
        Case GetType(Integer) : Return Integer.Parse(strValue)
        ' Only an empty string maps to Nothing here. Any other non-numeric text still throws. The
        ' numeric parses use the current culture.
        Case GetType(Integer?) : If Not String.IsNullOrEmpty(strValue) Then Return Integer.Parse(strValue) Else Return Nothing
        Case GetType(Long) : Return Long.Parse(strValue)
        Case GetType(Long?) : If Not String.IsNullOrEmpty(strValue) Then Return Long.Parse(strValue) Else Return Nothing
        Case GetType(Decimal) : Return Decimal.Parse(strValue)
        Case GetType(Decimal?) : If Not String.IsNullOrEmpty(strValue) Then Return Decimal.Parse(strValue) Else Return Nothing
        Case GetType(Single) : Return Single.Parse(strValue)
        Case GetType(Single?) : If Not String.IsNullOrEmpty(strValue) Then Return Single.Parse(strValue) Else Return Nothing
        Case GetType(Double) : Return Double.Parse(strValue)
        Case GetType(Double?) : If Not String.IsNullOrEmpty(strValue) Then Return Double.Parse(strValue) Else Return Nothing
          'list of strings
        Case GetType(List(Of String)) : Return New List(Of String)(strValue.Split(","c))
          'Drawing assembly values
        Case GetType(Color) : Return ParseColor(strValue)
        Case GetType(Color?) : Return ParseColorNullable(strValue)
          'TimeSpan
        Case GetType(TimeSpan) : Return ParseTimeSpan(strValue)
        Case GetType(TimeSpan?) : Return ParseTimeSpanNullable(strValue)
          'version number i.e 2019.5.2.41221
        Case GetType(Version) : Return Version.Parse(strValue)
          'DateTime
        Case GetType(Date) : Return ParseDate(strValue)
        Case GetType(Date?) : Return ParseDateNullable(strValue)
          'Guid
        Case GetType(Guid)
          Dim guidValue As Guid
          If Not String.IsNullOrEmpty(strValue) AndAlso Guid.TryParse(strValue, guidValue) Then Return guidValue Else Return Nothing
          'nullable Guid
        Case GetType(Guid?)
          Dim guidValue As Guid
          If Not String.IsNullOrEmpty(strValue) AndAlso Guid.TryParse(strValue, guidValue) Then Return guidValue Else Return Nothing
        Case Else : Throw New Exception("Tried to deserialize an unsupported configuration type.")
      End Select
    End If
  End Function

  Private Shared Function ParseTimeSpanNullable(strValue As String) As TimeSpan?
    Dim tsValue As TimeSpan
    ' "0" counts as no value, just like an empty string. The formats accept "7:30", "07:30" and
    ' "07:30:15", and hours of 24 or more are read back as total hours, such as "26:05".
    If Not String.IsNullOrEmpty(strValue) AndAlso strValue <> "0" AndAlso (TimeSpan.TryParseExact(strValue, {"h\:mm", "hh\:mm", "hh\:mm\:ss"}, Globalization.CultureInfo.InvariantCulture, tsValue) OrElse TryParseTotalHours(strValue, tsValue)) Then Return tsValue Else Return Nothing
  End Function
  Private Shared Function ParseTimeSpan(strValue As String) As TimeSpan
    Dim tsValue As TimeSpan
    ' Empty or unparseable text returns Nothing, which a TimeSpan-typed function turns into
    ' TimeSpan.Zero.
    If Not String.IsNullOrEmpty(strValue) AndAlso (TimeSpan.TryParseExact(strValue, {"h\:mm", "hh\:mm", "hh\:mm\:ss"}, Globalization.CultureInfo.InvariantCulture, tsValue) OrElse TryParseTotalHours(strValue, tsValue)) Then Return tsValue Else Return Nothing
  End Function
  Private Shared Function TryParseTotalHours(strValue As String, ByRef tsValue As TimeSpan) As Boolean
    'reads "hours:mm" text where the hours may be 24 or more, as SerializeTimeSpan writes it
    Dim strParts As String() = strValue.Split(":"c)
    Dim intHours As Integer
    Dim intMinutes As Integer
    If strParts.Length = 2 AndAlso Integer.TryParse(strParts(0), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, intHours) AndAlso Integer.TryParse(strParts(1), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, intMinutes) AndAlso intMinutes < 60 Then
      tsValue = New TimeSpan(intHours, intMinutes, 0)
      Return True
    End If
    Return False
  End Function
  Private Shared Function ParseDate(strValue As String) As Date
    Dim dValue As Date
    ' A Nothing provider means the current culture, so "/" stands for that culture's date
    ' separator. On failure, Nothing becomes Date.MinValue.
    If Not String.IsNullOrEmpty(strValue) AndAlso Date.TryParseExact(strValue, {"yyyy/MM/dd HH:mm:ss", "yyyy/MM/dd", "yyyy/MM/dd HH:mm"}, Nothing, Globalization.DateTimeStyles.AssumeLocal, dValue) Then Return dValue Else Return Nothing
  End Function
  Private Shared Function ParseDateNullable(strValue As String) As Date?
    Dim dValue As Date
    If Not String.IsNullOrEmpty(strValue) AndAlso Date.TryParseExact(strValue, {"yyyy/MM/dd HH:mm:ss", "yyyy/MM/dd", "yyyy/MM/dd HH:mm"}, Nothing, Globalization.DateTimeStyles.AssumeLocal, dValue) Then Return dValue Else Return Nothing
  End Function
  Private Shared Function ParseColor(strValue As String) As Color
    ' The input is hex without a prefix; "FF8800" gives &H00FF8800. Non-hex or empty text throws
    ' FormatException.
    Dim intColor As Integer = Integer.Parse(strValue.ToUpper, Globalization.NumberStyles.HexNumber)
    'set the full alpha channel if it wasn't passed in as a 4-byte(alpha argb hex value)
    intColor = intColor Or &HFF000000
    Return Color.FromArgb(intColor)
  End Function
  Private Shared Function ParseColorNullable(strValue As String) As Color?
    Dim intColor As Integer
    ' Empty or non-hex text yields Nothing instead of throwing.
    If Not String.IsNullOrEmpty(strValue) AndAlso Integer.TryParse(strValue.ToUpper, Globalization.NumberStyles.HexNumber, Nothing, intColor) Then
      'set the full alpha channel if it wasn't passed in as a 4-byte(alpha argb hex value)
      intColor = intColor Or &HFF000000
      Return Color.FromArgb(intColor)
    Else
      Return Nothing
    End If
  End Function

  ''' <summary> returns the string value for the given type and value </summary>
  Public Shared Function SerializeValue(tType As Type, objValue As Object) As String
    If tType.IsEnum Then
      ' GetName returns Nothing when objValue matches no single defined member.
      Return [Enum].GetName(tType, objValue)
    Else
      Select Case tType
        'string basic types
        Case GetType(String) : Return CStr(objValue)
          'boolean basic types
        Case GetType(Boolean) : Return objValue.ToString
        ' A null value writes "Null". ParseValue reads that back as Nothing because it is in
        ' neither word list.
        Case GetType(Boolean?) : Return If(objValue?.ToString(), "Null")
          'numeric basic types
        Case GetType(Integer) : Return objValue.ToString()
        ' An empty string round-trips to Nothing through ParseValue.
        Case GetType(Integer?) : If CType(objValue, Integer?).HasValue Then Return CType(objValue, Integer?).Value.ToString() Else Return String.Empty
        Case GetType(Long) : Return objValue.ToString()
        Case GetType(Long?) : If CType(objValue, Long?).HasValue Then Return CType(objValue, Long?).Value.ToString() Else Return String.Empty
        Case GetType(Decimal) : Return objValue.ToString()
        Case GetType(Decimal?) : If CType(objValue, Decimal?).HasValue Then Return CType(objValue, Decimal?).Value.ToString() Else Return String.Empty
        Case GetType(Single) : Return objValue.ToString()
        Case GetType(Single?) : If CType(objValue, Single?).HasValue Then Return CType(objValue, Single?).Value.ToString() Else Return String.Empty
        Case GetType(Double) : Return objValue.ToString()
        Case GetType(Double?) : If CType(objValue, Double?).HasValue Then Return CType(objValue, Double?).Value.ToString() Else Return String.Empty
          'list of strings
        Case GetType(List(Of String)) : Return String.Join(",", CType(objValue, List(Of String)))
          'Drawing assembly values
        Case GetType(Color) : Return SerializeColor(DirectCast(objValue, Color))
        Case GetType(Color?) : If CType(objValue, Color?).HasValue Then Return SerializeColor(CType(objValue, Color?).Value) Else Return String.Empty
          'TimeSpan
        Case GetType(TimeSpan) : Return SerializeTimeSpan(DirectCast(objValue, TimeSpan))
        Case GetType(TimeSpan?) : If CType(objValue, TimeSpan?).HasValue Then Return SerializeTimeSpan(CType(objValue, TimeSpan?).Value) Else Return String.Empty
          'version number i.e 2019.5.2.41221
        Case GetType(Version) : Return CType(objValue, Version).ToString()
          'DateTime
        Case GetType(Date) : Return SerializeDate(CType(objValue, Date))
        Case GetType(Date?) : If CType(objValue, Date?).HasValue Then Return SerializeDate(CType(objValue, Date?).Value) Else Return String.Empty
          'Guid
        Case GetType(Guid) : Return CType(objValue, Guid).ToString
        Case GetType(Guid?) : If CType(objValue, Guid?).HasValue Then Return CType(objValue, Guid).ToString Else Return String.Empty
        Case Else : Throw New Exception("Tried to serialize an unsupported configuration type.")
      End Select
    End If
  End Function

  Private Shared Function SerializeTimeSpan(tsTime As TimeSpan) As String
    ' Hours come from TotalHours, so days fold into hours and seconds are dropped. For example, 1
    ' day 2:05:40 gives "26:05".
    Return Int(tsTime.TotalHours).ToString("#00") & ":" & tsTime.Minutes.ToString("00")
  End Function
  Private Shared Function SerializeDate(dDate As Date) As String
    ' The same format that ParseDate tries first, so the value round-trips to the second.
    Return dDate.ToString("yyyy/MM/dd HH:mm:ss")
  End Function
  Private Shared Function SerializeColor(cColor As Color) As String
    'return the low 6-digit hex value for the color coded as a string
    Return (cColor.ToArgb And &HFFFFFF).ToString("X6")
  End Function

End Class
