''' <summary>
''' Shared enums and delegate types for the controls. Each constant enum adds alias members that
''' reuse a base member's value, so an alias and its base compare equal. Converting one of these
''' values back to a name with ToString may return any of the members that share that value. The
''' delegates fix the handler signatures for notify, object, data-format, mouse, bound-property and
''' before-resize events.
''' </summary>
Public Enum VB6AppearanceConstants
    Flat = 0
    ThreeD = 1
    ' The names that the forms and controls use.
    vbFlat = 0
    vb6Flat = 0
    vbAppearFlat = 0
End Enum

Public Enum VB6BackStyleConstants
    Transparent = 0
    Opaque = 1
    ' The names that the forms and controls use.
    vbTransparent = 0
    VB6Transparent = 0
    VB6TransparentBackStyle = 0
    VB6_OPAQUE = 1
End Enum

Public Enum VB6BorderStyleConstants
    None = 0
    FixedSingle = 1
    ' The names that the forms and controls use.
    vbBSNone = 0
    NoBorder = 0
    None1 = 0
    VB6None = 0
    VB6_NONE = 0
    VB6NoBorderStyle = 0
    vbFixedSingle = 1
    vbBSSolid = 1
    VB6FixedSingle = 1
    VB6_FIXED_SINGLE = 1
    veFixedSingle = 1
End Enum

''' <summary>
''' Values do not follow declaration order: Custom is 0 and Picture is 2.
''' </summary>
Public Enum VB6ResFormat
    Picture = 2
    Custom = 0
    LongString = 1
    NestedPicture = 3
End Enum

Public Delegate Sub NotifyEventHandler(e As VB6NotifyEventArgs)

''' <summary>
''' evInfo is ByRef, so a handler can replace the caller's event info.
''' </summary>
Public Delegate Sub VB6ObjectEventHandler(ByRef evInfo As VB6EventInfo)

Public Delegate Sub VB6StdDataFormatEventHandler(dataValue As VB6StdDataValue)

Public Delegate Sub VB6ByValMouseEventHandler(Button As Short, Shift As Short, X As Single, Y As Single)

Public Delegate Sub BoundPropertyChangedEventHandler(sender As Object, e As BoundPropertyChangedEventArgs)

Public Enum PropertyAssignmentKind
    [Let] = 0
    [Set] = 1
End Enum

''' <summary>
''' This enum is Friend, so only this assembly sees it, and NonClosing is 0, the default value of an
''' unset field.
''' </summary>
Friend Enum FormClosingStatus
    NonClosing = 0

    ClosingByCode = 1
    ClosingByUI = 2
End Enum

Public Delegate Sub VB6BeforeResizeEventHandler(control As Object, resizeOptions As VB6SSResizeOptions)
