Imports System.IO
Imports Newtonsoft.Json
Imports VBLibrary
Imports VBLibrary.UserControls

<System.Runtime.InteropServices.ProgId("dorsaBex.clsHierarquiaMenus")>
<VBLibrary.VB6ObjectAttribute("dorsaBex.clsHierarquiaMenus")>
Public Class clsHierarquiaMenus
    Const MF_BYPOSITION As Short = &H400

    'Em AplicacaoWEB, se retornar True não será exibido o Menu
    Shared Property CheckPermissionItemMenu As Func(Of MenuModel, Boolean)

    ''' <summary>
    ''' Always reads False, and the setter ignores its value.
    ''' </summary>
    <Obsolete>
    Property Habilitada As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Obsolete>
    WriteOnly Property JanelaHierarquiaMenus As Object
        Set(ByVal value As Object)
        End Set
    End Property

    Shared ReadOnly Property MenusDesabilitadosWeb As New List(Of String)

    ''' <summary>
    ''' The rebuilt array is discarded. Only the side effects remain: the warnings and the brief
    ''' visibility change.
    ''' </summary>
    Sub AtualizaPermissoes()
        Call RetornaEstruturaMenus(Nothing)
    End Sub
    ''' <summary>
    ''' Fills parTabela as a flat list, each parent followed by its subtree. dsAcesso chains access
    ''' keys from the root: "&amp;Arquivo" gives "&amp;A", and its child "&amp;Sair" gives
    ''' "&amp;A&amp;S".
    ''' </summary>
    Sub RetornaEstruturaMenus(ByRef parTabela() As typMenu, Optional parIncluiModulos As Boolean = False)
        Dim I As Short
        Dim j As Short
        Dim k As Short
        Dim vtLista() As Short
        On Error GoTo L4
        Dim wkAcesso As String, wkCaption As String

        '+++ Limpa tabela.
        ReDim parTabela(0)

        '+++ Se foi carregada menu WEB, executa uma função específica para retornar a estrutura de menu.
        If Not supAmbienteDesktop() Then
            ' The web tree has no visibility pass; entries are filtered while it is built.
            Call zzzObtemMenuWeb(parTabela)
            Exit Sub
        End If

        '+++ SE NÃO TIVER MENUS, SAI FORA.
        If Not supTemMDI() Then Exit Sub

        '+++ Torna todos os menus visíveis, para que possam ser lidos, e conserva os menus invisíveis,
        '+++ para que possam ser novamente marcados como invisíveis ao final.
        Call zzzTornaMenuVisivel(vtLista, True)

        '+++ Processa Menus Principais.
        For Each item As Object In CType(supMenuPrincipal(glbMDI), System.Windows.Forms.ToolStrip).Items
            ' Items on the main strip that are not VB6Menu are ignored.
            Dim w As VB6Menu = TryCast(item, VB6Menu)
            If Not w Is Nothing Then
                wkCaption = w.Caption

                '+++ Adiciona Menu principal na Estrutura.
                ReDim Preserve parTabela(VB6ArrayMethods.UBound6(parTabela, 1) + 1)

                '+++ Se parâmetro solicitar o menu de módulos é incluido o mesmo na lista.
                If parIncluiModulos And Left(CType(w, System.Windows.Forms.ToolStripItem).Tag, 1) = "@" Then
                    '+++ Se parâmetro solicitar o menu de módulos é incluido o mesmo na lista.
                    '+++ Adiciona Menus do Módulo da Hierarquia, caso necessário.
                    Call zzzBuscaMenusModulos(parTabela, CType(w, System.Windows.Forms.ToolStripItem).Tag)
                End If

                '+++ Se não houver um tag definido exibe uma mensagem de aviso.
                If Trim(CType(w, System.Windows.Forms.ToolStripItem).Tag) = "" Then
                    supMsgBox("Não há Tag definido para a opção '" & Replace(w.Caption, "&", "") & "'.", MsgBoxStyle.Exclamation, "")
                End If

                '+++ Se não houver tecla de atalho exibe uma mensagem de aviso.
                If InStr(w.Caption, "&") = 0 Then
                    supMsgBox("Não há tecla de atalho definida para a opção '" & Replace(w.Caption, "&", "") & "'.", MsgBoxStyle.Exclamation, "")
                End If

                '+++ Instala o Nível do Menu principal.
                With parTabela(VB6ArrayMethods.UBound6(parTabela, 1))
                    .nrNivel = 0

                    '+++ Instala o Nome do Menu a ser instalado, excluindo o caracter de tecla de atalho.
                    .nmMenu = Trim(Replace(Replace(wkCaption, "&", ""), Chr(0), ""))

                    '+++ Instala o Identificador do Menu principal.
                    .idMenu = If(Left(CType(w, System.Windows.Forms.ToolStripItem).Tag, 1) = "@", Mid(CType(w, System.Windows.Forms.ToolStripItem).Tag, 2), CType(w, System.Windows.Forms.ToolStripItem).Tag)

                    '+++ INICIALIZAÇÃO DA VARIÁVEL.
                    .inMenu = False

                    '+++ Instala o Acesso.
                    .dsAcesso = If(InStr(wkCaption, "&") = 0, "", Mid(wkCaption, InStr(wkCaption, "&"), 2))
                    ' This prefix is passed down so that child rows extend it.
                    wkAcesso = parTabela(VB6ArrayMethods.UBound6(parTabela, 1)).dsAcesso

                    '+++ ADICIONA OS NIVEIS INFERIORES, CASO HAJA.
                    If CType(w, System.Windows.Forms.ToolStripDropDownItem).HasDropDownItems Then
                        ' inMenu is True only for entries that have children.
                        .inMenu = True
                        Call zzzAdicionaNiveisInferiores(w, parTabela, 1, k, wkAcesso)
                    End If
                End With
            End If
        Next item
        ' Hidden menus must be hidden again before the next pass, because that pass reads each
        ' menu's Visible flag to decide which rows to blank.
        Call zzzTornaMenuVisivel(vtLista)

        '+++ Em 13/08/02, foi colocada verificação específica para apagar os Menus invisíveis dos vetores.
        On Error GoTo L3

        '+++ TORNA OS MENUS INVISÍVEIS PARA QUE SEJAM USADOS À GRAVAÇÃO.
        For i = 0 To glbMDI.Controls6.Count - 1
            If TypeOf glbMDI.Controls6(i) Is VB6Menu Then
                If CType(glbMDI.Controls6(i), VB6Menu).Caption = "-" Then
                    GoTo L2
                Else
                    j = j + 1
                    ' Menus in Controls6 are paired with table rows by position: j counts
                    ' non-separator menus and k skips rows whose id differs, such as module rows.
                    ' The pairing relies on both lists following the same order. If no row
                    ' matches, the index passes the end and the error goes to L3.
L0:
                    If Replace(CType(glbMDI.Controls6(i).Tag, String), "@", "") = parTabela(j + k).idMenu Then
                        If Not CType(glbMDI.Controls6(i), VB6Menu).Visible Then
                            ' A hidden menu blanks its own name and those of the deeper rows that
                            ' follow it, stopping at the first row at the same or a shallower
                            ' level. The removal loop below then drops every blank row.
                            parTabela(j + k).nmMenu = ""
                            For x = j + k + 1 To VB6ArrayMethods.UBound6(parTabela, 1)
                                If parTabela(x).nrNivel > parTabela(j + k).nrNivel Then
                                    parTabela(x).nmMenu = ""
                                Else
                                    GoTo L2
                                End If
                            Next x
                        End If
                    Else
LINHA:
                        k = k + 1
                        GoTo L0
                    End If
                End If
            End If
L2:
        Next i

        '+++ RETIRA MENUS INVISÍVEIS DA ESTRUTURA.
L5:
        On Error GoTo L4
        i = 1
        ' Starts at 1 because row 0 is always an empty placeholder. After a removal i stays put,
        ' since the next row has shifted into slot i.
        Do While i <= VB6ArrayMethods.UBound6(parTabela, 1)
            If parTabela(i).nmMenu = "" Then
                For j = (i + 1) To VB6ArrayMethods.UBound6(parTabela, 1)
                    With parTabela(j - 1)
                        .dsAcesso = parTabela(j).dsAcesso
                        .idMenu = parTabela(j).idMenu
                        .inMenu = parTabela(j).inMenu
                        .nmMenu = parTabela(j).nmMenu
                        .nrNivel = parTabela(j).nrNivel
                    End With
                Next j
                ReDim Preserve parTabela(VB6ArrayMethods.UBound6(parTabela, 1) - 1)
            Else
                i = i + 1
            End If
        Loop

        Exit Sub
L3:
        If supModoIDE() Then Stop
        Resume L5
L4:
        If supTrataErro(Err, "") Then Stop
    End Sub
    ''' <summary>
    ''' Appends children of parMenu right after it, recursing one level deeper with the parent's
    ''' access prefix.
    ''' </summary>
    Private Sub zzzAdicionaNiveisInferiores(ByVal parMenu As VB6Menu, ByRef parTabela() As typMenu, ByVal parNivel As Short, ByRef parIndiceMenu As Short, ByVal parAcesso As String)
        Dim wkCaption As String = ""
        Dim wkAcesso As String = ""
        Dim v1 As String = ""
        Try
            For Each o As System.Windows.Forms.ToolStripItem In CType(parMenu, System.Windows.Forms.ToolStripDropDownItem).DropDownItems
                If TypeOf o Is VB6Menu Then
                    ' v1 is cut at the first tab, so "&Salvar" followed by a tab and "Ctrl+S" is
                    ' stored as "Salvar". wkCaption keeps the full text for the warnings.
                    v1 = o.Text
                    wkCaption = o.Text

                    '+++ Se não houver um tag definido exibe uma mensagem de aviso.
                    If Not TypeOf o Is System.Windows.Forms.ToolStripSeparator Then
                        If Trim(CType(o.Tag, String)) = "" Then
                            supMsgBox("Não há Tag definido para a opção '" & Replace(wkCaption, "&", "") & "'. A opção se encontra fora dos padrões e afeta o funcionamento e segurança da aplicação.", MsgBoxStyle.Exclamation, "")
                        End If

                        '+++ Se não houver tecla de atalho exibe uma mensagem de aviso.
                        If InStr(wkCaption, "&") = 0 Then
                            supMsgBox("Não há tecla de atalho definida para a opção '" & Replace(wkCaption, "&", "") & "'. A opção se encontra fora dos padrões e afeta o funcionamento da aplicação.", MsgBoxStyle.Exclamation, "")
                        End If
                    End If

                    '+++ Retira possíveis dados de cômos que estejam na estrutura do menu.
                    If InStr(v1, vbTab) > 0 Then v1 = Mid(v1, 1, InStr(v1, vbTab) - 1)

                    '+++ Adiciona item de menu à Estrutura.
                    ReDim Preserve parTabela(VB6ArrayMethods.UBound6(parTabela, 1) + 1)

                    With parTabela(VB6ArrayMethods.UBound6(parTabela, 1))
                        '+++ Instala o Nível do Menu principal.
                        .nrNivel = parNivel

                        '+++ Instala o Nome do Menu a ser instalado, excluindo o caracter de tecla de atalho.
                        .nmMenu = Trim(Replace(Replace(v1, "&", ""), Chr(0), ""))

                        '+++ Instala o Identificador do Menu principal.
                        .idMenu = CType(o.Tag, String)

                        '+++ INICIALIZAÇÃO DA VARIÁVEL.
                        .inMenu = False

                        '+++ Instala o Acesso.
                        .dsAcesso = parAcesso & If(InStr(v1, "&") = 0, "", Mid(v1, InStr(v1, "&"), 2))
                        wkAcesso = parTabela(VB6ArrayMethods.UBound6(parTabela, 1)).dsAcesso

                        '+++ Busca Menus de nível mais inferior, caso necessário.
                        If TryCast(o, VB6Menu)?.HasDropDownItems Then
                            .inMenu = True
                            Call zzzAdicionaNiveisInferiores(o, parTabela, parNivel + 1, parIndiceMenu, wkAcesso)
                        End If
                    End With
                End If
            Next o
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Skips any item whose ChOpcao exactly matches an entry in MenusDesabilitadosWeb, or for which
    ''' CheckPermissionItemMenu returns True. Skipping an item also drops its whole subtree.
    ''' </summary>
    Private Sub zzzAdicionaNiveisInferioresWeb(ByRef parTabela() As typMenu, ByVal listaMenus As List(Of MenuModel), ByVal parNivel As Integer, ByVal parAcesso As String)
        For Each firstLevelMenu In listaMenus
            If Not MenusDesabilitadosWeb.Count = 0 AndAlso MenusDesabilitadosWeb.Any(Function(x) x.Equals(firstLevelMenu.ChOpcao)) Then
                Continue For
            End If


            If Not CheckPermissionItemMenu Is Nothing AndAlso CheckPermissionItemMenu.Invoke(firstLevelMenu) Then
                Continue For
            End If

            ' Menu vai ser inserido
            ReDim Preserve parTabela(VB6ArrayMethods.UBound6(parTabela, 1) + 1)
            With parTabela(VB6ArrayMethods.UBound6(parTabela, 1))
                '+++ Instala o Nível do Menu principal.
                .nrNivel = CType(parNivel, Short)

                .nmMenu = Trim(Replace(Replace(firstLevelMenu.Label, "&", ""), Chr(0), ""))
                If Not firstLevelMenu.ChOpcao Is Nothing Then
                    .idMenu = If(Left(firstLevelMenu.ChOpcao, 1) = "@", Mid(firstLevelMenu.ChOpcao, 2), firstLevelMenu.ChOpcao)
                Else
                    ' Without ChOpcao the row index makes the id, e.g. row 7 gives "menu_ID_7",
                    ' which is unique within the table.
                    .idMenu = "menu_ID_" & VB6ArrayMethods.UBound6(parTabela, 1)
                End If

                '+++ INICIALIZAÇÃO DA VARIÁVEL.
                .inMenu = False

                '+++ Instala o Acesso.
                .dsAcesso = parAcesso & If(InStr(firstLevelMenu.Label, "&") = 0, "", Mid(firstLevelMenu.Label, InStr(firstLevelMenu.Label, "&"), 2))

                '+++ Busca Menus de nível mais inferior, caso necessário.
                If firstLevelMenu.Items.Count > 0 Then
                    .inMenu = True
                    Call zzzAdicionaNiveisInferioresWeb(parTabela, firstLevelMenu.Items, parNivel + 1, parTabela(VB6ArrayMethods.UBound6(parTabela, 1)).dsAcesso)
                End If
            End With
        Next
    End Sub

    Private Sub zzzBuscaMenusModulos(ByRef parTabela() As typMenu, ByVal parTag As String)
        '+++ Monta Tela de cadastro de menus.
        Dim wk As Object = Nothing
        Dim i, j As Short, k As Short
        Dim wkTag As String = "", vlConteudo As String = ""

        On Error GoTo L3
        If Not supTemMDI() Then Exit Sub

        Call VB6Methods.Load6(frmMontaMenus)
        ' Module rows are written into the slot just reserved for the "@" top menu, and a fresh
        ' slot is added after each one. The top menu then fills the last empty slot, so its module
        ' rows come before it.
        With frmMontaMenus
            For Each wk In glbMDI.Controls6
                If supTypeOfMenu(wk) Then
                    If wk.Tag = parTag Then
                        vlConteudo = Right(wk.Tag, VB6Methods.Len6(wk.Tag) - 1)
                        Exit For
                    Else
                        wkTag = Replace(wk.Tag, "@", "")
                    End If
                End If
            Next wk
            If vlConteudo <> "" Then
                '+++ Grava posição atual do grid (permissões de acesso).
                j = .grdPermissões.Row
                k = .grdPermissões.Col

                '+++ Procura o módulo solicitado, e traz as informações ligadas a este menu.
                For i = 0 To CType(.lstTagMenu, VB6ListBox).ListCount - 1
                    ' Rows after the row tagged wkTag are copied until the row tagged vlConteudo.
                    ' The exit test comes before the copy and the marker is set after it, so
                    ' neither boundary row is copied.
                    If CType(.lstTagMenu, VB6ListBox).List(i) = vlConteudo Then Exit For
                    If wkTag = "Processando..." Then
                        .grdPermissões.Row = i + 1
                        .grdPermissões.Col = 0
                        parTabela(VB6ArrayMethods.UBound6(parTabela, 1)).dsAcesso = ""
                        parTabela(VB6ArrayMethods.UBound6(parTabela, 1)).idMenu = CType(.lstTagMenu, VB6ListBox).List(i)
                        parTabela(VB6ArrayMethods.UBound6(parTabela, 1)).inMenu = If(CType(.lstMenu, VB6ListBox).List(i) = "Sim", True, False)
                        parTabela(VB6ArrayMethods.UBound6(parTabela, 1)).nmMenu = Trim(.grdPermissões.Text)
                        ' Level is the number of leading spaces divided by 5, e.g. 10 spaces gives
                        ' level 2.
                        parTabela(VB6ArrayMethods.UBound6(parTabela, 1)).nrNivel = (VB6Methods.Len6(.grdPermissões.Text) - VB6Methods.Len6(LTrim(.grdPermissões.Text))) \ 5
                        ReDim Preserve parTabela(VB6ArrayMethods.UBound6(parTabela, 1) + 1)
                    End If
                    If CType(.lstTagMenu, VB6ListBox).List(i) = wkTag Then wkTag = "Processando..."
                Next i
                '+++ Restaura posição original do grid (permissões de acesso).
                .grdPermissões.Row = j
                .grdPermissões.Col = k
            End If
        End With
        Call VB6Methods.Unload6(frmMontaMenus)
        Exit Sub
L3:
        If supTrataErro(Err, "") Then Stop
    End Sub

    Private Sub zzzObtemMenuWeb(ByRef parTabela() As typMenu)
        Dim FileName As String
        FileName = Path.Combine(supCaminhoAplicacao(), "menu", "menu-" & glbGenericas.SiglaSistema & ".json")
        ' If the file is missing, the table keeps only the placeholder row.
        If Dir(FileName) = "" Then
            supSMsgBox("Não foi possível encontrar a estrutura de menu do sistema.", 0)
            Exit Sub
        End If

        ' Items is read for Count on every entry, so each entry needs a non-null Items list.
        Dim menus As List(Of MenuModel) = JsonConvert.DeserializeObject(Of List(Of MenuModel))(File.ReadAllText(FileName))
        Call zzzAdicionaNiveisInferioresWeb(parTabela, menus, 0, String.Empty)
    End Sub

    ''' <summary>
    ''' With parVisivel True, shows every hidden menu and records its Controls6 index from slot 1
    ''' on. With False, hides those indexes again by position, so Controls6 must not change between
    ''' the two calls.
    ''' </summary>
    Private Sub zzzTornaMenuVisivel(ByRef parMenuInvisivel() As Short, Optional ByVal parVisivel As Boolean = False)
        Dim i, j As Short
        Dim wk As Object = Nothing

        Try
            If Not supTemMDI() Then Exit Sub

            '+++ Torna visível menus que estão invisíveis, caso os dados só possam ser visualizados.
            If parVisivel Then
                ReDim parMenuInvisivel(0)
                For i = 0 To glbMDI.Controls6.Count - 1
                    If supTypeOfMenu(glbMDI.Controls6(i)) Then
                        If Not glbMDI.Controls6(i).Visible Then
                            glbMDI.Controls6(i).Visible = True
                            ReDim Preserve parMenuInvisivel(VB6ArrayMethods.UBound6(parMenuInvisivel, 1) + 1)
                            parMenuInvisivel(VB6ArrayMethods.UBound6(parMenuInvisivel, 1)) = i
                        End If
                    End If
                Next i
                Exit Sub
            End If

            '+++ Retorna menus para a configuração inicial.
            j = 0
            For Each wk In glbMDI.Controls6
                For i = 1 To VB6ArrayMethods.UBound6(parMenuInvisivel, 1)
                    If j = parMenuInvisivel(i) Then
                        wk.Visible = False
                    End If
                Next i
                j = j + 1
            Next wk
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
End Class
