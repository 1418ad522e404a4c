' Holds one entry's display settings: text, colour, icon index, type, bold flag and an optional
' hosted control. Each of those setters stores a value only when it differs from the current one
' and then raises a matching Friend event carrying the item and the new value. Only code in the
' same assembly can handle these events, and they fire only on real changes.
Imports VBLibrary

<VB6ObjectAttribute("suExpBar.clsExplorerBarItem")> _
Public Class SoldeMexItem
    ''' <summary>
    ''' The initial values match the DefaultValue attributes on the properties, so the designer
    ''' treats a new item as unchanged and serializes only what was edited.
    ''' </summary>
    Private m_bold As Boolean = False
    Private m_control As Control
    Private m_iconIndex As Integer = -1
    Private m_itemType As SoldeMexItemType = SoldeMexItemType.Link
    Private m_text As String = String.Empty
    Private m_textColor As Color = System.Drawing.SystemColors.ControlText
    Friend Event TextChanged(sender As SoldeMexItem, parText As String)
    Friend Event TextColorChanged(sender As SoldeMexItem, parTextColor As Color)
    Friend Event IconIndexChanged(sender As SoldeMexItem, parIconIndex As Integer)
    Friend Event ItemTypeChanged(sender As SoldeMexItem, parItemType As SoldeMexItemType)
    Friend Event BoldChanged(sender As SoldeMexItem, parBold As Boolean)
    Friend Event ControlChanged(sender As SoldeMexItem, parControl As Control)
    Public Property Text As String
        Get
            Return m_text
        End Get
        Set(value As String)
            ' The comparison is case-sensitive. Changing "save" to "Save" counts as a change: the
            ' new casing is stored and the event is raised.
            If String.Compare(m_text, value, False) <> 0 Then
                ' String.Compare orders Nothing before every string, so replacing the initial
                ' empty string with Nothing counts as a change and raises TextChanged with
                ' Nothing.
                m_text = value
                RaiseEvent TextChanged(Me, value)
            End If
        End Set
    End Property
    <ComponentModel.DefaultValue(GetType(Color), "ControlText")> _
    Public Property TextColor As Color
        Get
            Return m_textColor
        End Get
        Set(value As Color)
            ' Color.Equals compares the colour's name and known-colour identity as well as its
            ' ARGB value, so replacing SystemColors.ControlText with Color.FromArgb of the same
            ' components still counts as a change and raises TextColorChanged.
            If Not m_textColor.Equals(value) Then
                m_textColor = value
                RaiseEvent TextColorChanged(Me, value)
            End If
        End Set
    End Property
    <ComponentModel.DefaultValue(-1)> _
    Public Property IconIndex As Integer
        Get
            Return m_iconIndex
        End Get
        Set(value As Integer)
            If Not m_iconIndex.Equals(value) Then
                m_iconIndex = value
                RaiseEvent IconIndexChanged(Me, value)
            End If
        End Set
    End Property
    <ComponentModel.DefaultValue(SoldeMexItemType.Link)> _
    Public Property ItemType As SoldeMexItemType
        Get
            Return m_itemType
        End Get
        Set(value As SoldeMexItemType)
            If Not m_itemType.Equals(value) Then
                m_itemType = value
                RaiseEvent ItemTypeChanged(Me, value)
            End If
        End Set
    End Property
    <ComponentModel.DefaultValue(False)> _
    Public Property Bold As Boolean
        Get
            Return m_bold
        End Get
        Set(value As Boolean)
            If Not m_bold.Equals(value) Then
                m_bold = value
                RaiseEvent BoldChanged(Me, value)
            End If
        End Set
    End Property
    Public Property Control As Control
        Get
            Return m_control
        End Get
        Set(value As Control)
            ' The branches avoid calling Equals on Nothing. Worked cases: Nothing to Nothing
            ' raises no event; Nothing to a control, or a control to Nothing, raises
            ' ControlChanged, the second with Nothing; two controls are compared with
            ' m_control.Equals.
            Dim Changes As Boolean
            If value Is Nothing And m_control Is Nothing Then
                Changes = False
            ElseIf value Is Nothing And Not m_control Is Nothing Then
                Changes = True
            ElseIf Not value Is Nothing And m_control Is Nothing Then
                Changes = True
            Else
                Changes = Not m_control.Equals(value)
            End If
            If Changes Then
                m_control = value
                RaiseEvent ControlChanged(Me, value)
            End If
        End Set
    End Property
    Public Property Key As String
    Public Property Tag As String
    ''' <summary>
    ''' Like the bar's hidden properties, these two are kept out of the designer, the property grid
    ''' and IntelliSense, and give an Obsolete warning where used; nothing in this class reads them.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden),
     ComponentModel.Browsable(False),
     ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never),
     Obsolete()> _
    Public Property CanClick As Boolean
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden),
     ComponentModel.Browsable(False),
     ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never),
     Obsolete()> _
    Public Property SpacingAfter As Long
End Class
