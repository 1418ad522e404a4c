' Attributes that mark the migrated classes: the VB6 ProgId a class answers to (CreateObject6 finds classes by it),
' member translations and annotations.

''' <summary>
''' The ProgId of the VB6/COM class that a .NET class stands for, with the class's VB6 default member and the
''' settings that the migration recorded. Not inherited: a derived class answers only to its own ProgId.
''' </summary>
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Enum Or AttributeTargets.Interface Or AttributeTargets.Struct Or AttributeTargets.Module, Inherited:=False)>
Public NotInheritable Class VB6ObjectAttribute
    Inherits Attribute

    Public Sub New(progId As String)
        Me.ProgId = progId
    End Sub

    Public ReadOnly Property ProgId As String
    Public Property DefaultMember As String
    Public Property DefaultPropertyValues As String
    Public Property IgnoreMembers As String
    Public Property TranslateMembers As String
    Public Property TranslateEvents As String
    Public Property TranslateProperties As String
    Public Property AlternateName As String
    Public Property DependsOnComClasses As String
    Public Property InheritedMembers As String
    Public Property Priority As Integer
End Class

Public Enum VB6WarningID
    None = 0
    NoTranslation = 1
End Enum

''' <summary>The VB6 name a member had before it was translated.</summary>
<AttributeUsage(AttributeTargets.All, AllowMultiple:=False)>
Public NotInheritable Class VB6TranslateAttribute
    Inherits Attribute

    Public Sub New(name As String, Optional warning As VB6WarningID = VB6WarningID.None)
        Me.Name = name
        Me.Warning = warning
    End Sub

    Public ReadOnly Property Name As String
    Public ReadOnly Property Warning As VB6WarningID
End Class

<AttributeUsage(AttributeTargets.All, AllowMultiple:=False)>
Public NotInheritable Class VB6AnnotationAttribute
    Inherits Attribute

    ''' <summary>True for a VB6 global (GlobalMultiUse) class.</summary>
    Public Property GlobalClass As Boolean

    ''' <summary>Parameters that the member compares as scalars (for example "UseNumericComparison").</summary>
    Public Property ScalarParams As String
End Class

''' <summary>How a property was stored in the VB6 form's binary (.frx) file.</summary>
<AttributeUsage(AttributeTargets.Property, AllowMultiple:=False)>
Public NotInheritable Class VB6BinaryPropertyAttribute
    Inherits Attribute

    Public Sub New(format As VB6BinaryFormat, offset As Integer, length As Integer)
        Me.Format = format
        Me.Offset = offset
        Me.Length = length
    End Sub

    Public ReadOnly Property Format As VB6BinaryFormat
    Public ReadOnly Property Offset As Integer
    Public ReadOnly Property Length As Integer
End Class
