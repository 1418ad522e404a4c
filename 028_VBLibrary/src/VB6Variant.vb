' VB6 Variant values the program keeps in typed variables: VB6Variant (with Null and Empty), fixed-length strings,
' 1-based lists.
Imports System.Collections.Generic

''' <summary>
''' A VB6 Variant: any value, or Null, or Empty. Comparisons with Null are never true (VB6 gives Null, which If
''' treats as False); Null and Empty read as "" where a String is wanted.
''' </summary>
<Serializable>
Public NotInheritable Class VB6Variant

    ''' <summary>
    ''' The wrapped value; it is Nothing both for Empty and for Null, and only _isNull tells the two
    ''' apart.
    ''' </summary>
    Private ReadOnly _value As Object
    Private ReadOnly _isNull As Boolean

    ''' <summary>
    ''' Empty holds no value and is not Null, while NullValue holds no value and is Null.
    ''' </summary>
    Public Shared ReadOnly Empty As New VB6Variant(Nothing, False)
    Friend Shared ReadOnly NullValue As New VB6Variant(Nothing, True)

    Private Sub New(value As Object, isNull As Boolean)
        _value = value
        _isNull = isNull
    End Sub

    ''' <summary>
    ''' A VB6Variant argument has its state copied instead of being nested, and DBNull or DAONull
    ''' becomes Null with nothing stored. Any other value is kept as it is, Nothing included, so New
    ''' VB6Variant(Nothing) is Empty.
    ''' </summary>
    Public Sub New(value As Object)
        Dim v = TryCast(value, VB6Variant)
        If v IsNot Nothing Then
            _value = v._value : _isNull = v._isNull
        Else
            _isNull = TypeOf value Is DBNull OrElse TypeOf value Is DAONull
            _value = If(_isNull, Nothing, value)
        End If
    End Sub

    Public ReadOnly Property Value As Object
        Get
            ' Null reads back as DBNull.Value rather than Nothing, so a caller can still tell it
            ' from Empty.
            If _isNull Then Return DBNull.Value
            Return _value
        End Get
    End Property

    Public ReadOnly Property IsNull As Boolean
        Get
            Return _isNull
        End Get
    End Property

    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return Not _isNull AndAlso _value Is Nothing
        End Get
    End Property

    Public Shared Function ConvertFromType(Of T)(obj As T) As VB6Variant
        Return New VB6Variant(obj)
    End Function

    ''' <summary>
    ''' Null, Empty and a Nothing argument all give the default of T, such as 0 for Integer. Any
    ''' other value goes through CType, which throws when it cannot convert.
    ''' </summary>
    Public Shared Function ConvertToType(Of T)(var As VB6Variant) As T
        If var Is Nothing OrElse var._value Is Nothing Then Return Nothing
        Return CType(var._value, T)
    End Function

    ''' <summary>
    ''' Null and Empty both give "". Other values go through CStr, so a variant holding 5 gives "5".
    ''' </summary>
    Public Overrides Function ToString() As String
        If _value Is Nothing Then Return ""
        Return CStr(_value)
    End Function

    ''' <summary>
    ''' A Nothing string gives an Empty variant, not Null.
    ''' </summary>
    Public Shared Widening Operator CType(value As String) As VB6Variant
        Return New VB6Variant(value, False)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As String
        If var Is Nothing Then Return Nothing
        Return var.ToString()
    End Operator

    ''' <summary>
    ''' Gives Nothing when either side is Null. When either side is a String or Nothing, it does an
    ''' ordinal text compare with Nothing read as "". Otherwise it does a late-bound compare.
    ''' Examples: Empty against "" gives 0, 5 against 7 gives -1, and Empty against a variant
    ''' holding 0 compares "" with "0", which is not 0.
    ''' </summary>
    Private Shared Function Compare(a As VB6Variant, b As Object) As Integer?
        If a Is Nothing Then a = Empty
        Dim bv = TryCast(b, VB6Variant)
        If bv IsNot Nothing Then
            If bv._isNull Then Return Nothing
            b = bv._value
        End If
        If a._isNull OrElse TypeOf b Is DBNull OrElse TypeOf b Is DAONull Then Return Nothing
        If TypeOf a._value Is String OrElse TypeOf b Is String OrElse a._value Is Nothing OrElse b Is Nothing Then
            Return String.CompareOrdinal(If(a._value Is Nothing, "", CStr(a._value)), If(b Is Nothing, "", CStr(b)))
        End If
        If CObj(a._value) = b Then Return 0
        Return If(CObj(a._value) < b, -1, 1)
    End Function

    ''' <summary>
    ''' Both = and &lt;&gt; treat a Nothing result from Compare as False.
    ''' </summary>
    Public Shared Operator =(a As VB6Variant, b As String) As Boolean
        Dim c = Compare(a, b)
        Return c.HasValue AndAlso c.Value = 0
    End Operator

    Public Shared Operator <>(a As VB6Variant, b As String) As Boolean
        Dim c = Compare(a, b)
        Return c.HasValue AndAlso c.Value <> 0
    End Operator

    ''' <summary>
    ''' The string-first overloads hand off to the variant-first ones, so the same comparison rules
    ''' hold whichever side the string is on.
    ''' </summary>
    Public Shared Operator =(a As String, b As VB6Variant) As Boolean
        Return b = a
    End Operator

    Public Shared Operator <>(a As String, b As VB6Variant) As Boolean
        Return b <> a
    End Operator

    Public Shared Operator =(a As VB6Variant, b As VB6Variant) As Boolean
        Dim c = Compare(a, b)
        Return c.HasValue AndAlso c.Value = 0
    End Operator

    Public Shared Operator <>(a As VB6Variant, b As VB6Variant) As Boolean
        Dim c = Compare(a, b)
        Return c.HasValue AndAlso c.Value <> 0
    End Operator

    ''' <summary>VB6 &amp;: the variant's text joined to the text (Empty and Null give "").</summary>
    Public Shared Operator &(a As VB6Variant, b As String) As String
        Return If(a Is Nothing, "", a.ToString()) & b
    End Operator

    ''' <summary>
    ''' A Nothing variant adds "", just as Empty and Null do.
    ''' </summary>
    Public Shared Operator &(a As String, b As VB6Variant) As String
        Return a & If(b Is Nothing, "", b.ToString())
    End Operator

End Class

''' <summary>A VB6 fixed-length string (String * n): what is stored is cut or padded with spaces to the length.</summary>
<Serializable>
Public NotInheritable Class VB6FixedString
    Implements IVB6FixedString, ICloneable

    ''' <summary>
    ''' Set once in the constructor; every stored value is exactly this many characters long.
    ''' </summary>
    Private ReadOnly _length As Integer
    Private _value As String

    ''' <summary>
    ''' Starts as all spaces. A negative length makes New String throw.
    ''' </summary>
    Public Sub New(length As Integer)
        _length = length
        _value = New String(" "c, length)
    End Sub

    ''' <summary>
    ''' Calls New(length) first so that _length is set before the Value setter cuts or pads.
    ''' </summary>
    Public Sub New(length As Integer, value As String)
        Me.New(length)
        Me.Value = value
    End Sub

    Public ReadOnly Property Length As Integer
        Get
            Return _length
        End Get
    End Property

    Public Property Value As String Implements IVB6FixedString.Value
        Get
            Return _value
        End Get
        Set(value As String)
            ' Nothing is stored as all spaces. With length 5, "abcdefg" is cut to "abcde" and "ab"
            ' becomes "ab" followed by three spaces.
            value = If(value, "")
            _value = If(value.Length >= _length, value.Substring(0, _length), value.PadRight(_length))
        End Set
    End Property

    Public Function Clone() As VB6FixedString
        ' The copy goes through the Value setter, which leaves an already-fitted value unchanged.
        Return New VB6FixedString(_length, _value)
    End Function

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return Clone()
    End Function

    Public Overrides Function ToString() As String
        Return _value
    End Function

    Public Shared Widening Operator CType(fs As VB6FixedString) As String
        If fs Is Nothing Then Return Nothing
        Return fs._value
    End Operator

End Class

''' <summary>A list whose first item is Item(1), as the VB6 collections of the controls.</summary>
Public Class OneIndexedList(Of T)
    Inherits List(Of T)

    ''' <summary>
    ''' This shadows the base member rather than overriding it. Code that holds the object as a
    ''' List(Of T) gets 0-based access, and inherited members such as IndexOf stay 0-based. Item(1)
    ''' reads MyBase.Item(0), and Item(0) throws ArgumentOutOfRangeException.
    ''' </summary>
    Default Public Shadows Property Item(index As Integer) As T
        Get
            Return MyBase.Item(index - 1)
        End Get
        Set(value As T)
            MyBase.Item(index - 1) = value
        End Set
    End Property

    ''' <summary>
    ''' Insert(Count + 1, x) appends, because it maps to MyBase.Insert(Count).
    ''' </summary>
    Public Shadows Sub Insert(index As Integer, item As T)
        MyBase.Insert(index - 1, item)
    End Sub

    Public Shadows Sub RemoveAt(index As Integer)
        MyBase.RemoveAt(index - 1)
    End Sub

End Class
