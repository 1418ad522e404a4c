Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports VBLibrary

<ToolboxBitmap(GetType(ToolTip)), ToolboxItem(True)>
<VB6Object("suComCtl.ocxTabAssist")>
Partial Public Class SUTabAssist
    Implements IVB6Component

#Region " Constantes "

    ''' <summary>
    ''' -1 means no page; any larger value counts as valid, without checking the tab count.
    ''' </summary>
    Private Const NULL_TAB_PAGE As Integer = -1

#End Region

#Region " VB6: Controles | Forms "

#End Region

#Region " Construtores / Destrutores | Initializações "

    Public Sub New()
        ' Este chamada é exigida pelo Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização depois de chamar InitializeComponent().
    End Sub

#End Region

#Region " Propriedades "

    Private m_tabControl As Control

    <Browsable(False), _
    EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Obsolete("Utilizar [Tab].[].Index")>
Public Shadows ReadOnly Property Index() As Short Implements IVB6Component.Index
        Get
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

#Region " IVB6Component "

    ' Obs. Uma propriedade que não é importante para a classe deve ser implementada de forma explícita, que 
    ' evita confusões no desenvolvimento e facilita a vida, quando o VB6Object a ignora por completo.
    Private Property IVB6Component_Name() As String Implements IVB6Component.Name
        Get
            Return MyBase.Name
        End Get
        Set(ByVal value As String)
            MyBase.Name = value
        End Set
    End Property
    Private ReadOnly Property IVB6Component_Parent() As Object Implements IVB6Component.Parent
        Get
            Return VB6Utils.GetControlParent(Me)
        End Get
    End Property
#End Region

    Private m_tabObject As String = ""
    <DefaultValue("")>
    Public Property [TabObject]() As String
        Get
            Return m_tabObject
        End Get
        Set(ByVal value As String)
            m_tabObject = value
            zzzUpdateLabel()
        End Set
    End Property

    Private m_tabPage As Short = NULL_TAB_PAGE
    <DefaultValue(NULL_TAB_PAGE)>
    Public Property [TabPage]() As Short
        Get
            Return m_tabPage
        End Get
        Set(ByVal value As Short)
            m_tabPage = value
            zzzUpdateLabel()
        End Set
    End Property

    ''' <summary>
    ''' Default False: after moving to the next page, focus stays on the tab control unless this is
    ''' set.
    ''' </summary>
    <DefaultValue(False)>
    Public Property AutoSelectNextControl() As Boolean

#End Region

#Region " Métodos "

    ''' <summary>
    ''' At run time, entering the assist sends focus to its tab control, queued so the current focus
    ''' change completes first.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)

        ' Não passa para a tabulação de próximo componente quando
        '  estiver em modo de desenvolvimento, pois impossibilitaria 
        '  o desenvolvedor de posicionar o próprio TabAssist dentro do 
        '  SSTab!
        If VB6Utils.IsDesignMode = False Then
            If m_tabControl Is Nothing = False Then
                zzzBeginSelectTabControl()
            End If
        End If
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)

        ' Não há opção ON ERROR IGNORE RESUME NEXT em linguagem VB.NET, portanto estabelecemos um try...catch
        ' engolindo a exceção inteira!
        Try
            ' Verificações necessárias para evitar confusões.
            Dim ssTab As VB6SSTab = TryCast(m_tabControl, VB6SSTab)
            ' Every exception in this block is caught and ignored, so a failure leaves the tab as
            ' it was.
            If ssTab Is Nothing Then Return
            If zzzValidTabPage() = False Then Return
            ' Acts only when focus has just moved from the assist to its own SSTab.
            If zzzActiveControl() Is ssTab = False Then Return

            ' Quando a guia deste TabAssist estiver ativa, passa para a próxima guia visível e habilitada.
            If ssTab.[Tab] = TabPage Then
                ' Goes to the first visible, enabled page after TabPage; e.g. TabPage 1 with four
                ' tabs and page 2 hidden gives page 3. If none qualifies, the tab stays.
                For cont As Short = TabPage + 1 To ssTab.Tabs - 1
                    If ssTab.TabVisible(cont) _
                    AndAlso ssTab.TabEnabled(cont) Then
                        ssTab.Tab = cont
                        Exit For
                    End If
                Next
                ' Se determinado, o foco passa também para o próximo controle do formulário.
                If AutoSelectNextControl Then
                    ' Queued so it runs after the current Leave handling ends.
                    zzzBeginSelectNextControl()
                End If

            Else
                ' When another page is showing, the assist's page is shown instead.
                ssTab.[Tab] = TabPage
            End If

        Catch ex As Exception
            ' Nada!
        End Try
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' Este código é executado automaticamente, quando o controle for carregado, seja em modo de
        '   design ou durante o tempo de execução!
        If VB6Utils.IsDesignMode = False Then
            ' Coloca o controle atrás dos demais, durante o tempo de execução.
            Me.BackColor = SystemColors.Control
            ' Kept behind its siblings so it never covers other controls at run time.
            Me.SendToBack()
        Else
            ' Para ver o controle no modo de design! De fato eu pus uma cor, 
            '  em vez de transparente, por que a transparência é difícil de 
            '  visualizar.
            Me.BackColor = SystemColors.ControlDark
        End If

        ' Determina o próprio TabObject, caso ele seja nulo, por esquecimento. O TabObject
        '   é obviamente o SST dentro da qual esta janela está contida.
        m_tabControl = zzzFindControl(TabObject)
        ' A name match is used whatever its type; if it is not a VB6SSTab, OnLeave returns early.
        If m_tabControl Is Nothing = False Then
            ' Assigning TabObject also refreshes the design-time label.
            TabObject = m_tabControl.Name
        Else
            ' With no name match, the nearest SSTab ancestor is used and TabObject is left
            ' unchanged.
            m_tabControl = zzzFindTabControl()
        End If
    End Sub
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        ' Trata dos novos modos de redimensionamento (tempo de projeto e tempo de execução).
        If VB6Utils.IsDesignMode = False Then
            ' At run time the label is hidden and the control shrinks to 30 by 30; at design time
            ' it is sized to the label.
            lblTab.Visible = False
            Me.Width = 30 ' para o caso de ser reduzido dentro de uma caixa.
            Me.Height = 30
        Else
            zzzUpdateLabel()
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the assist is not on a form.
    ''' </summary>
    Private Function zzzActiveControl() As Control
        Dim frm As Form = Me.FindForm
        If frm Is Nothing Then
            Return Nothing
        Else
            Return ControlsUtil.RealActiveControl(frm)
        End If
    End Function
    Private Sub zzzBeginSelectNextControl()
        Me.BeginInvoke( _
                Sub()
                    ' Esta é uma forma mais apropriada de tratar eventos relativos a mudanças de focos e afins!
                    ' Note que eu posso utilizar métodos, funções e procedimentos, em vez de me ater somente
                    '  a rotinas dentro dêsse objeto! __________________________________________________________
                    Me.FindForm.SelectNextControl(Me, True, True, True, True)
                End Sub)
    End Sub
    Private Sub zzzBeginSelectTabControl()


        ' Eu preferiria estabelecer m_TabControl.Focus diretamente, porém o TabControl pode mudar de 
        ' guia enquanto esta janela tiver o foco! _______________________________________________________
        Me.BeginInvoke( _
                Sub()
                    ' Provavelmente foi forçado o foco em m_tabControl por alguma mudança de controle com 
                    ' tab, portanto o teste é necessário também aqui, durante o tratamento do evento OnEnter, 
                    ' pois m_tabControl pode se tornar inválido de acordo com as contingências da interação 
                    ' do usuário, pois o evento é executado de forma assíncrona (por algum clock do windows 
                    ' o evento será iniciado e o próprio windows decidirá em que hora isso ocorrerá)! _____
                    If Me Is Me.zzzActiveControl Then
                        ' The queued call checks again that the assist is still the active
                        ' control, since focus may have moved before it runs.
                        m_tabControl.Focus()

                    End If
                End Sub)
    End Sub
    ''' <summary>
    ''' An empty name or no form gives Nothing; all nested controls are searched and the first match
    ''' is taken.
    ''' </summary>
    Private Function zzzFindControl(parName As String) As Control


        ' Verifica se a coletânea de controles não está vazio, antes de... ___________________________
        Return If( _
            String.IsNullOrEmpty(parName), _
            Nothing, _
            Me.FindForm?.Controls?.Find(parName, True)?.FirstOrDefault)

    End Function
    Private Function zzzFindTabControl() As Control


        ' Sobe pelos containers até encontrar um SSTab ou chegar ao formulário. ______________________
        Dim ctrControl As Control = Me
        ' Stops at the first VB6SSTab ancestor, or returns Nothing on reaching the form.
        Do
            ctrControl = ctrControl.Parent
            If TypeOf ctrControl Is VB6SSTab Then Return ctrControl
        Loop Until ctrControl Is Nothing OrElse TypeOf ctrControl Is Form

        Return Nothing

    End Function

    Private Sub zzzUpdateLabel()
        ' Apresenta, em tempo de projeto, o nome do TabObject e o número da guia. _______
        If VB6Utils.IsDesignMode Then
            Dim strName = TabObject
            If String.IsNullOrEmpty(strName) Then
                strName = "(nenhum)"
            End If
            ' E.g. TabObject "SSTab1" with TabPage 2 shows "SSTab1(2)"; with neither set it shows
            ' "(nenhum)(-)".
            If zzzValidTabPage() Then
                strName = strName & "(" & CStr(TabPage) & ")"
            Else
                strName = strName & "(-)"
            End If
            lblTab.Text = strName
            ' Design time only: the assist takes the label's size.
            Me.Width = lblTab.Width
            Me.Height = lblTab.Height
        End If
    End Sub
    Private Function zzzValidTabPage() As Boolean
        Return TabPage > NULL_TAB_PAGE
    End Function

#End Region

End Class
