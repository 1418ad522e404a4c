' Holds the title colours, the expand flag and the item collection for one bar, and mirrors them
' onto a rendering panel once one is attached. Settings written before a panel exists stay in the
' fields. Assigning Panel copies the expand flag and the four colours across at once, and every
' later write is forwarded immediately. Item clicks raised by the item collection are passed
' straight on as this bar's ItemClick event.
Imports VBLibrary

<VB6ObjectAttribute("suExpBar.clsExplorerBar")> _
Public Class SoldeMexBar
    ''' <summary>
    ''' Each initializer matches the DefaultValue attribute on its property, so the designer only
    ''' serializes values that were changed; keep the two in step when editing either.
    ''' </summary>
    Private m_canExpand As Boolean = True
    Private m_panel As SoldeMexPanel
    Private m_titleBackColorDark As Color = System.Drawing.Color.LightSteelBlue
    Private m_titleBackColorLight As Color = System.Drawing.Color.White
    Private m_titleForeColor As Color = System.Drawing.Color.SteelBlue
    Private m_titleForeColorOver As Color = System.Drawing.Color.DodgerBlue
    Private WithEvents m_items As New SoldeMexItems
    Public Event ItemClick(ByRef parExplorerBarItem As SoldeMexItem)
    Public Property Title As String
    Public Property Key As String
    <ComponentModel.DefaultValue(SoldeMexState.Collapsed)> _
    Public Property State As SoldeMexState
    Friend Property Panel As SoldeMexPanel
        Get
            Return m_panel
        End Get
        Set(value As SoldeMexPanel)
            ' Expects a non-null panel, since value is read before anything is stored. The current
            ' settings are pushed first so the panel starts with the bar's values, and Items.Panel
            ' is set last so the collection receives an already configured panel.
            value.CanExpand = CanExpand
            value.TitleBackColorDark = TitleBackColorDark
            value.TitleBackColorLight = TitleBackColorLight
            value.TitleForeColor = TitleForeColor
            value.TitleForeColorOver = TitleForeColorOver
            m_panel = value
            Items.Panel = value
        End Set
    End Property
    Public ReadOnly Property Items As SoldeMexItems
        Get
            Return m_items
        End Get
    End Property
    <ComponentModel.DefaultValue(True)> _
    Public Property CanExpand As Boolean
        Get
            Return m_canExpand
        End Get
        Set(value As Boolean)
            m_canExpand = value
            ' Before a panel is attached only the field changes, and the value reaches the panel
            ' when Panel is assigned; the colour setters below follow the same rule.
            If Not Panel Is Nothing Then
                Panel.CanExpand = value
            End If
        End Set
    End Property
    <ComponentModel.DefaultValue(GetType(Color), "LightSteelBlue")> _
    Public Property TitleBackColorDark As Color
        Get
            Return m_titleBackColorDark
        End Get
        Set(value As Color)
            m_titleBackColorDark = value
            If Not Panel Is Nothing Then Panel.TitleBackColorDark = value
        End Set
    End Property
    <ComponentModel.DefaultValue(GetType(Color), "White")> _
    Public Property TitleBackColorLight As Color
        Get
            Return m_titleBackColorLight
        End Get
        Set(value As Color)
            m_titleBackColorLight = value
            If Not Panel Is Nothing Then Panel.TitleBackColorLight = value
        End Set
    End Property
    <ComponentModel.DefaultValue(GetType(Color), "SteelBlue")> _
    Public Property TitleForeColor As Color
        Get
            Return m_titleForeColor
        End Get
        Set(value As Color)
            m_titleForeColor = value
            If Not Panel Is Nothing Then Panel.TitleForeColor = value
        End Set
    End Property
    <ComponentModel.DefaultValue(GetType(Color), "DodgerBlue")> _
    Public Property TitleForeColorOver As Color
        Get
            Return m_titleForeColorOver
        End Get
        Set(value As Color)
            m_titleForeColorOver = value
            If Not Panel Is Nothing Then Panel.TitleForeColorOver = value
        End Set
    End Property
    ''' <summary>
    ''' These properties are hidden from the designer, the property grid and IntelliSense, and any
    ''' use gives an Obsolete warning; nothing in this class reads them.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden),
     ComponentModel.Browsable(False),
     ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never),
     Obsolete()> _
    Public Property ToolTipText As String
    Public Property Tag As String
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden),
     ComponentModel.Browsable(False),
     ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never),
     Obsolete()> _
    Public Property IsSpecial As Boolean
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden),
     ComponentModel.Browsable(False),
     ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never),
     Obsolete()> _
    Public Property IconIndex As Integer
    ''' <summary>
    ''' The item is passed on by reference, so if a handler of this bar's ItemClick assigns a
    ''' different item to its parameter, the collection that raised the event sees that item once
    ''' RaiseEvent returns.
    ''' </summary>
    Private Sub glfItems_ItemClick(ByRef parExplorerBarItem As SoldeMexItem) Handles m_items.ItemClick
        RaiseEvent ItemClick(parExplorerBarItem)
    End Sub
End Class
