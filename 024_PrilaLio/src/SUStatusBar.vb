Option Explicit On

Imports System.ComponentModel
Imports VBLibrary
Imports VBLibrary.Events

<ToolboxBitmap(GetType(StatusStrip)), ToolboxItem(True)>
<VB6Object("suStatusBar.ocxStatusBar")>
Partial Public Class SUStatusBar

#Region " VB6: Propriedades não-suportadas "

    Public Shadows Event Timer As VB6EventHandler
    Public Shadows Event PanelClick As VB6StringEventHandler

#End Region

#Region " Enumerações "

#End Region

#Region " Constantes "

    Private Const PANEL_ENTER_TAB As String = "Enter+Tab"
    Private Const PANEL_EXECUTAVEL As String = "Executavel"
    Private Const PANEL_PLATAFORMA As String = "Plataforma"
    Private Const PANEL_DORSABEX As String = "Dorsabex"
    Private Const PANEL_USUARIO As String = "Usuário"
    Private Const PANEL_VERSAO As String = "Versão"

#End Region

#Region " Construtores | Destrutores "

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' Must exist before InitializeComponents, because the Size set there can raise Resize,
        ' which draws and reads Panels.
        m_panels = New SUStatusBarPanels()

        ' Chamada exigida pelo Windows Form Designer.
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

#End Region

#Region " VB6: Controles | Forms "

#End Region

#Region " Propriedades "

    ' Quanto menor o intervalo, mais "em cima da hora" estará o relógio.
    Private m_intervall As Integer = 1000

    <DefaultValue(1000)>
    Public Property Interval() As Integer
        Get
            Return (m_intervall)
        End Get
        Set(ByVal Value As Integer)
            ' Values above 60000 are stored as 60000, negative values as 1000, and 0 is kept; e.g.
            ' 90000 gives 60000 and -5 gives 1000.
            If Value > 60000 Then
                m_intervall = 60000
            ElseIf Value < 0 Then
                m_intervall = 1000
            Else
                m_intervall = Value
            End If
            ' Setting the interval does not start the timer; the designer leaves it disabled.
            timRelogio.Interval = m_intervall
        End Set
    End Property

    ' Esta é uma propriedade importante (a propriedade Panels)! Ela mantém a coleção de painéis, onde cada 
    ' painel é um componente de interesse do usuário, como o usuário, a versão, a plataforma e a data do 
    ' executável, tudo apresentado numa barra de status. Embora ela seja somente leitura (ReadOnly), a sua 
    ' coleção pode ser manipulada normalmente (com "Add" etc.). Ela é criada juntamente com o SUStatusBar, 
    ' no construtor.
    <Browsable(True),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
    ParenthesizePropertyName(True)>
    Public ReadOnly Property Panels() As SUStatusBarPanels
        Get
            Return (m_panels)
        End Get
    End Property

    ''' <summary>
    ''' WithEvents so that the collection's DrawPanels event redraws the whole bar.
    ''' </summary>
    Private WithEvents m_panels As SUStatusBarPanels

    <DefaultValue("")>
    Public Property UserName() As String
        Get
            Return m_userName
        End Get
        Set(ByVal Value As String)
            m_userName = Value
            ' The value is always stored, but only a panel already named "Usuário" gets the text;
            ' InitPanels creates that panel with the stored value.
            Dim painel As SUStatusBarPanel = Panels.Item(PANEL_USUARIO)
            If painel IsNot Nothing Then
                painel.Text = Value
            End If
        End Set
    End Property
    Private m_userName As String = ""

#End Region

#Region " Métodos "

    ''' <summary>
    ''' Left empty, so the base BeginInit is never called; only EndInit forwards to the base.
    ''' </summary>
    Protected Overrides Sub BeginInit()
    End Sub

    Protected Overrides Sub EndInit()
        ' Skipped while InitializeComponent runs, so panels are built and drawn only on a later
        ' EndInit; the base EndInit runs either way.
        If Not ObjectIsInitializing Then

            ' Antes de tudo, inicializa-se os painéis automaticamente, facilitando a vida do programador!
            If Panels.Count = 0 Then
                ' Only when empty, so panels serialized by the designer are kept as they are.
                InitPanels()
            End If

            UpdatePanels()

            zzzDraw()

        End If

        MyBase.EndInit()
    End Sub
    ''' <summary>
    ''' Left panels are drawn in collection order and right panels in reverse from the right edge,
    ''' so the on-screen order equals this add order.
    ''' </summary>
    Private Sub InitPanels()

        ' A ordem dos add cuida de incluir os painéis na ordem correta.
        Panels.Add(New SUStatusBarPanel With {.Name = "Descrição", .HasBorder = False, .Width = 3000})
        Panels.Add(New SUStatusBarPanel With {.Name = PANEL_USUARIO, .RightOriented = True, .Text = m_userName, .Width = 1500, .AutoSize = True})
        Panels.Add(New SUStatusBarPanel With {.Name = PANEL_ENTER_TAB, .RightOriented = True, .Text = PANEL_ENTER_TAB, .Width = 1050, .AutoSize = True})
        Panels.Add(New SUStatusBarPanel With {.Name = PANEL_PLATAFORMA, .RightOriented = True, .Text = "SQL Server", .Width = 920, .AutoSize = True})
        Panels.Add(New SUStatusBarPanel With {.Name = PANEL_VERSAO, .RightOriented = True, .Width = 1500, .AutoSize = True})
        Panels.Add(New SUStatusBarPanel With {.Name = PANEL_DORSABEX, .RightOriented = True, .Width = 1500, .AutoSize = True, .ToolTipText = "Versão da LannoLia"})
        Panels.Add(New SUStatusBarPanel With {.Name = PANEL_EXECUTAVEL, .RightOriented = True, .Width = 1500, .AutoSize = True, .ToolTipText = "Data do executável"})

    End Sub
    Private Sub UpdatePanels()

        ' Pictures are assigned by panel name; panels with any other name are left untouched.
        For Each secoes As SUStatusBarPanel In Panels
            Select Case secoes.Name
                Case PANEL_USUARIO
                    secoes.Picture = My.Resources.ContactPictureMenu
                Case PANEL_ENTER_TAB
                    secoes.Picture = My.Resources.HelpKeyboardShortcuts
                Case PANEL_PLATAFORMA
                    secoes.Picture = My.Resources.PowerQuerySearchByDataSource
                Case PANEL_VERSAO
                    secoes.Picture = My.Resources.FunctionsInformationInsertGallery
                    ' GetEntryAssembly can return Nothing; the panel text is then left unchanged.
                    Dim asm As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
                    If asm Is Nothing = False Then

                        ' É necessário testar se o controle está em modo de Projeto, pois durante o tempo de Projeto 
                        ' não existe informação de versão de assembleia! --------------------------------------------
                        secoes.Text = If(DesignMode, "", asm.GetName().Version.ToString())

                    End If
                Case PANEL_DORSABEX
                    secoes.Picture = My.Resources.FunctionsCubeInsertGallery
                Case PANEL_EXECUTAVEL
                    secoes.Picture = My.Resources.FunctionsDateTimeInsertGallery
                    ' Shows the file's last write time in the current culture's short date format.
                    Dim asm As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
                    If asm Is Nothing = False Then

                        ' Procura pela data do assembleia em execução (somente do executável)
                        secoes.Text = _
                            IO.File.GetLastWriteTime(asm.Location).ToShortDateString
                    End If
                Case Else
                    ' Não há um painel com este nome.
            End Select
        Next

    End Sub

    ' Apresenta o conteúdo dos painéis ativos da coletânea de barra de status.
    Public Sub Refresh()
        Panels.Refresh()
    End Sub
    Private Sub m_panels_DrawPanels() Handles m_panels.DrawPanels
        zzzDraw()
    End Sub

    Private Sub zzzDraw()
        ' The count is converted to Boolean, so any nonzero count draws; an empty collection skips
        ' even Cls.
        If Panels.Count Then
            Me.Cls()

            ' Primeiramente, desenha os painéis orientados para a esquerda.
            Dim lngWidth As Single = Me.WidthTwips - 60
            ' Layout is in twips; lngLeft and lngWidth are left and right cursors that
            ' zzzDrawPanel moves, with 60 twips kept free at the right edge.
            Dim lngLeft As Single = 0
            For cont As Integer = 1 To Panels.Count
                Dim secoes As SUStatusBarPanel = Panels.Item(cont)
                If secoes.Visible Then
                    If Not secoes.RightOriented Then
                        zzzDrawPanel(secoes, lngWidth, lngLeft)
                    End If
                End If
            Next

            ' Depois, desenha os painéis orientados para a direita, percorrendo a coletânea na ordem inversa.
            For cont As Integer = Panels.Count To 1 Step -1
                Dim secoes As SUStatusBarPanel = Panels.Item(cont)
                If secoes.Visible Then
                    If secoes.RightOriented Then
                        zzzDrawPanel(secoes, lngWidth, lngLeft)
                    End If
                End If
            Next

        End If
    End Sub
    Private Sub zzzDrawPanel(ByVal parPanel As SUStatusBarPanel, ByRef parWidth As Single, ByRef parLeft As Single)

        ' Prepara o cenário privado de desenho ---------------------------------------
        If parPanel.RightOriented Then
            ' Gap before each panel: 30 twips on the right side, 15 on the left; with the 15 added
            ' after each left panel, left panels sit 30 twips apart.
            parWidth -= 30
        Else
            parLeft += 15
        End If

        ' Dimensiona o painel automaticamente, caso esteja determinado, pois quando o programador muda as proprie-
        ' dades do painel, os tamanhos não são recalculados para fins de execução mais rápida. Somente no redese-
        ' nho da barra é que os painéis são dimensionados automaticamente. ----------
        If parPanel.AutoSize Then

            ' Painel com texto e figura, nenhum deles é uma string vazia.
            If parPanel.Text <> "" AndAlso parPanel.Picture Is Nothing = False Then
                ' Largura da figura fora dos limites, o Windows faz o corte.
                Dim lngFigura As Single = ScaleX(parPanel.Picture.Width, vbPixels, vbTwips)
                ' Text width plus picture width capped at the previous Width - 60, plus 90; e.g.
                ' text 600 twips and a 16 px picture (240 twips at 96 DPI) with width 1500 give
                ' 930.
                parPanel.Width = _
                    zzzTextWidth(parPanel.Text) + _
                    If(lngFigura > parPanel.Width - 60, parPanel.Width - 60, VB6Methods.Round6(lngFigura, 0)) + _
                    90

                ' Painel somente com figura
            ElseIf parPanel.Picture Is Nothing = False Then
                Dim lngFigura As Single = ScaleX(parPanel.Picture.Width, vbPixels, vbTwips)
                parPanel.Width = _
                    CInt(If(lngFigura > parPanel.Width - 60, parPanel.Width - 60, VB6Methods.Round6(lngFigura, 0))) + _
                    90

                ' Painel somente com texto.
            ElseIf parPanel.Text <> "" Then
                parPanel.Width = CInt(zzzTextWidth(parPanel.Text)) + _
                 90

                ' Painel sem texto nem figura
            Else
                ' A panel with neither text nor picture gets a fixed 500 twips.
                parPanel.Width = _
                    500
            End If
        End If

        ' Determina a área do painel.
        Dim regArea As Rectangle = New Rectangle()
        With regArea
            .Y = 30
            ' With the fixed height of 315 the area is 270 twips high, starting at Y = 30.
            .Height = _
                CInt(Me.HeightTwips) - _
                15 - _
                .Y
            ' For both orientations the area is the panel inset by 15 twips on each side, so its
            ' width is Width - 30.
            .X = _
                CInt(If( _
                    parPanel.RightOriented, _
                    parWidth - parPanel.Width, _
                    parLeft)) + 15
            .Width = _
                CInt(If( _
                    parPanel.RightOriented, _
                    parWidth, _
                    parLeft + parPanel.Width)) - _
                15 - _
                .X
        End With
        ' The mouse handlers hit-test against Area, so it reflects only the last draw.
        parPanel.Area = regArea


        ' Preparação para o redesenho da figura interna do painel --------------------
        If parPanel.Picture Is Nothing = False Then
            Dim lngFigura As Single = ScaleX(parPanel.Picture.Width, vbPixels, vbTwips)
            Dim lngFigura2 As Single = ScaleY(parPanel.Picture.Height, vbPixels, vbTwips)

            Dim lngPictureX As Single = _
                If( _
                    parPanel.RightOriented, _
                    parWidth - parPanel.Width, _
                    parLeft + 15)
            ' Ao contrário da parte horizontal, a vertical não depende do alinhamento do painel!
            Dim lngPictureY As Single = (Me.HeightTwips - lngFigura2) / 2
            ' Without text the picture is centred in the panel; with text it starts 30 twips in.
            If String.IsNullOrEmpty(parPanel.Text) Then
                PaintPicture( _
                    parPanel.Picture, _
                    lngPictureX + (parPanel.Width - lngFigura) / 2, _
                    lngPictureY, _
                    lngFigura, _
                    lngFigura2, _
                    0, _
                    0, _
                    -1, _
                    -1, _
                    VBRUN.DrawModeConstants.vbNop)
            Else
                PaintPicture( _
                    parPanel.Picture, _
                    lngPictureX + 30, _
                    lngPictureY, _
                    lngFigura, _
                    lngFigura2, _
                    0, _
                    0, _
                    -1, _
                    -1, _
                    VBRUN.DrawModeConstants.vbNop)
            End If
        End If

        ' Determina as medidas zero do próximo painel. ----------------
        If parPanel.RightOriented Then
            parWidth -= parPanel.Width
        Else
            parLeft += parPanel.Width + 15
        End If

        ' Redesenhando o texto do painel. -----------------------------
        If String.IsNullOrWhiteSpace(parPanel.Text) = False Then
            If parPanel.Picture Is Nothing Then
                Me.CurrentX = regArea.Left + 30
            Else

                ' Text starts after the capped picture width plus 45 twips.
                Me.CurrentX = _
                    regArea.Left + _
                    If( _
                    ScaleX(parPanel.Picture.Width, vbPixels, vbTwips) > parPanel.Width - 60, _
                    parPanel.Width - 60, _
                    VB6Methods.Round6(ScaleX(parPanel.Picture.Width, vbPixels, vbTwips), 0) _
                    ) + 45
            End If
            Me.CurrentY = regArea.Top + 30
            ' Corta o texto até que ele caiba dentro do painel:
            Dim str As String = parPanel.Text
            ' Drops one trailing character per measurement until the text fits Width - 60.
            While zzzTextWidth(str) > _
                parPanel.Width - 60
                str = Strings.Left(str, VB6Methods.Len6(str) - 1)
            End While

            ' Disabled panels are drawn greyed.
            Me.ForeColor = _
                If( _
                    parPanel.Enabled, _
                    SystemColors.ControlText, _
                    SystemColors.ControlDark)
            Me.PrintLine(str)
        End If

    End Sub
    Private Function zzzTextWidth(ByVal parText As String) As Single
        ' Forma recomendada de obter as medidas de uma string (ver "Using no more GDI+ than necessary" em 
        ' http://www.dreamincode.net/forums/topic/361894-losing-clarity-when-resizing-using-gdi/ ).
        Dim textWidth As Integer = TextRenderer.MeasureText(parText, Me.Font).Width  ' in pixels
        ' MeasureText returns pixels; converted because the whole layout is in twips.
        Return ScaleX(textWidth, vbPixels, vbTwips)

    End Function

    Private Sub timRelogio_Timer() Handles timRelogio.Timer
        RaiseEvent Timer()
    End Sub

    Private Sub UserControl_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles Me.MouseDown
        ' Uses Area from the last draw; the first visible, enabled panel containing the point
        ' raises the event.
        For Each secoes As SUStatusBarPanel In Me.Panels
            ' Painel invisível não aceita o clique do mouse!
            If secoes.Visible Then
                If secoes.Enabled Then
                    With secoes.Area
                        ' Chama o método que dispara o evento ao usuário.
                        If .Top <= Y AndAlso .Bottom >= Y AndAlso .Left <= X AndAlso .Right >= X Then
                            ' Somente um painel pode ser clicado de cada vez!
                            RaiseEvent PanelClick(secoes.Name)
                            Exit For
                        End If
                    End With
                End If
            End If
        Next
    End Sub
    Private Sub UserControl_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles Me.MouseMove
        ' Selecione um painel, de acordo com a localização do mouse.
        For Each secoes As SUStatusBarPanel In Me.Panels
            ' Painel invisível não aceita o clique do mouse!
            If secoes.Visible Then
                With secoes.Area
                    ' Disabled panels still show tooltips; the loop exits only when the tooltip
                    ' changes, and leaving all panels keeps the last one.
                    If .Top <= Y AndAlso .Bottom >= Y AndAlso .Left <= X AndAlso .Right >= X Then
                        ' Note que a barra de ferramentas contém somente um ToolTip Windows, atribuído à realização 
                        ' do método MouseMove (por definição)! Somente um painel pode ser clicado de cada vez!
                        If ToolTip1.GetToolTip(Me) <> secoes.ToolTipText Then
                            ToolTip1.SetToolTip(Me, secoes.ToolTipText)
                            ToolTip1.Active = True
                            Exit For
                        End If
                    End If
                End With
            End If
        Next

    End Sub
    Private Sub UserControl_Resize() Handles Me.Resize
        ' Para manter o controle redimensionado, o método UserControl_Resize também recalcula a altura 
        ' e o alinhamento do controle. Infelizmente, durante a alteração destas propriedades, o método 
        ' UserControl_Resize é disparado novamente, refazendo todos os cálculos dentro desta rotina,
        ' Porém não é necessário controlar a variável pois o motor do .NET não permite redimensionamentos 
        ' infinitos!
        If Me.HeightTwips <> 315 Then
            ' The height is forced to 315 twips; this raises Resize again, and that second pass
            ' docks the bar to the bottom and draws.
            Me.HeightTwips = 315

        Else
            Me.Align = vbAlignBottom

            zzzDraw()

        End If
    End Sub

#End Region

End Class
