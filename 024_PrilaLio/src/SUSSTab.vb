' Exposes a VB6-style tab control through ISUSSTab. It forwards the ISUControl members, the
' current tab, and each tab's visibility, enabled state and caption to the base. Its interface
' Text is always empty, and it appears in the toolbox with the TabControl icon.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports VBLibrary

<ToolboxBitmap(GetType(TabControl))>
<ToolboxItem(True)>
Public Class SUSSTab
    Inherits VB6SSTab
    Implements ISUSSTab

#Region "Métodos duplicados"

    Private Property ISUControl_Enabled As Boolean Implements ISUControl.Enabled
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Private Property ISUControl_Name As String Implements ISUControl.Name
        Get
            Return Me.Name
        End Get
        Set(value As String)
            Me.Name = value
        End Set
    End Property

    Private Property ISUControl_Tag As String Implements ISUControl.Tag
        Get
            ' CStr converts non-string tags, so 8 reads as "8".
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Interface callers always read an empty string, whatever the control's own Text
            ' holds.
            Return String.Empty
        End Get
        Set(value As String)
            ' Only the local parameter is overwritten, so the assigned text reaches neither the
            ' base nor later reads.
            value = String.Empty
        End Set
    End Property

    Private Property ISUControl_Visible As Boolean Implements ISUControl.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

#End Region
#Region "Métodos e Propriedades Duplicados"

    Private Property ISUSSTab_Tab As Short Implements ISUSSTab.Tab
        Get
            ' The selected tab is a Short index passed through unchanged.
            Return MyBase.Tab
        End Get
        Set(value As Short)
            MyBase.Tab = value
        End Set
    End Property

    Private Property ISUSSTab_TabVisible(index As Short) As Boolean Implements ISUSSTab.TabVisible
        Get
            ' Each per-tab property takes a Short tab index and hands it to the indexed base
            ' member; this layer adds no range check.
            Return MyBase.TabVisible(index)
        End Get
        Set(value As Boolean)
            MyBase.TabVisible(index) = value
        End Set
    End Property

    Private Property ISUSSTab_TabEnabled(index As Short) As Boolean Implements ISUSSTab.TabEnabled
        Get
            Return MyBase.TabEnabled(index)
        End Get
        Set(value As Boolean)
            MyBase.TabEnabled(index) = value
        End Set
    End Property

    Private Property ISUSSTab_TabCaption(index As Short) As String Implements ISUSSTab.TabCaption
        Get
            Return MyBase.TabCaption(index)
        End Get
        Set(value As String)
            MyBase.TabCaption(index) = value
        End Set
    End Property

#End Region

End Class
