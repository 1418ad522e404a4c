' Holds the settings of one status bar panel and reports changes through INotifyPropertyChanged.
' Each field-backed setter first compares the new value with the stored one; only on a difference
' does it store the value and call OnPropertyChanged with the property's name. Assigning the same
' value therefore raises nothing. Area, Name and ToolTipText change without raising the event. The
' DefaultValue attributes match the field initial values, so the designer can skip values left
' unchanged.
Imports System.ComponentModel
Imports VBLibrary

<VB6Object("suStatusBar.Panel")>
Public Class SUStatusBarPanel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Declared with the interface's signature so it implements
    ''' INotifyPropertyChanged.PropertyChanged directly; handlers receive the panel and the changed
    ''' property's name.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) _
            Implements INotifyPropertyChanged.PropertyChanged

    Private m_area As System.Drawing.Rectangle
    ''' <summary>
    ''' Starts at 0, which is SUStatusBarPanelAlignment.Left, matching the DefaultValue on
    ''' Alignment.
    ''' </summary>
    Private m_alignment As SUStatusBarPanelAlignment
    Private m_autoSize As Boolean
    Private m_enabled As Boolean = True
    Private m_hasBorder As Boolean = True
    Private m_picture As System.Drawing.Image
    Private m_rightOriented As Boolean
    Private m_text As String = ""
    Private m_visible As Boolean = True
    Private m_width As Integer

    ''' <summary>
    ''' Hidden from the property grid, designer serialization and IntelliSense; its setter stores
    ''' the rectangle without comparing it or raising PropertyChanged.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Area As System.Drawing.Rectangle
        Get
            Return m_area
        End Get
        Set(value As System.Drawing.Rectangle)
            m_area = value
        End Set
    End Property

    <DefaultValue(SUStatusBarPanelAlignment.Left)>
    Public Property Alignment() As SUStatusBarPanelAlignment
        Get
            Return Me.m_alignment
        End Get
        Set(ByVal Value As SUStatusBarPanelAlignment)
            If Me.m_alignment <> Value Then
                Me.m_alignment = Value
                Me.OnPropertyChanged("Alignment")
            End If
        End Set
    End Property

    <DefaultValue(False)>
    Public Property AutoSize() As Boolean
        Get
            Return Me.m_autoSize
        End Get
        Set(ByVal Value As Boolean)
            If Me.m_autoSize <> Value Then
                Me.m_autoSize = Value
                Me.OnPropertyChanged("AutoSize")
            End If
        End Set
    End Property

    <DefaultValue(True)>
    Public Property Enabled() As Boolean
        Get
            Return Me.m_enabled
        End Get
        Set(ByVal Value As Boolean)
            If Me.m_enabled <> Value Then
                Me.m_enabled = Value
                Me.OnPropertyChanged("Enabled")
            End If
        End Set
    End Property

    <DefaultValue(True)>
    Public Property HasBorder As Boolean
        Get
            Return Me.m_hasBorder
        End Get
        Set(ByVal Value As Boolean)
            If Me.m_hasBorder <> Value Then
                Me.m_hasBorder = Value
                Me.OnPropertyChanged("HasBorder")
            End If
        End Set
    End Property

    Public Property Name As String

    ''' <summary>
    ''' CObj(Nothing) gives the attribute a null default, so no picture counts as the default.
    ''' </summary>
    <DefaultValue(CObj(Nothing))>
    Public Property Picture() As System.Drawing.Image
        Get
            Return Me.m_picture
        End Get
        Set(ByVal Value As System.Drawing.Image)
            ' This is a reference comparison. A different Image object with the same pixels still
            ' raises the event, while the same object assigned again does not.
            If (Me.m_picture IsNot Value) Then
                Me.m_picture = Value
                Me.OnPropertyChanged("Picture")
            End If
        End Set
    End Property

    <DefaultValue(False)>
    Public Property RightOriented As Boolean
        Get
            Return Me.m_rightOriented
        End Get
        Set(ByVal Value As Boolean)
            If Me.m_rightOriented <> Value Then
                Me.m_rightOriented = Value
                Me.OnPropertyChanged("RightOriented")
            End If
        End Set
    End Property

    <DefaultValue("")>
    Public Property Text() As String
        Get
            Return Me.m_text
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing as equal to "". Setting Nothing while Text is ""
            ' therefore raises nothing and keeps m_text as "". Setting Nothing while Text is "abc"
            ' stores Nothing.
            If Me.m_text <> Value Then
                Me.m_text = Value
                Me.OnPropertyChanged("Text")
            End If
        End Set
    End Property

    <DefaultValue("")>
    Public Property ToolTipText As String = ""

    <DefaultValue(True)>
    Public Property Visible() As Boolean
        Get
            Return Me.m_visible
        End Get
        Set(ByVal Value As Boolean)
            If Me.m_visible <> Value Then
                Me.m_visible = Value
                Me.OnPropertyChanged("Visible")
            End If
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return Me.m_width
        End Get
        Set(ByVal Value As Integer)
            If Me.m_width <> Value Then
                Me.m_width = Value
                Me.OnPropertyChanged("Width")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Protected, so a derived class can report its own properties through the same event. Each
    ''' caller passes its property name as a string literal, so renaming a property means updating
    ''' that literal too.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
