' Draws a user control whose whole surface is a diagonal gradient between two colours and that
' owns a SoldeMexBars collection. The constructor gives that collection a reference back to this
' control. The collection's ItemClick is relayed unchanged as this control's ItemClick, so callers
' only need to subscribe here. Changing either colour repaints the control at once through
' Refresh.
Imports System.Windows.Forms
Imports VBLibrary

<VB6Object("suExpBar.ocxExplorerBar")>
<System.Drawing.ToolboxBitmap(GetType(TreeView))>
<System.ComponentModel.ToolboxItem(True)>
Public Class SoldeMex
    Inherits SUUserControl

    ''' <summary>
    ''' WithEvents lets glfbars_ItemClick handle this collection's ItemClick; the collection is
    ''' created with the control and never replaced, since Bars is read-only.
    ''' </summary>
    Private WithEvents m_bars As New SoldeMexBars
    Private m_backColorStart As Color = SystemColors.Control
    Private m_backColorEnd As Color = SystemColors.Control

    Public Sub New()
        InitializeComponents()
        ' Runs after InitializeComponents and gives the collection a reference back to this
        ' control.
        m_bars.ExplorerBar = Me
    End Sub

    Public Event ItemClick(ByRef itm As SoldeMexItem)

    ''' <summary>
    ''' Both gradient ends default to the system Control colour, so an unset control looks flat;
    ''' DefaultValue keeps the designer from serializing that default.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Color), "Control")>
    Public Property BackColorStart As Color
        Get
            Return m_backColorStart
        End Get
        Set(value As Color)
            m_backColorStart = value
            Me.Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Color), "Control")>
    Public Property BackColorEnd As Color
        Get
            Return m_backColorEnd
        End Get
        Set(value As Color)
            m_backColorEnd = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Content serialization makes the designer write out the bars inside the collection rather
    ''' than replace the collection object.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    <System.ComponentModel.ParenthesizePropertyName(True)>
    Public ReadOnly Property Bars As SoldeMexBars
        Get
            Return m_bars
        End Get
    End Property

    Public Property ImageList As VB6ImageList

    Public WriteOnly Property Redraw As Boolean
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' These four properties only hold a value: they are hidden from the property grid,
    ''' IntelliSense and designer serialization, and nothing in this class reads them.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete>
    Public Property ShowFocusRect As Boolean

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete>
    Public Property Style As SoldeMexStyle

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete>
    Public Property UseExplorerStyle As Boolean

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete>
    Public Property UseExplorerTransitionStyle As Boolean

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' A gradient brush cannot be built over an empty rectangle, so a collapsed control skips
        ' the fill.
        If Me.Size.Width = 0 OrElse Me.Size.Height = 0 Then Exit Sub

        Dim rect As New Rectangle(Point.Empty, Me.Size)
        ' BackwardDiagonal blends from the top-right corner in BackColorStart to the bottom-left
        ' corner in BackColorEnd.
        Using br As New Drawing2D.LinearGradientBrush(rect, Me.BackColorStart, Me.BackColorEnd, Drawing2D.LinearGradientMode.BackwardDiagonal)
            e.Graphics.FillRectangle(br, rect)
        End Using
    End Sub

    Private Sub glfbars_ItemClick(ByRef parExplorerBarItem As SoldeMexItem) Handles m_bars.ItemClick
        RaiseEvent ItemClick(parExplorerBarItem)
    End Sub
End Class
