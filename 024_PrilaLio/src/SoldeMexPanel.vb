' A collapsible panel control with a gradient title bar above a container of child controls.
' Clicking the title, its label or the arrow image toggles Status between Expanded and Collapsed,
' and each change of Status refreshes the arrow image and recomputes the control's height from the
' children in pnlControls. A hover flag, set by the shared mouse handlers, decides which title
' colour and which of four arrow images are shown. Adding or removing children does not resize the
' panel until Status is set again.
Imports VBLibrary
Imports System.Drawing.Drawing2D

Friend Class SoldeMexPanel
    Inherits UserControl

    ''' <summary>
    ''' Extra pixels added below the children, and only in the expanded height.
    ''' </summary>
    Const CNT_ESPACO_INFERIOR As Integer = 5
    Dim m_canExpand As Boolean = True
    ''' <summary>
    ''' True while the mouse is over the title area, but only set or cleared while CanExpand is
    ''' True; the colour setters and the arrow image both read it.
    ''' </summary>
    Dim m_hasFocus As Boolean
    Dim m_status As SoldeMexState = SoldeMexState.Expanded
    Dim m_titleBackColorDark As Color = Color.LightSteelBlue
    Dim m_titleBackColorLight As Color = Color.White
    Dim m_titleForeColor As Color = Color.SteelBlue
    Dim m_titleForeColorOver As Color = Color.DodgerBlue

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Title As String
        Get
            Title = lblTitle.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property

    Public Property TitleBackColorLight As Color
        Get
            Return m_titleBackColorLight
        End Get

        Set(ByVal value As Color)
            m_titleBackColorLight = value
            ' Refresh repaints the title, so the next Paint uses the new gradient colour.
            Refresh()
        End Set
    End Property

    Public Property TitleBackColorDark As Color
        Get
            Return m_titleBackColorDark
        End Get

        Set(ByVal value As Color)
            m_titleBackColorDark = value
            Refresh()
        End Set
    End Property

    Public Property ImageList As VB6ImageList

    Public Property Status As SoldeMexState
        Get
            Return m_status
        End Get
        Set(ByVal Value As SoldeMexState)
            ' The stored value is assigned first because both helpers read Status; setting the
            ' same value again still recomputes the height.
            m_status = Value
            zzzAtualizaImagemExpandir()
            zzzUpdateHeight()
        End Set
    End Property

    Default Public ReadOnly Property Controle(ByVal parNome As String) As Control
        Get
            Dim lstFind As Control()

            ' False limits the search to direct children of pnlControls; with no match the array
            ' is empty and FirstOrDefault gives Nothing.
            lstFind = pnlControls.Controls.Find(parNome, False)

            Return (lstFind.FirstOrDefault)
        End Get
    End Property


    Public Property TitleForeColor As Color
        Get
            Return m_titleForeColor
        End Get
        Set(ByVal value As Color)
            m_titleForeColor = value

            ' While the mouse is over the title the hover colour is showing, so the new colour is
            ' only stored and appears at the next MouseLeave.
            If Not m_hasFocus Then
                lblTitle.ForeColor = value
                Refresh()
            End If
        End Set
    End Property

    Public Property TitleForeColorOver As Color
        Get
            Return m_titleForeColorOver
        End Get

        Set(ByVal value As Color)
            m_titleForeColorOver = value

            If m_hasFocus Then
                lblTitle.ForeColor = value
                Refresh()
            End If
        End Set
    End Property

    Public Property CanExpand As Boolean
        Get
            Return (m_canExpand)
        End Get

        Set(ByVal value As Boolean)
            m_canExpand = value

            ' Hiding the arrow is only part of the effect, since the hover and click handlers also
            ' check CanExpand and ignore the mouse when it is False.
            pbExpand.Visible = value

            Refresh()
        End Set
    End Property

    Public Sub AddControl(ByVal parControl As Control)
        pnlControls.Controls.Add(parControl)
        ' BringToFront moves the new control to the front of the z-order.
        parControl.BringToFront()
    End Sub

    Public Function Item(ByVal parNome As String) As Control
        ' The string indexer returns Nothing when no child has that name.
        Return pnlControls.Controls(parNome)
    End Function

    Public Sub RemoveControl(ByVal parNome As String)
        ' RemoveByKey does nothing when no child has that name.
        pnlControls.Controls.RemoveByKey(parNome)
    End Sub

    Public Sub RemoveAllControls()
        pnlControls.Controls.Clear()
    End Sub

    Private Sub pnlTitulo_Paint(sender As Object, e As PaintEventArgs) Handles pnlTitle.Paint
        Dim rect As Rectangle
        Dim backColorStart As Color
        Dim backColorEnd As Color

        rect = New Rectangle(0, 0, pnlTitle.Width, pnlTitle.Height)

        ' BackwardDiagonal runs the gradient from the dark colour to the light colour across the
        ' opposite diagonal.
        Using brush As New LinearGradientBrush(rect, TitleBackColorDark, TitleBackColorLight, LinearGradientMode.BackwardDiagonal)
            e.Graphics.FillRectangle(brush, rect)
        End Using

        ' The corner pixels must match what lies behind the title. An SoldeMex parent
        ' supplies its gradient colours, any other parent its BackColor, and with no parent they
        ' fall back to white.
        If (Parent IsNot Nothing) Then
            If (TypeOf Parent Is SoldeMex) Then
                backColorStart = CType(Parent, SoldeMex).BackColorStart
                backColorEnd = CType(Parent, SoldeMex).BackColorEnd
            Else
                backColorStart = Parent.BackColor
                backColorEnd = backColorStart
            End If
        Else
            backColorStart = Color.White
            backColorEnd = backColorStart
        End If

        ' Three pixels in each top corner are painted with the colours behind the title to round
        ' its corners; for a width of 200 the right corner pixels are (199,0), (198,0) and
        ' (199,1).
        Using backBrush As New SolidBrush(backColorStart)
            zzzPrintRectangle(e.Graphics, backBrush, pnlTitle.Width - 1, 0, 1, 1)
            zzzPrintRectangle(e.Graphics, backBrush, pnlTitle.Width - 2, 0, 1, 1)
            zzzPrintRectangle(e.Graphics, backBrush, pnlTitle.Width - 1, 1, 1, 1)
        End Using

        Using backBrush As New SolidBrush(backColorEnd)
            zzzPrintRectangle(e.Graphics, backBrush, 0, 0, 1, 1)
            zzzPrintRectangle(e.Graphics, backBrush, 0, 1, 1, 1)
            zzzPrintRectangle(e.Graphics, backBrush, 1, 0, 1, 1)
        End Using
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' Setting Status at load time picks the arrow image and sizes the panel once the designer
        ' has added its children.
        Status = SoldeMexState.Expanded
    End Sub

    Private Sub pnlTitulo_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pnlTitle.MouseEnter, lblTitle.MouseEnter, pbExpand.MouseEnter
        If CanExpand Then
            m_hasFocus = True
            lblTitle.ForeColor = TitleForeColorOver
            zzzAtualizaImagemExpandir()
            Cursor = Cursors.Hand
        End If
    End Sub

    Private Sub pnlTitulo_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pnlTitle.MouseLeave, lblTitle.MouseLeave, pbExpand.MouseLeave
        If CanExpand Then
            m_hasFocus = False
            lblTitle.ForeColor = TitleForeColor
            zzzAtualizaImagemExpandir()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub pnlTitulo_Click(sender As Object, e As EventArgs) Handles pnlTitle.Click, lblTitle.Click, pbExpand.Click
        If CanExpand Then
            ' Each click flips the state, and the Status setter then swaps the image and resizes.
            If (m_status = SoldeMexState.Expanded) Then
                Status = SoldeMexState.Collapsed
            Else
                Status = SoldeMexState.Expanded
            End If
        End If
    End Sub

    Private Sub zzzAtualizaImagemExpandir()
        ' The image depends on both the state and the hover flag, so it is refreshed whenever
        ' either of them changes.
        If (Status = SoldeMexState.Expanded) Then
            If m_hasFocus Then
                pbExpand.Image = My.Resources.ExpCimaFoco
            Else
                pbExpand.Image = My.Resources.ExpCima
            End If
        Else
            If m_hasFocus Then
                pbExpand.Image = My.Resources.ExpBaixoFoco
            Else
                pbExpand.Image = My.Resources.ExpBaixo
            End If
        End If
    End Sub

    Private Sub zzzPrintRectangle(ByVal parGraphics As Graphics,
                                  ByVal parBordaBrush As Brush,
                                  ByVal parX As Integer,
                                  ByVal parY As Integer,
                                  ByVal parWidth As Integer,
                                  ByVal parHeight As Integer)

        Dim rect As New Rectangle(parX, parY, parWidth, parHeight)
        parGraphics.FillRectangle(parBordaBrush, rect)

    End Sub

    Private Sub zzzUpdateHeight()
        Dim argNovaAltura As Integer

        If (Status = SoldeMexState.Collapsed) Then
            ' The collapsed height keeps only the title and the bottom padding.
            argNovaAltura = (pnlTitle.Height + Padding.Bottom)
        Else
            argNovaAltura = (pnlTitle.Height + Padding.Bottom)
            ' Child heights are added up without regard to their positions or margins, so the
            ' result fits only when the children are stacked vertically. For example, a 24-pixel
            ' title, a bottom padding of 3 and children of 20 and 30 pixels give 24 + 3 + 20 + 30
            ' + 5 = 82.
            For Each itControle In pnlControls.Controls
                With CType(itControle, Control)
                    argNovaAltura += .Height
                End With
            Next itControle
            argNovaAltura += CNT_ESPACO_INFERIOR
        End If

        Height = argNovaAltura
    End Sub
End Class
