' Part of the SUGrid user control that holds layout selection, the current cell's screen
' rectangle, alias properties and the grid's public events. The four CellRect properties share one
' path: when the current cell is visible and the parent is a VB6Form, they take a position or size
' in the grid's own scale and convert it to the form's ScaleMode. Positions add the offsets of
' picGrid and fraContainer to the cell's place inside the drawing surface. The obsolete alias
' properties read and write their replacements, so both names share one stored value. BackColor
' keeps the control, the container frame and the picture box in the same color.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.Events
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

Partial Public Class SUGrid
	Inherits SUUserControl
	''' <summary>
	''' Resolves the layout lazily. When none is cached and layouts exist, an index below 1 or above
	''' Count is reset to 1 (e.g. index 0 with three layouts picks layout 1). m_refreshOrder is
	''' raised so ordering is rebuilt for the newly chosen layout. With no layouts it returns
	''' Nothing.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Private ReadOnly Property ActiveLayout() As SUGridLayout
		Get
			If m_activeLayout Is Nothing AndAlso m_layouts.Count > 0 Then
				If m_layoutIndex < 1 OrElse m_layoutIndex > m_layouts.Count Then
					m_layoutIndex = 1
				End If
				m_refreshOrder = True
				m_activeLayout = m_layouts(m_layoutIndex)
			End If
            Return m_activeLayout
		End Get
	End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ActiveControl() As [Object]
        Get
            ' Returned as Object and resolved through ControlsUtil.RealActiveControl for this
            ' control, not through the inherited container property.
            ActiveControl = ControlsUtil.RealActiveControl(Me)
        End Get
    End Property
    ''' <summary>
    ''' Alias of HeaderAlign. It is hidden from the designer and from serialization, so only
    ''' HeaderAlign is persisted.
    ''' </summary>
    <Browsable(False), Obsolete("Utilizar [HeaderAlign]"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), VB6Translate("HeaderAlign")> _
        Public Property AlinhaTitulo() As SUGridAlignment
        Get
            AlinhaTitulo = HeaderAlign
        End Get
        Set(value As SUGridAlignment)
            HeaderAlign = value
        End Set
    End Property
    ''' <summary>
    ''' DefaultValue only affects designer serialization and reset. It does not initialize the
    ''' auto-property.
    ''' </summary>
    <DefaultValue(True)> _
    Public Property AllowTabs() As Boolean Implements ISUGrid.AllowTabs
    ''' <summary>
    ''' Alias of ExitMode, hidden from the designer so only ExitMode is persisted.
    ''' </summary>
    <Browsable(False), Obsolete("Utilizar [ExitMode]"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), VB6Translate("ExitMode")> _
        Public Property AoSair() As SUGridSelectionExitMode
        Get
            AoSair = ExitMode
        End Get
        Set(value As SUGridSelectionExitMode)
            ExitMode = value
        End Set
    End Property
    <DefaultValue(GetType(System.Drawing.Color), "Control")> _
    Public Overloads Property BackColor() As Color
		Get
			Return MyBase.BackColor
		End Get
        Set(value As Color)
            MyBase.BackColor = value
            ' The DirectCast makes the call go through Control.BackColor, bypassing any same-named
            ' member that SUFrameNoBorder might declare.
            DirectCast(fraContainer, Control).BackColor = value
            picGrid.BackColor = value

            ' Repaints so the new color shows right away.
            Call zzzRefresh()
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property BottomRow() As Integer
    ''' <summary>
    ''' Returns m_lineHeight in the parent form's units. It falls through to 0 when the current cell
    ''' is hidden or the parent is not a VB6Form. When the form uses twips, the value is returned
    ''' without conversion.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CellRectHeight() As Single
        Get
            If CurCellVisible Then
                Dim frm As VB6Form

                frm = TryCast(MyBase.Parent, VB6Form)
                If frm IsNot Nothing Then
                    Dim scaleMode As VBRUN.ScaleModeConstants

                    scaleMode = frm.ScaleMode
                    ' A form ScaleMode of 0 is treated as twips, so no conversion happens.
                    If scaleMode = 0 Then scaleMode = VBRUN.ScaleModeConstants.vbTwips

                    If scaleMode = VBRUN.ScaleModeConstants.vbTwips Then
                        Return m_lineHeight
                    Else
                        Return Me.ScaleY(m_lineHeight, Me.ScaleMode, scaleMode)
                    End If
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Left is the column's Left plus picGrid.Left plus fraContainer.Left. For example, 300 + 60 +
    ''' 15 gives 375 in the grid's scale, which is converted only when the form is not in twips. The
    ''' result is 0 when the cell is hidden or the parent is not a VB6Form.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CellRectLeft() As Single
        Get
            If CurCellVisible Then
                Dim frm As VB6Form

                frm = TryCast(MyBase.Parent, VB6Form)
                If frm IsNot Nothing Then
                    Dim scaleMode As VBRUN.ScaleModeConstants

                    scaleMode = frm.ScaleMode
                    If scaleMode = 0 Then scaleMode = VBRUN.ScaleModeConstants.vbTwips

                    Dim l As Single = (Me.Column(CShort(Me.ColumnIndex)).Left + Me.picGrid.Left + Me.fraContainer.Left)
                    If scaleMode = VBRUN.ScaleModeConstants.vbTwips Then
                        Return l
                    Else
                        Return Me.ScaleX(l, Me.ScaleMode, scaleMode)
                    End If
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Top looks up m_rowTop by the row's visible position from zzzVisibleRowIndex, not by RowIndex
    ''' itself, then adds the picGrid and fraContainer offsets.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CellRectTop() As Single
        Get
            If CurCellVisible Then
                Dim frm As VB6Form

                frm = TryCast(MyBase.Parent, VB6Form)
                If frm IsNot Nothing Then
                    Dim scaleMode As VBRUN.ScaleModeConstants

                    scaleMode = frm.ScaleMode
                    If scaleMode = 0 Then scaleMode = VBRUN.ScaleModeConstants.vbTwips

                    Dim t As Single = (Me.m_rowTop(Me.zzzVisibleRowIndex(Me.RowIndex)) + Me.picGrid.Top + Me.fraContainer.Top)
                    If scaleMode = VBRUN.ScaleModeConstants.vbTwips Then
                        Return t
                    Else
                        Return Me.ScaleY(t, Me.ScaleMode, scaleMode)
                    End If
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Width is the current column's VirtualWidth, converted to the form's scale unless that scale
    ''' is twips. The result is 0 when the cell is hidden.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CellRectWidth() As Single
        Get
            If CurCellVisible Then
                Dim frm As VB6Form

                frm = TryCast(MyBase.Parent, VB6Form)
                If frm IsNot Nothing Then
                    Dim scaleMode As VBRUN.ScaleModeConstants

                    scaleMode = frm.ScaleMode
                    If scaleMode = 0 Then scaleMode = VBRUN.ScaleModeConstants.vbTwips

                    If scaleMode = VBRUN.ScaleModeConstants.vbTwips Then
                        Return Me.Column(CShort(Me.ColumnIndex)).VirtualWidth
                    Else
                        Return Me.ScaleX(Me.Column(CShort(Me.ColumnIndex)).VirtualWidth, Me.ScaleMode, scaleMode)
                    End If
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Alias of Sorted.
    ''' </summary>
    <Browsable(False), Obsolete("Utilizar [Sorted]"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), VB6Translate("Sorted")> _
        Public Property Classificavel() As Boolean
        Get
            Return Sorted
        End Get
        Set(value As Boolean)
            Sorted = value
        End Set
    End Property
    ''' <summary>
    ''' Private accessor over m_column, the stored current column.
    ''' </summary>
    Private Property Col() As Short
        Get
            Return m_column
        End Get
        Set(value As Short)
            m_column = value
        End Set
    End Property
    ''' <summary>
    ''' Being Default, grid(i) reads or writes ColumnAlign(i) through this alias.
    ''' </summary>
    <Obsolete("Utilizar [ColumnAlign]"), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), VB6Translate("ColumnAlign")> _
        Default Public Property ColAlinConteudo(ByVal Index As Short) As SUGridAlignment
        Get
            Return ColumnAlign(Index)
        End Get
        Set(value As SUGridAlignment)
            ColumnAlign(Index) = value
        End Set
    End Property
    ''' <summary>
    ''' Forwards to ColumnHeaderAlign for the given column index.
    ''' </summary>
    Public Property ColAlinTitulo(ByVal Index As Short) As SUGridAlignment
        Get
            Return Me.ColumnHeaderAlign(Index)
        End Get
        Set(value As SUGridAlignment)
            Me.ColumnHeaderAlign(Index) = value
        End Set
    End Property
    Public Event FetchAttributesExt As FetchAttributesExtEventHandler
    Public Event FetchAttributes As FetchAttributesEventHandler
    Public Event FetchPicture As FetchPictureEventHandler
    Public Event FetchToolTip As FetchToolTipEventHandler Implements ISUGrid.FetchToolTip
    Public Event FetchUnBound As FetchUnBoundEventHandler Implements ISUGrid.FetchUnBound
    Public Event ItemMenuClick As VB6ShortEventHandler
    ''' <summary>
    ''' Shadows replaces the inherited key events with VB6-style signatures for callers typed as
    ''' SUGrid. KeyDown also serves as ISUGrid.KeyDown.
    ''' </summary>
    Public Shadows Event KeyDown As VB6KeyEventHandler Implements ISUGrid.KeyDown
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler
    Public Event LayoutFinished As VB6EventHandler
    Public Event Leaving As LeavingEventHandler
    Public Event PageEvent As VB6EventHandler Implements ISUGrid.PageEvent
    Public Event RowChange As VB6EventHandler Implements ISUGrid.RowChange
    Public Event RowDelete As RowEventHandler Implements ISUGrid.RowDelete
    Public Event RowInfo As RowEventHandler Implements ISUGrid.RowInfo
    Public Event RowInsert As RowEventHandler Implements ISUGrid.RowInsert
    Public Event TopRowChange As VB6EventHandler
    ''' <summary>
    ''' Their Left and Top offsets feed CellRectLeft and CellRectTop, and BackColor copies the
    ''' control's color to both.
    ''' </summary>
    Private WithEvents fraContainer As SUFrameNoBorder
    Private WithEvents picGrid As SUPictureBox
End Class
