' Shows a busy overlay centred on its host form: a message and an optional progress bar, with the
' surrounding controls disabled and closing of the form blocked until the overlay is hidden.
' Setting Informacao shows it and disables the controls once per showing. TipoControle,
' ValorMaximo and ValorIncremento configure the bar, and Incrementar advances it. Ocultar, or
' Fechar, then restores the controls, MinimizeBox, cursor and focus. Tag and
' _controlesDesabilitados carry that state between showing and hiding, and Application.DoEvents
' runs throughout so the overlay repaints while long work runs on the UI thread.
Imports System.Threading

Public Class ControleProgresso

#Region "Atributos"
    Private _percentualAtual As Short = 0
    ''' <summary>
    ''' Only controls that this class itself disabled, so Ocultar re-enables exactly those and
    ''' leaves controls that were already disabled untouched.
    ''' </summary>
    Private _controlesDesabilitados As New List(Of Control)
    ''' <summary>
    ''' Holds the host form's MinimizeBox value from before showing, so Ocultar can put it back.
    ''' </summary>
    Private _minimizeBox As Boolean = False
    Private _tipoControleProgresso As TipoControleProgresso = TipoControleProgresso.SemBarraProgresso
    Private _controleFoco As Control = Nothing
    ''' <summary>
    ''' Sentinel whose TabIndex of 999999 means no focus target has been chosen yet; Ocultar and
    ''' ControleFocoRecursivo compare TabIndex values against it.
    ''' </summary>
    Private _controleFocoPercorrer As New System.Windows.Forms.Control() With {.Name = "controleFocoPercorrer", .TabIndex = 999999}
#End Region

#Region "Propriedades"
    ''' <summary>
    ''' Informacao na tela quando as operacoes sao muito demoradas.
    ''' </summary>
    Public Property Informacao() As String
        Get
            Return Me.lblInformacao.Text
        End Get

        Set(ByVal value As String)
            ' Null or blank text is ignored completely, so the overlay is neither updated nor
            ' shown.
            If Not String.IsNullOrWhiteSpace(value) Then

                Me.lblInformacao.Text = value

                Cursor = Cursors.WaitCursor

                ' Controls are disabled only once per showing. Later text updates skip this block
                ' until Ocultar resets the flag kept in Tag.
                If Not True.Equals(Me.Tag) AndAlso Not Me.ParentForm Is Nothing Then

                    With Me.ParentForm
                        Me._minimizeBox = .MinimizeBox
                        .MinimizeBox = False
                        .Cursor = Cursors.WaitCursor
                        ' The handler cancels closing while the overlay is visible; Ocultar
                        ' removes it again, so each showing adds it only once.
                        AddHandler Me.ParentForm.FormClosing, AddressOf Me.frmFormClosing
                        Dim pai As System.Windows.Forms.Form = Me.ParentForm
                        Dim control As System.Windows.Forms.Control
                        ' On the first pass controlAnterior is the form itself, which is never in
                        ' its own Controls; on later passes it is the child form just climbed
                        ' from, so the form hosting the overlay stays enabled.
                        Dim controlAnterior As System.Windows.Forms.Form = pai
                        While Not pai Is Nothing
                            For Each control In pai.Controls
                                ' MdiClient is skipped so the MDI child windows stay usable, and
                                ' only enabled controls are recorded, so nothing is re-enabled
                                ' that was disabled beforehand.
                                If Not control Is Me AndAlso Not control Is controlAnterior AndAlso Not TypeOf control Is MdiClient AndAlso control.Enabled Then
                                    Me._controlesDesabilitados.Add(control)
                                    control.Enabled = False
                                End If
                            Next
                            ' The climb stops after disabling the MDI container's own controls,
                            ' such as its toolbars, without going above it.
                            If pai.IsMdiContainer Then
                                Exit While
                            Else
                                controlAnterior = pai
                                pai = pai.ParentForm
                            End If
                        End While

                        ' Keeps a 4-pixel margin on each side, e.g. client height 200 and overlay
                        ' height 250 gives height 192.
                        If Me.Height > Me.ParentForm.ClientSize.Height - 8 Then
                            Me.Height = Me.ParentForm.ClientSize.Height - 8
                        End If
                        If Me.Width > Me.ParentForm.ClientSize.Width - 8 Then
                            Me.Width = Me.ParentForm.ClientSize.Width - 8
                        End If

                        ' The Double result is rounded into Top, e.g. client height 300 and
                        ' overlay height 100 give Top 100, so the overlay sits centred.
                        Me.Top = Me.ParentForm.ClientSize.Height / 2 - Me.Height / 2
                        Me.Left = Me.ParentForm.ClientSize.Width / 2 - Me.Width / 2
                        Me.BringToFront()

                        With Me.pbBarraProgresso
                            .ResumeLayout(True)
                            .Refresh()
                        End With

                        Me.Show()
                        Me.Tag = True
                    End With
                End If
                ' Pumps pending messages so the new text paints even when the caller blocks the UI
                ' thread straight after.
                Application.DoEvents()
            End If
        End Set
    End Property

    Public Property ValorMaximo() As Integer
        Get
            Return Me.pbBarraProgresso.Maximum
        End Get
        Set(ByVal value As Integer)
            ' Zero or negative values are ignored. A valid value switches to a continuous bar,
            ' which resets Value to 0, so set it before incrementing; choosing a Marquee type
            ' afterwards overwrites Maximum with 100.
            If value > 0 Then
                Me.pbBarraProgresso.Maximum = value
                Me.TipoControle = TipoControleProgresso.BarraProgressoContinua
            End If
        End Set
    End Property

    ''' <summary>
    ''' Applies a style and resets the bar and labels to match: bar styles start at "0 de Maximum"
    ''' and "0 %", while Marquee forces Step 1 and Maximum 100 and hides both labels.
    ''' </summary>
    Private WriteOnly Property Estilo() As ProgressBarStyle
        Set(ByVal value As ProgressBarStyle)
            Me.pbBarraProgresso.Style = value
            Select Case Me.pbBarraProgresso.Style
                Case ProgressBarStyle.Blocks, ProgressBarStyle.Continuous
                    'modo trabalho, tem maximo/minimo e step variavel
                    With Me.pbBarraProgresso
                        .Value = 0
                        .ResumeLayout(True)
                        .Refresh()
                    End With
                    With Me.lblValorAtualTotal
                        .Text = Me.pbBarraProgresso.Value.ToString + " de " + Me.pbBarraProgresso.Maximum.ToString
                        .Visible = True
                    End With
                    With Me.lblPercentual
                        .Text = "0 %"
                        .Visible = True
                    End With
                Case ProgressBarStyle.Marquee
                    'modo progresso infinito
                    With Me.pbBarraProgresso
                        .Step = 1
                        .Maximum = 100
                        .ResumeLayout(True)
                        .Refresh()
                    End With
                    With Me.lblValorAtualTotal
                        .Text = String.Empty
                        .Visible = False
                    End With
                    With Me.lblPercentual
                        .Text = String.Empty
                        .Visible = False
                    End With
            End Select
        End Set
    End Property

    Public Property ValorIncremento() As Short
        Get
            Return Me.pbBarraProgresso.Step
        End Get
        Set(ByVal value As Short)
            ' Values of 0 or below are ignored. Marquee resets Step to 1, so after Ocultar the
            ' increment returns to 1 and must be set again.
            If value > 0 Then
                Me.pbBarraProgresso.Step = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Progresso continuo, com %s, com blocos, etc
    ''' </summary>
    Public Property TipoControle() As TipoControleProgresso
        Get
            Return Me._tipoControleProgresso
        End Get
        Set(ByVal value As TipoControleProgresso)

            Const INDICELABELINFORMACAO As Byte = 0
            Const INDICEPANELBARRAPROGRESSO As Byte = 2
            Const INDICELABELVALORATUAL As Byte = 3

            ' Rows 0, 2 and 3 are resized per type, while row 1 keeps its designer height.
            ' SemBarraProgresso collapses the other three rows to zero.
            With Me.TableLayoutPanel1.RowStyles
                Select Case value
                    Case TipoControleProgresso.SemBarraProgresso
                        .Item(INDICELABELINFORMACAO).Height = 0
                        .Item(INDICEPANELBARRAPROGRESSO).Height = 0
                        .Item(INDICELABELVALORATUAL).Height = 0

                        Me.Estilo = ProgressBarStyle.Marquee

                    Case TipoControleProgresso.BarraProgressoIntermitente

                        .Item(INDICELABELINFORMACAO).Height = 15
                        .Item(INDICEPANELBARRAPROGRESSO).Height = 20
                        .Item(INDICELABELVALORATUAL).Height = 20

                        Me.Estilo = ProgressBarStyle.Marquee

                    Case TipoControleProgresso.BarraProgressoContinua

                        .Item(INDICELABELINFORMACAO).Height = 15
                        .Item(INDICEPANELBARRAPROGRESSO).Height = 20
                        .Item(INDICELABELVALORATUAL).Height = 20

                        Me.Estilo = ProgressBarStyle.Continuous

                    Case TipoControleProgresso.BarraProgressoBlocos

                        .Item(INDICELABELINFORMACAO).Height = 15
                        .Item(INDICEPANELBARRAPROGRESSO).Height = 20
                        .Item(INDICELABELVALORATUAL).Height = 20

                        Me.Estilo = ProgressBarStyle.Blocks

                End Select
            End With
            Application.DoEvents()

            Me._tipoControleProgresso = value

        End Set
    End Property

    ''' <summary>
    ''' When nothing is assigned, the getter stores and returns the sentinel, so Ocultar can tell by
    ''' TabIndex 999999 that it must search for a focus target.
    ''' </summary>
    Public Property ControleFoco() As Control
        Get
            If Me._controleFoco Is Nothing Then
                Me._controleFoco = Me._controleFocoPercorrer
            End If
            Return Me._controleFoco
        End Get
        Set(ByVal value As Control)
            Me._controleFoco = value
        End Set
    End Property

#End Region

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Hide()
        ' Starts hidden in Marquee style with Maximum 100 and Step 1, the same state Ocultar
        ' returns to.
        Me.TipoControle = TipoControleProgresso.SemBarraProgresso

    End Sub

    ''' <summary>
    ''' Faz o incremento na barra de progresso.
    ''' Controla qquando mudar o percentual, cada incremento por default contempla 1%
    ''' </summary>
    Public Sub Incrementar()
        ' In Marquee style the bar animates on its own, so only the message pump runs.
        If Me.pbBarraProgresso.Style <> ProgressBarStyle.Marquee Then
            'o incremento de 1 para o total
            Me.pbBarraProgresso.PerformStep()
            If Me.pbBarraProgresso.Maximum > 0 Then 'nao mostrar percentuais ateh se definir o maximo e o minimo
                Me.pbBarraProgresso.Refresh()
                Me.lblValorAtualTotal.Text = Me.pbBarraProgresso.Value.ToString + " de " + Me.pbBarraProgresso.Maximum.ToString

                ' The Double is rounded into a Short, e.g. value 2 of maximum 3 gives 66.67, which
                ' becomes 67.
                Me._percentualAtual = Me.pbBarraProgresso.Value / Me.pbBarraProgresso.Maximum * 100
                If Me._percentualAtual < 100 Then
                    Me.lblPercentual.Text = Me._percentualAtual.ToString + " %"
                ElseIf Me.pbBarraProgresso.Value >= Me.pbBarraProgresso.Maximum Then
                    'final, completou o maximo
                    Me.Refresh()
                    Me.pbBarraProgresso.PerformStep()
                    Me.lblPercentual.Text = "100 %"
                    Thread.Sleep(500)
                End If
            End If
        End If
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Oculta o Repaint
    ''' </summary>
    Public Sub Ocultar()
        Application.DoEvents()
        If Not Me.ParentForm Is Nothing Then
            If Not Me._controlesDesabilitados Is Nothing Then
                Dim pai As System.Windows.Forms.Form = Me.ParentForm
                While Not pai Is Nothing

                    ' Walks the same chain of forms that Informacao disabled, re-enabling at each
                    ' level the recorded controls whose Parent is that form.
                    For Each control As Control In Me._controlesDesabilitados
                        If control.Parent Is pai Then
                            control.Enabled = True
                        End If
                    Next

                    If pai Is Nothing OrElse pai.IsMdiContainer Then
                        Exit While
                    Else
                        pai = pai.ParentForm
                    End If
                End While

                Me._controlesDesabilitados.Clear()
            End If
            With Me.ParentForm
                .MinimizeBox = Me._minimizeBox
                .Cursor = Cursors.Default
            End With
            RemoveHandler Me.ParentForm.FormClosing, AddressOf Me.frmFormClosing
        End If
        ' Clearing the flag lets the next Informacao assignment disable the controls and show the
        ' overlay again.
        Me.Tag = False
        Cursor = Cursors.Default

        Me.TipoControle = TipoControleProgresso.SemBarraProgresso
        Me.Hide()

        Me.TipoControle = TipoControleProgresso.SemBarraProgresso

        If Not Me.ParentForm Is Nothing Then
            'posiciona no controle cadastrado
            If Me.ControleFoco.TabIndex = 999999 Then
                ControleFocoRecursivo(Me.ParentForm, False)
            Else
                Me._controleFocoPercorrer = Me.ControleFoco
            End If
            ' Focus is moved only when a real control was found or assigned, never to the
            ' sentinel.
            If Me._controleFocoPercorrer.TabIndex < 999999 Then
                Me._controleFocoPercorrer.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps the selectable, enabled, visible control with the lowest TabIndex. When a match is
    ''' found inside a nested container whose parent is the host form, the container itself is kept
    ''' instead. Containers that cannot be selected are searched recursively, and a TabIndex of 0
    ''' ends the search at that level.
    ''' </summary>
    Private Sub ControleFocoRecursivo(pControl As Control, pPai As Boolean)
        For Each control As Control In pControl.Controls
            If control.Enabled AndAlso control.Visible Then
                If control.CanSelect Then
                    Dim controleAtual As System.Windows.Forms.Control = Me._controleFocoPercorrer
                    If control.TabIndex >= controleAtual.TabIndex Then
                        Continue For
                    Else
                        If Not pPai Then
                            Me._controleFocoPercorrer = control
                        Else
                            If pControl.Parent Is Me.ParentForm Then
                                Me._controleFocoPercorrer = pControl
                            End If
                        End If
                        If Me._controleFocoPercorrer.TabIndex = 0 Then
                            Return
                        End If
                    End If
                Else
                    If control.Controls.Count > 0 Then
                        ControleFocoRecursivo(control, True)
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Faz o display final do controle de progresso
    ''' Sera destruido.
    ''' </summary>
    Public Sub Fechar()
        Me.Ocultar()
    End Sub

    ''' <summary>
    ''' Cancels the closing of the host form for as long as the overlay is visible.
    ''' </summary>
    Private Sub frmFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If Me.Visible Then
            'nao consegue tratar este evento, por qualquer coisa, devido ao tempo do ADO ou causas do VB6 - supostamente
            '(sem conseguir avaliar efetivamente)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Para cuidar quando o evento do formulario eh devidamente destruido...
    ''' </summary>
    ''' <param name="mdiForm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function VerificaFechamentoMdi(ByVal mdiForm As Form) As Boolean
        For Each obj As Object In mdiForm.Controls
            If TypeOf obj Is MdiClient Then
                For Each objForm As Object In obj.Controls
                    If TypeOf objForm Is Form Then
                        If VerificaForm(CType(objForm, Form)) Then
                            Return True
                        End If
                    End If
                Next
            End If
        Next
        Return False
    End Function

    Private Shared Function VerificaForm(ByVal form As Form) As Boolean
        For Each obj As Object In form.Controls
            If TypeOf obj Is ControleProgresso AndAlso obj.Visible Then
                Return True
            ElseIf TypeOf obj Is Form Then
                If VerificaForm(CType(obj, Form)) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

End Class
