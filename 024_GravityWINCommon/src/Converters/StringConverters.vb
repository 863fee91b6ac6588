' Turns loosely typed input, such as text fields or database values, into typed values with
' caller-chosen fallbacks. The numeric and Boolean helpers sort input into empty, numeric and
' other, and return a separate fallback for the first and last. The generic helpers swap DBNull,
' Nothing or empty text for a default and then cast to the requested type.
Option Compare Text

Namespace Converters
Public Class StringConverters

    ''' <summary>
    ''' Null and empty return EmptyValue, text that IsNumeric accepts goes to Convert, and other
    ''' text returns NoNumericValue; exceptions from Convert are not caught.
    ''' </summary>
    Public Shared Function ConvertToSingle(ByVal Value As String, ByVal EmptyValue As Single, ByVal NoNumericValue As Single) As Single
        If String.IsNullOrEmpty(Value) Then
            Return EmptyValue
        ElseIf IsNumeric(Value) Then
            Return Convert.ToSingle(Value)
        Else
            Return NoNumericValue
        End If
    End Function
    Public Shared Function ConvertToDouble(ByVal Value As String, ByVal EmptyValue As Double, ByVal NoNumericValue As Double) As Double
        If String.IsNullOrEmpty(Value) Then
            Return EmptyValue
        ElseIf IsNumeric(Value) Then
            Return Convert.ToDouble(Value)
        Else
            Return NoNumericValue
        End If
    End Function
    ''' <summary>
    ''' Numeric text outside the Integer range, such as "3000000000", passes IsNumeric but makes
    ''' Convert.ToInt32 throw OverflowException to the caller.
    ''' </summary>
    Public Shared Function ConvertToInteger(ByVal Value As String, ByVal EmptyValue As Integer, ByVal NoNumericValue As Integer) As Integer
        If String.IsNullOrEmpty(Value) Then
            Return EmptyValue
        ElseIf IsNumeric(Value) Then
            Return Convert.ToInt32(Value)
        Else
            Return NoNumericValue
        End If
    End Function
    Public Shared Function ConvertToLong(ByVal Value As String, ByVal EmptyValue As Long, ByVal NoNumericValue As Long) As Long
        If String.IsNullOrEmpty(Value) Then
            Return EmptyValue
        ElseIf IsNumeric(Value) Then
            Return Convert.ToInt64(Value)
        Else
            Return NoNumericValue
        End If
    End Function
    Public Shared Function ConvertToShort(ByVal Value As String, ByVal EmptyValue As Short, ByVal NoNumericValue As Short) As Short
        If String.IsNullOrEmpty(Value) Then
            Return EmptyValue
        ElseIf IsNumeric(Value) Then
            Return Convert.ToInt16(Value)
        Else
            Return NoNumericValue
        End If
    End Function
    ''' <summary>
    ''' Only the numbers 0 and -1 map directly, to False and True; any other number, e.g. "1",
    ''' returns EmptyValue, and non-numeric text returns NoNumericValue.
    ''' </summary>
    Public Shared Function ConvertToBoolean(ByVal Value As String, ByVal EmptyValue As Boolean, ByVal NoNumericValue As Boolean) As Boolean
        If String.IsNullOrEmpty(Value) Then
            Return EmptyValue
        ElseIf IsNumeric(Value) Then
            If Convert.ToInt16(Value) = 0 Or Convert.ToInt16(Value) = -1 Then
                Return CBool(Convert.ToInt16(Value))
            Else
                Return EmptyValue
            End If
        Else
            Return NoNumericValue
        End If
    End Function


    ''' <summary>
    ''' DBNull is replaced by Nothing before the cast, so a database null is never cast as a DBNull
    ''' object.
    ''' </summary>
    Public Shared Function ConvertDBNull(Of T)(ByVal obj As Object) As T
        If obj Is DBNull.Value Then
            obj = Nothing
        End If
        Return CType(obj, T)
    End Function
    ''' <summary>
    ''' Only the DBNull check is guarded; the cast sits outside the Try, so a value that cannot
    ''' convert to T still throws.
    ''' </summary>
    Public Shared Function ConvertDBNull(Of T)(ByVal obj As Object, ByVal DefautValue As Object) As T
        Try
            If obj Is DBNull.Value Then
                obj = DefautValue
            End If
        Catch ex As Exception
            obj = DefautValue
        End Try
        Return CType(obj, T)
    End Function

    ''' <summary>
    ''' DBNull becomes DefautValue, and a Date whose file time equals either listed value is
    ''' replaced by the current time. A date before the file-time epoch, such as an unset Date,
    ''' makes ToFileTime throw, and the catch then returns DefautValue.
    ''' </summary>
    Public Shared Function ConvertDBNullDateOrNull(Of T)(ByVal obj As Object, ByVal DefautValue As Object) As T
        Try
            If obj Is DBNull.Value Then
                obj = DefautValue
            End If
            If TypeOf obj Is Date Then
                Dim _dt As Date = obj


                Dim _time As Long = _dt.ToFileTime
                If _time = 0 Or _time = 94353084000000000 Then
                    _dt = Date.Now
                    obj = _dt
                End If
            End If
        Catch ex As Exception
            obj = DefautValue
        End Try
        Return CType(obj, T)
    End Function
    ''' <summary>
    ''' DBNull and empty text become DefautValue. A successful cast returns from inside the Try; if
    ''' it throws, the value is reset to DefautValue and cast again below, and a failure there
    ''' reaches the caller.
    ''' </summary>
    Public Shared Function ConvertDBNullOrEmpty(Of T)(ByVal obj As Object, ByVal DefautValue As Object) As T
        Try
            If obj Is DBNull.Value Then
                obj = DefautValue
            End If

            If TypeOf obj Is String Then
                If CStr(obj) = String.Empty Then
                    obj = DefautValue
                End If
            End If
            Return CType(obj, T)
        Catch ex As Exception
            obj = DefautValue
        End Try
        Return CType(obj, T)
    End Function
    ''' <summary>
    ''' Same flow as ConvertDBNullOrEmpty, but tests for Nothing instead of DBNull, so DBNull goes
    ''' straight to the cast.
    ''' </summary>
    Public Shared Function ConvertNullOrEmpty(Of T)(ByVal obj As Object, ByVal DefautValue As Object) As T
        Try
            If obj Is Nothing Then
                obj = DefautValue
            End If

            If TypeOf obj Is String Then
                If CStr(obj) = String.Empty Then
                    obj = DefautValue
                End If
            End If
            Return CType(obj, T)
        Catch ex As Exception
            obj = DefautValue
        End Try
        Return CType(obj, T)
    End Function
    ''' <summary>
    ''' Only Nothing is replaced; empty text and DBNull reach the cast unchanged, with the same
    ''' retry after a failed cast.
    ''' </summary>
    Public Shared Function ConvertNull(Of T)(ByVal obj As Object, ByVal DefautValue As Object) As T
        Try
            If obj Is Nothing Then
                obj = DefautValue
            End If


            Return CType(obj, T)
        Catch ex As Exception
            obj = DefautValue
        End Try
        Return CType(obj, T)
    End Function

End Class
End Namespace
