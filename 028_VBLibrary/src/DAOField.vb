' Wraps a backend field object as a Field and a Fields collection. Each property forwards to the
' wrapped object, which is set at construction and never replaced. The one member that adds logic
' is Value, which turns a database null into a typed DAONull chosen from the field's Type. The
' parameterless constructor takes its backend from DAOFactory's current Implementation, while the
' Friend constructor wraps a backend object the library already holds. DAOFields adds Append and
' Delete through DAODynCollection.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.InteropServices

''' <summary>
''' Represents a column of data of common data type. A field can hold primitive data like a value or a structure, such as an array. If the field holds a Recordset object, this object is termed a ‘Child Table’
''' </summary>
''' <seealso href="https://docs.microsoft.com/en-us/office/client-developer/access/desktop-database-reference/field-object-dao" />
<DebuggerDisplay("Name={Name}")>
<DefaultProperty(NameOf(DAOField.Value))>
<VB6Object("DAO.Field", DefaultMember:="Value")>
Public NotInheritable Class DAOField
    Inherits DAOObject

    ''' <summary>
    ''' Backend field that every member forwards to; it is assigned once in the constructor.
    ''' </summary>
    Private ReadOnly _obj As IDAOField

    ''' <summary>
    ''' Reads DAOFactory.Implementation at the moment of the call, so changing that setting later
    ''' does not affect fields already built.
    ''' </summary>
    Public Sub New()
        Me.New(DAOFactory.CreateField)
    End Sub

    Friend Sub New(obj As IDAOField)
        _obj = obj
    End Sub

    Public Sub AppendChunk(val As Object)
        _obj.AppendChunk(val)
    End Sub

    Public Function GetChunk(offset As Integer, bytes As Integer) As Object
        Return _obj.GetChunk(offset, bytes)
    End Function

    ''' <summary>
    ''' Hands library code the backend object this wrapper forwards to.
    ''' </summary>
    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject
    End Function

    Public Property AllowZeroLength As Boolean
        Get
            Return _obj.AllowZeroLength
        End Get
        Set
            _obj.AllowZeroLength = Value
        End Set
    End Property

    ''' <summary>
    ''' Indicates attributes. Set or return combinations of values from the <see cref="DAOEnums.FieldAttributeEnum"/>.
    ''' </summary>
    Public Property Attributes As Integer
        Get
            ' Flags combine with Or: dbAutoIncrField (&H10) Or dbUpdatableField (&H20) gives &H30.
            ' dbFixedField and dbDescending share &H1, so that bit alone cannot tell them apart.
            Return _obj.Attributes
        End Get
        Set
            _obj.Attributes = Value
        End Set
    End Property

    ''' <summary>
    ''' DebuggerBrowsable Never keeps this member and the others marked the same way out of debugger
    ''' variable windows, so inspecting a field does not run their getters against the backend.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property CollatingOrder As Integer
        Get
            Return _obj.CollatingOrder
        End Get
    End Property

    Public ReadOnly Property DataUpdatable As Boolean
        Get
            Return _obj.DataUpdatable
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property DefaultValue As Object
        Get
            Return _obj.DefaultValue
        End Get
        Set
            _obj.DefaultValue = Value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property FieldSize As Integer
        Get
            Return _obj.FieldSize
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property ForeignName As String
        Get
            Return _obj.ForeignName
        End Get
        Set
            _obj.ForeignName = Value
        End Set
    End Property

    Public Property Name As String
        Get
            Return _obj.Name
        End Get
        Set
            _obj.Name = Value
        End Set
    End Property

    Public Property OrdinalPosition As Integer
        Get
            Return _obj.OrdinalPosition
        End Get
        Set
            _obj.OrdinalPosition = Value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property OriginalValue As Object
        Get
            Return _obj.OriginalValue
        End Get
    End Property

    Public Property Required As Boolean
        Get
            Return _obj.Required
        End Get
        Set
            _obj.Required = Value
        End Set
    End Property

    Public Property Size As Integer
        Get
            Return _obj.Size
        End Get
        Set
            _obj.Size = Value
        End Set
    End Property

    Public ReadOnly Property SourceField As String
        Get
            Return _obj.SourceField
        End Get
    End Property

    Public ReadOnly Property SourceTable As String
        Get
            Return _obj.SourceTable
        End Get
    End Property

    ''' <summary>
    ''' Returns or sets a value that indicates the field's data type.
    ''' </summary>
    Public Property Type As Integer
        Get
            ' An Integer meant to hold a DataTypeEnum value; the Value getter reads it to pick
            ' which null to return.
            Return _obj.Type
        End Get
        Set
            _obj.Type = Value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property ValidateOnSet As Boolean
        Get
            Return _obj.ValidateOnSet
        End Get
        Set
            _obj.ValidateOnSet = Value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property ValidationRule As String
        Get
            Return _obj.ValidationRule
        End Get
        Set
            _obj.ValidationRule = Value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public Property ValidationText As String
        Get
            Return _obj.ValidationText
        End Get
        Set
            _obj.ValidationText = Value
        End Set
    End Property

    ''' <summary>
    ''' Set or returns the value in the field. If the stored value is null, a <seealso cref="DAONull"/> is returned.
    ''' </summary>
    <DispId(0)>
    Public Property Value As Object
        Get
            ' The backend is read once; the Type lookup below happens only when that read is a
            ' database null.
            Dim obj = _obj.Value
            If IsDBNull(obj) Then
                ' Text-like, binary, date and time types yield DAONull.Text. Every other code,
                ' including numeric types and any value outside the enum, yields DAONull.Numeric.
                ' For example, a dbText (10) field holding null returns Text, whose ToString is an
                ' empty string, while a dbLong (4) field returns Numeric, whose GetTypeCode is
                ' Int32.
                Select Case CType(Me.Type, DAOEnums.DataTypeEnum)
                    Case DAOEnums.DataTypeEnum.dbBinary,
                         DAOEnums.DataTypeEnum.dbChar,
                         DAOEnums.DataTypeEnum.dbDate,
                         DAOEnums.DataTypeEnum.dbLongBinary,
                         DAOEnums.DataTypeEnum.dbMemo,
                         DAOEnums.DataTypeEnum.dbText,
                         DAOEnums.DataTypeEnum.dbTime,
                         DAOEnums.DataTypeEnum.dbTimeStamp,
                         DAOEnums.DataTypeEnum.dbVarBinary
                        Return DAONull.Text
                    Case Else
                        Return DAONull.Numeric
                End Select
            End If
            ' Non-null values come back exactly as the backend produced them.
            Return obj
        End Get
        Set
            ' Assigned values go to the backend unchanged; nothing here maps a DAONull back to
            ' DBNull.
            _obj.Value = Value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Public ReadOnly Property VisibleValue As Object
        Get
            Return _obj.VisibleValue
        End Get
    End Property
End Class

''' <summary>
''' Fields collection: Append and Delete come from DAODynCollection, and lookups come from
''' DAOCollection.
''' </summary>
<VB6Object("DAO.Fields")>
Public NotInheritable Class DAOFields
    Inherits DAODynCollection(Of DAOField)

    Friend Sub New(col As IDAODynCollection(Of DAOField))
        MyBase.New(col)
    End Sub
End Class
