' Builds a permissions grid with one row per menu of the main MDI form, plus a tag list and a
' submenu-flag list kept in step with it by index. A first pass collects menu tags into
' lstTagMenu. A second pass walks the menu tree and adds indented grid rows. A third pass matches
' tags back to the menu controls, blanks hidden menus and their children, and then removes the
' blank entries from all three lists. A tag starting with "@" marks where custom report categories
' and reports are inserted in both the tag pass and the menu pass, so both passes must insert the
' same entries in the same order.
Imports VBLibrary
Imports VBLibrary.MSFlexGridLib

Partial Public Class frmMontaMenus

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Grid row r (counted from 1) pairs with lstTagMenu and lstMenu index r-1, because row 0 is
    ''' the header; every step below relies on that offset.
    ''' </summary>
    Private Sub Form_Load() Handles Me.Load
        Try

            Dim i As Integer
            Dim J As Integer
            Dim K As Integer
            Dim L As Integer
            Dim Dados() As Short
            Dim menus As VB6ControlCollection
            Dim menu As VB6Menu
            Dim MenuTag As String

            Me.Height = 0
            Me.Width = 0

            With grdPermissões

                .Row = 0
                .Col = 0
                .Text = "Menu"
                .ColWidth(0) = 5705

                .Col = 1
                .Text = "Tem acesso"
                .ColWidth(1) = 900

                .Col = 2
                .Text = "Grava"
                .ColWidth(2) = 480

                .Col = 3
                .Text = "Exclui"
                .ColWidth(3) = 480

                .Col = 4
                .Text = "Com autorização"
                .ColWidth(4) = 1230

                .Col = 5
                .Text = "Usuário autorizador"
                .ColWidth(5) = 4455


                ' Column 1 stays current so that zzzAdicionaMenu writes "Sim" into the "Tem
                ' acesso" cell of each new row.
                .Col = 1

                menus = glbMDI.Controls6
                For i = 0 To menus.Count - 1

                    menu = TryCast(menus.Item(i), VB6Menu)
                    If menu Is Nothing = False Then

                        MenuTag = menu.Tag

                        ' For an "@" tag, the report tags are added before this menu's own tag, in
                        ' the same order the menu pass later uses for its rows.
                        If Strings.Left(MenuTag, 1) = "@" Then
                            zzzIncluiMenusTag()
                            zzzIncluiRelatoriosEspecificos(1)
                            MenuTag = Mid(MenuTag, 2)
                        End If

                        lstTagMenu.AddItem(MenuTag)

                    End If
                Next

                Call supTornaMenuVisivel(Dados, (True))

                For Each item As Object In supMenuPrincipal(glbMDI).Items

                    Dim menuItem As VB6Menu = TryCast(item, VB6Menu)
                    If menuItem Is Nothing = False Then
                        ' .Row is the last row added, so List(rowAtual) holds the tag of the next
                        ' entry; an "@" there means the report rows must be added before this
                        ' menu.
                        Dim rowAtual As Short = CInt(.Row)
                        If Strings.Left(lstTagMenu.List(rowAtual), 1) = "@" Then
                            lstTagMenu.List(rowAtual) = Mid(lstTagMenu.List(rowAtual), 2)
                            zzzIncluiMenusMenu()
                            zzzIncluiRelatoriosEspecificos(2)
                        End If

                        zzzAdicionaMenu(menuItem.Text, 0, menuItem.HasDropDownItems)
                        If menuItem.HasDropDownItems Then zzzAdicionaMenusInferiores(menuItem, 1)
                    End If
                Next

                Call supTornaMenuVisivel(Dados, (False))

                ' K counts non-separator menu controls and L counts list entries skipped because
                ' no control matches them, so K+L-1 is the list index and K+L the grid row of the
                ' current control.
                For J = 0 To menus.Count - 1

                    If TypeOf (menus.Item(J)) Is VB6Menu Then
                        menu = TryCast(menus.Item(J), VB6Menu)

                        If menu Is Nothing = False Then
                            If menu.Caption <> "-" Then

                                MenuTag = CStr(menu.Tag)

                                K = K + 1

                                If Replace(MenuTag, "@", "") = lstTagMenu.List(K + L - 1) Then

                                    .Col = 0
                                    .Row = (K + L)

                                    ' A hidden menu's tag is blanked, together with the tags of
                                    ' the following rows that are indented deeper. Leading spaces
                                    ' give the level: 0, 5 and 10 spaces give (0-1)\2=0, 4\2=2 and
                                    ' 9\2=4, so a hidden level-1 menu (2) blanks the level-2 rows
                                    ' after it and stops at the next row of level 1 or 0.
                                    If Not CBool(menu.Visible) Then

                                        lstTagMenu.List(K + L - 1) = ""

                                        Dim nivel As Integer = (VB6Methods.Len6(.Text) - VB6Methods.Len6(LTrim(.Text)) - 1) \ 2

                                        For m As Integer = .Row + 1 To CShort(.Rows) - 1

                                            .Row = m

                                            If (VB6Methods.Len6(.Text) - VB6Methods.Len6(LTrim(.Text)) - 1) \ 2 <= nivel Then Exit For

                                            lstTagMenu.List(m - 1) = ""

                                        Next

                                    End If

                                ElseIf lstTagMenu.List(K + L - 1) <> "" Then
                                    ' A mismatch means that list entries with no menu control,
                                    ' such as report entries, lie in between; L grows until the
                                    ' control's tag is found. A control whose entry is already
                                    ' blank is passed over.
                                    Do
                                        L = L + 1
                                    Loop While Replace(MenuTag, "@", "") <> lstTagMenu.List(K + L - 1)
                                End If
                            End If
                        End If
                    End If
                Next

                ' The For bound is fixed when the loop starts, so the explicit exit guards against
                ' the shrinking list. After a removal, N steps back so the entry that moved into
                ' slot N is also checked. Grid row N+1 is removed because of the header row.
                For N = 0 To lstTagMenu.ListCount - 1
                    If N > lstTagMenu.ListCount - 1 Then Exit For
                    If lstTagMenu.List(N) = "" Then
                        lstMenu.RemoveItem(N)
                        lstTagMenu.RemoveItem(N)
                        grdPermissões.RemoveItem(N + 1)
                        N = N - 1
                    End If
                Next

                .Col = 0
                .Row = 1
                .FixedRows = 1

                .ColAlignment(1) = AlignmentSettings.flexAlignLeftBottom
                .ColAlignment(2) = AlignmentSettings.flexAlignLeftBottom
                .ColAlignment(3) = AlignmentSettings.flexAlignLeftBottom
                .ColAlignment(4) = AlignmentSettings.flexAlignLeftBottom

            End With


        Catch ex As Exception
            Call supTrataErro(Err, "")
        End Try

    End Sub

    ''' <summary>
    ''' Each category is added before its reports, so the tag pass and the menu pass produce entries
    ''' in the same order; parServico chooses which list receives them.
    ''' </summary>
    Private Sub zzzAdicionaCategorias(ByVal parServico As Short, ByVal parCategorias As System.Collections.IEnumerable)
        For Each Categoria In parCategorias
            zzzAdicionaItem(parServico, Categoria, True)
            For Each relatorio In Categoria.Reports
                zzzAdicionaItem(parServico, relatorio, False)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Service 1 adds the object's Id to the tag list. Otherwise its Name becomes a grid row at
    ''' level 1 for a category, which counts as a submenu, or at level 2 for a report.
    ''' </summary>
    Private Sub zzzAdicionaItem(ByVal parServico As Short, ByVal parObjeto As Object, ByVal parEhCategoria As Boolean)
        If parServico = 1 Then 'Monta tags
            zzzAdicionaTag(parObjeto.Id)
        Else
            zzzAdicionaMenu(parObjeto.Name, If(parEhCategoria, 1, 2), parEhCategoria)
        End If
    End Sub

    ''' <summary>
    ''' Appends "Sim" or "Não" to lstMenu by submenu flag and a grid row indented five spaces per
    ''' level, then moves to that row and writes "Sim" into the current column.
    ''' </summary>
    Private Sub zzzAdicionaMenu(ByVal parCaption As String, ByVal parNivel As Short, ByVal parSubMenu As Boolean)
        parCaption = zzzRetiraAmpersand(parCaption)
        lstMenu.AddItem(If(parSubMenu, "Sim", "Não"))
        With grdPermissões
            .AddItem(Space(parNivel * 5) & parCaption)
            .Row += 1
            .Text = "Sim"
        End With
    End Sub

    ''' <summary>
    ''' Recurses depth first, so each child row directly follows its parent one level deeper; items
    ''' that are not VB6Menu get no row.
    ''' </summary>
    Private Sub zzzAdicionaMenusInferiores(ByVal parMenu As VB6Menu, ByVal parNivel As Short)
        For Each item As System.Windows.Forms.ToolStripItem In parMenu.DropDownItems
            Dim menu As VB6Menu = TryCast(item, VB6Menu)
            If menu IsNot Nothing Then
                Dim temFilhos = menu.HasDropDownItems
                zzzAdicionaMenu(item.Text, parNivel, temFilhos)
                If temFilhos Then zzzAdicionaMenusInferiores(menu, parNivel + 1)
            End If
        Next

    End Sub

    Private Sub zzzAdicionaTag(ByVal parTag As String)
        lstTagMenu.AddItem(parTag)
    End Sub

    Private Sub zzzIncluiMenusMenu()
        glbGenericas.SuporteVB6.IncluiMenus("Menu")
    End Sub

    Private Sub zzzIncluiMenusTag()
        glbGenericas.SuporteVB6.IncluiMenus("Tag")
    End Sub

    ''' <summary>
    ''' Loads the report list through a late-bound COM object created by ProgID. It passes the
    ''' connection string without a leading "ODBC;", matched case-insensitively, and the first two
    ''' characters of SiglaSistema. Any exception is discarded, so whatever entries were added
    ''' before it remain.
    ''' </summary>
    Private Sub zzzIncluiRelatoriosEspecificos(ByVal parServico As Short)
        Try
            Dim relatorios = CreateObject("Torravo.DevReport.Interop.ReportWindow")
            Dim connection = glbDataBaseODBC.Connect

            If UCase(Strings.Left(connection, 5)) = "ODBC;" Then connection = Mid(connection, 6)

            relatorios.SetMainConnection(Strings.Left(glbGenericas.SiglaSistema, 2), connection)
            Dim lista = relatorios.GetReportList()
            ' Only the first report tag gets the "@" prefix, which the menu pass detects and
            ' strips; once an "@" entry is in the list, later calls add the tag without it.
            If (parServico = 1) Then
                Dim tag = "@"
                For i = 0 To lstTagMenu.ListCount - 1
                    If Strings.Left(lstTagMenu.List(i), 1) = "@" Then
                        tag = ""
                        Exit For
                    End If
                Next
                zzzAdicionaTag(tag & "frmRelatoriosCustomizado")
            Else
                zzzAdicionaMenu("Relatórios Customizados", 0, True)
            End If
            zzzAdicionaCategorias(parServico, lista)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only the first "&amp;" is removed: "&amp;Cadastros" gives "Cadastros" and "A &amp;&amp; B"
    ''' gives "A &amp; B".
    ''' </summary>
    Private Function zzzRetiraAmpersand(ByVal parString As String) As String
        If InStr(parString, "&") > 0 Then parString = Replace(parString, "&", "", 1, 1)
        zzzRetiraAmpersand = parString
    End Function

End Class
