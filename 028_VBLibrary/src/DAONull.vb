' Stands in for a database null. Every comparison operator returns False, concatenation yields the
' other operand, and each IConvertible conversion gives a zero, empty or minimum value. Only the
' three shared instances exist, because both constructors are private and the deserializing one
' throws. Each instance carries a TypeCode that GetTypeCode reports. DAOField.Value returns Text
' or Numeric in place of DBNull.
Imports System.Runtime.Serialization

Public NotInheritable Class DAONull
    Inherits InfiniteLifetimeMarshalByRefObject
    Implements ISerializable, IConvertible

    ''' <summary>
    ''' Because = and &lt;&gt; both return False, an If on either comparison with a null never takes
    ''' the True branch; use Is or TypeOf to detect a DAONull.
    ''' </summary>
    Public Shared Operator =(ByVal nul As DAONull, ByVal obj As Object) As Boolean
        Return False
    End Operator

    Public Shared Operator =(ByVal obj As Object, ByVal nul As DAONull) As Boolean
        Return False
    End Operator

    Public Shared Operator <>(ByVal nul As DAONull, ByVal obj As Object) As Boolean
        Return False
    End Operator

    Public Shared Operator <>(ByVal obj As Object, ByVal nul As DAONull) As Boolean
        Return False
    End Operator

    ' Two nulls compared (the two operators above would both fit): False too.
    Public Shared Operator =(ByVal nul As DAONull, ByVal outro As DAONull) As Boolean
        Return False
    End Operator

    Public Shared Operator <>(ByVal nul As DAONull, ByVal outro As DAONull) As Boolean
        Return False
    End Operator

    ''' <summary>
    ''' Ordering tests also all return False; no &lt; or &gt; overloads are declared.
    ''' </summary>
    Public Shared Operator <=(ByVal nul As DAONull, ByVal obj As Object) As Boolean
        Return False
    End Operator

    Public Shared Operator <=(ByVal obj As Object, ByVal nul As DAONull) As Boolean
        Return False
    End Operator

    Public Shared Operator >=(ByVal nul As DAONull, ByVal obj As Object) As Boolean
        Return False
    End Operator

    Public Shared Operator >=(ByVal obj As Object, ByVal nul As DAONull) As Boolean
        Return False
    End Operator

    ''' <summary>
    ''' Concatenation drops the null: DAONull.Text &amp; "abc" returns "abc" as an Object.
    ''' </summary>
    Public Shared Operator &(ByVal nul As DAONull, ByVal obj As Object) As Object
        Return obj
    End Operator

    Public Shared Operator &(ByVal obj As Object, ByVal nul As DAONull) As Object
        Return obj
    End Operator

    ''' <summary>
    ''' The shared instances are compared by reference. The TypeCode decides how Convert treats each
    ''' one: Numeric reports Int32, Text reports String, and Date reports Object.
    ''' </summary>
    Public Shared ReadOnly [Date] As New DAONull(TypeCode.Object)
    Public Shared ReadOnly Numeric As New DAONull(TypeCode.Int32)
    Public Shared ReadOnly Text As New DAONull(TypeCode.String)

    Private ReadOnly _code As TypeCode

    Private Sub New(code As TypeCode)
        _code = code
    End Sub

    ''' <summary>
    ''' This constructor throws, so deserializing a stream cannot produce a new DAONull.
    ''' </summary>
    Private Sub New(info As SerializationInfo, context As StreamingContext)
        Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' Writes three fixed entries and no instance state, so every DAONull serializes the same way
    ''' and its TypeCode is not kept.
    ''' </summary>
    Friend Sub GetObjectData(info As SerializationInfo, context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("Data", Nothing, GetType(String))
        info.AddValue("UnityType", 2)
        info.AddValue("AssemblyName", String.Empty)
    End Sub

    ''' <summary>
    ''' These Friend members implement IConvertible. They stay off the public surface but still run
    ''' when called through the interface, as Convert does.
    ''' </summary>
    Friend Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
        Return _code
    End Function

    Friend Function ToBoolean(provider As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
        Return False
    End Function

    Friend Function ToByte(provider As IFormatProvider) As [Byte] Implements IConvertible.ToByte
        Return 0
    End Function

    Friend Function ToChar(provider As IFormatProvider) As [Char] Implements IConvertible.ToChar
        Return vbNullChar
    End Function

    Friend Function ToDateTime(provider As IFormatProvider) As DateTime Implements IConvertible.ToDateTime
        Return DateTime.MinValue
    End Function

    Friend Function ToDecimal(provider As IFormatProvider) As [Decimal] Implements IConvertible.ToDecimal
        Return [Decimal].Zero
    End Function

    Friend Function ToDouble(provider As IFormatProvider) As [Double] Implements IConvertible.ToDouble
        Return 0
    End Function

    Friend Function ToInt16(provider As IFormatProvider) As Int16 Implements IConvertible.ToInt16
        Return 0
    End Function

    Friend Function ToInt32(provider As IFormatProvider) As Int32 Implements IConvertible.ToInt32
        Return 0
    End Function

    Friend Function ToInt64(provider As IFormatProvider) As Int64 Implements IConvertible.ToInt64
        Return 0
    End Function

    Friend Function ToSByte(provider As IFormatProvider) As [SByte] Implements IConvertible.ToSByte
        Return 0
    End Function

    Friend Function ToSingle(provider As IFormatProvider) As [Single] Implements IConvertible.ToSingle
        Return 0
    End Function

    ''' <summary>
    ''' Returns an empty string, so string formatting of a null shows nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Empty
    End Function

    Friend Overloads Function ToString(provider As IFormatProvider) As String Implements IConvertible.ToString
        Return ToString()
    End Function

    ''' <summary>
    ''' A DBNull target gets DBNull.Value. Any other target converts an empty string, so String
    ''' gives "", while a numeric type makes Convert.ChangeType throw a FormatException.
    ''' </summary>
    Friend Function ToType(conversionType As Type, provider As IFormatProvider) As Object Implements IConvertible.ToType
        If conversionType Is GetType(DBNull) Then
            Return DBNull.Value
        End If

        Return Convert.ChangeType(String.Empty, conversionType)
    End Function

    Friend Function ToUInt16(provider As IFormatProvider) As UInt16 Implements IConvertible.ToUInt16
        Return 0
    End Function

    Friend Function ToUInt32(provider As IFormatProvider) As UInt32 Implements IConvertible.ToUInt32
        Return 0
    End Function

    Friend Function ToUInt64(provider As IFormatProvider) As UInt64 Implements IConvertible.ToUInt64
        Return 0
    End Function
End Class
