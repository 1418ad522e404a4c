Imports System.Windows.Forms

<VB6Object("MSComctlLib.Tab", DefaultMember:="Caption")> _
Public Class VB6Tab
    Inherits VB6ControlItemBase(Of VB6Tabs, TabPage)

    ''' <summary>
    ''' Starts as an empty string, so Key on a tab that was never given a key returns "" rather than
    ''' Nothing.
    ''' </summary>
    Private _key As String = ""

#Region " Constructor "

    Friend Sub New(ByVal item As TabPage, ByVal collection As VB6Tabs)
        MyBase.New(item, collection)

        'Set fields that don't exist in .NET
        item.Tag = VB6Utils.SplitAssignTagProperty(Me, item.Tag)

    End Sub

#End Region

#Region " Properties "

    '-------------------------------------------------------------------
    'Text of the tab
    '-------------------------------------------------------------------
    Public Property Caption() As String
        Get
            ' Returns Text exactly as stored, including any change FilterAmpersands made in the
            ' setter.
            Return [Object].Text
        End Get
        Set(ByVal Value As String)

            'Null string is valid for Visual Basic6
            Value = VB6Support.FixNullString0(Value)

            'Translates '&' to '&&' because textbox may be in multiline mode
            If Not Collection.ParentControl.ObjectIsInitializing Then
                'not translated because the Text property is set by the designer
                'at startup (this avoids the problem when doing coding in right-to-left locales)
                Value = Functions.FilterAmpersands(Value)
            End If

            'Updates text of the base control
            [Object].Text = Value
        End Set
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'Height of the tab in twips
    '-------------------------------------------------------------------
    Public Property Height() As Single
        Get
            ' Index is 1-based while GetTabRect is 0-based, hence Index - 1. Padding is added on
            ' both sides. A rect height of 20 with Padding.Y 3 gives 26 pixels before conversion
            ' to twips.
            With Collection.ParentControl
                'External height - internal height = border width
                Return VB6Utils.FromPixelY(Collection.ParentControl, .GetTabRect(Index - 1).Height + .Padding.Y * 2, True, False)
            End With
        End Get
        <Obsolete()> Set(ByVal Value As Single)
            ' The position and size setters never change anything. Assignments are passed to
            ' VB6Errors.ReadOnlyProperty.
            VB6Errors.ReadOnlyProperty(Nothing)
        End Set
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'IS TAB Highlighted?
    '-------------------------------------------------------------------
    <Obsolete()> _
    Public Property HighLighted() As Boolean
        Get
            ' Always returns False, and assignments are discarded. The property exists only so the
            ' object model stays complete.
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'Do nothing
        End Set
    End Property
    '----------------------------------------------------------

    '----------------------------------------------------------
    'Gets or set a number that represents the items position in the ImageList control
    '----------------------------------------------------------
    Public Property Image() As Object
        Get
            ' A set ImageIndex is reported 1-based, so ImageIndex 0 reads back as 1. With no index
            ' set, the key is returned instead.
            If [Object].ImageIndex >= 0 Then
                Return [Object].ImageIndex + 1
            Else
                Return [Object].ImageKey
            End If
        End Get
        Set(ByVal Value As Object)
            ' Validation runs before either ImageKey or ImageIndex is changed. The last argument
            ' is False while the parent control is initializing.
            VB6ImageList.CheckImageIndex(Collection.ParentControl.ImageList, Value, Not Collection.ParentControl.ObjectIsInitializing)
            ' A String is treated as an ImageList key. Anything else is converted with CInt and
            ' shifted to 0-based, so 1 gives ImageIndex 0 and 0 gives -1.
            If TypeOf Value Is String Then
                [Object].ImageKey = CStr(Value)
            Else
                'Base Index is 1
                [Object].ImageIndex = CInt(Value) - 1
            End If
        End Set
    End Property
    '----------------------------------------------------------

    '----------------------------------------------------------
    'Gets or set a key that represents the item in the ImageList control
    '----------------------------------------------------------
    Public Property ImageKey() As String
        Get
            Return [Object].ImageKey
        End Get
        Set(ByVal Value As String)
            [Object].ImageKey = Value
        End Set
    End Property
    '----------------------------------------------------------


    '-------------------------------------------------------------------
    'Returns the index of this control
    '-------------------------------------------------------------------
    Public Overrides ReadOnly Property Index() As Short
        Get
            'Compare by reference the list item for performance
            Return Collection.GetItemIndex(Me)
        End Get
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'Contains the "Key" string that uniquely identifies this element in the collection
    '-------------------------------------------------------------------
    Public Overrides Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal Value As String)
            ' The field keeps whatever ChangeItemKey returns, so this tab's key always matches
            ' what the collection recorded for it.
            _key = Collection.ChangeItemKey(Me, Value)
        End Set
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'Left coordinate of the tab header in twips
    '-------------------------------------------------------------------
    Public Property Left() As Single
        Get
            With Collection.ParentControl

                ' The header offset is converted from pixels and added to the parent's Left, so
                ' the result is relative to the parent's container, not to the strip.
                Return .Left + VB6Utils.FromPixelX(Collection.ParentControl, .GetTabRect(Index - 1).Left, False)

            End With
        End Get
        <Obsolete()> Set(ByVal Value As Single)
            VB6Errors.ReadOnlyProperty(Nothing)
        End Set
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'Returns whether the tab object is selected
    '-------------------------------------------------------------------
    Public Property Selected() As Boolean
        Get
            ' Compares by reference, so only this wrapper instance counts as selected.
            Return (Collection.ParentControl.SelectedItem Is Me)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then Collection.ParentControl.SelectedItem = Me
        End Set
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'Storage space for storing any extra data needed for the tab
    '-------------------------------------------------------------------
    Public Shadows Property Tag() As Object
        Get
            ' Shadows the base Tag and maps directly to TabPage.Tag. This is the same slot the
            ' constructor rewrites through SplitAssignTagProperty.
            Return [Object].Tag
        End Get
        Set(ByVal Value As Object)
            [Object].Tag = Value
        End Set
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'Gets or sets ToolTip Text
    '-------------------------------------------------------------------
    Public Property ToolTipText() As String
        Get
            Return [Object].ToolTipText
        End Get
        Set(ByVal value As String)
            [Object].ToolTipText = value
        End Set
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'Top coordinate of the tab header in twips
    '-------------------------------------------------------------------
    Public Property Top() As Single
        Get
            With Collection.ParentControl

                ' Same as Left: the tab rect's Top is converted and added to the parent's Top.
                Return .Top + VB6Utils.FromPixelY(Collection.ParentControl, .GetTabRect(Index - 1).Top, False, False)

            End With
        End Get
        <Obsolete()> Set(ByVal Value As Single)
            VB6Errors.ReadOnlyProperty(Nothing)
        End Set
    End Property
    '-------------------------------------------------------------------

    '-------------------------------------------------------------------
    'Width of the tab
    '-------------------------------------------------------------------
    Public Property Width() As Single
        Get
            With Collection.ParentControl
                'External width - internal width = border width
                Return VB6Utils.FromPixelX(Collection.ParentControl, .GetTabRect(Index - 1).Width + .Padding.X * 2, False)
            End With
        End Get
        <Obsolete()> Set(ByVal Value As Single)
            VB6Errors.ReadOnlyProperty(Nothing)
        End Set
    End Property
    '-------------------------------------------------------------------

#End Region

#Region " Variant Conversion "
    '-------------------------------------------------------------------
    'Converts the control to a Variant
    '-------------------------------------------------------------------
    Public Shared Widening Operator CType(ByVal obj As VB6Tab) As VB6Variant

        Return VB6Variant.ConvertFromType(obj)
    End Operator
    '-------------------------------------------------------------------

    'Converts the control from a Variant
    '-------------------------------------------------------------------
    Public Shared Widening Operator CType(ByVal var As VB6Variant) As VB6Tab

        Return VB6Variant.ConvertToType(Of VB6Tab)(var)
    End Operator
#End Region

End Class
