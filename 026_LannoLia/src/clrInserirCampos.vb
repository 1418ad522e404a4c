Imports PrilaLio
Imports VBLibrary

''' <summary>
''' "Inserir campos" (frmInserirCampos): picks a field of the document's queries, and its format, for the formatter.
''' clrFormatacaoDocumento fills tvwQuerys and lstChaves: a category node has a "*" entry, a field node the key
''' query (4) + field number (4) + S/N for multiple records + DAO field type (2) + field name; each node's Tag is the
''' index of its entry. Insere leaves in glbItemSelect the document key (16 characters, which the caller drops), then
''' "code|title|Msk:format|field": code is Rep (multiple records) or Tab, the query and the field number
''' ("Tab0012_0003"), title the field's description and format the two-digit mask of supRetornaConteudoCampo.
''' Cancela leaves glbItemSelect empty.
''' </summary>
Public Class clrInserirCampos
    Inherits SUControlador

    ''' <summary>Masks of supRetornaConteudoCampo offered for each kind of field (the field's DAO type).</summary>
    Private Shared ReadOnly shaFormatosInteiros As String() = {"01;99999", "02;99.999", "03;00000", "05;####0", "14;###.##0", "15;###.##0 (negativo entre parênteses)", "08;Por extenso", "06;Sem formatação"}
    Private Shared ReadOnly shaFormatosDecimais As String() = {"10;###.##0,00", "11;###.##0,00 (negativo entre parênteses)", "16;###.##0,0", "17;###.##0,0 (negativo entre parênteses)", "12;###.##0,0000", "13;###.##0,0000 (negativo entre parênteses)", "14;###.##0", "15;###.##0 (negativo entre parênteses)", "07;Moeda", "08;Por extenso", "09;Por extenso (moeda)", "18;Sem pontuação", "06;Sem formatação"}
    Private Shared ReadOnly shaFormatosTexto As String() = {"19;Como está", "21;Maiúsculas", "22;Minúsculas"}
    Private Shared ReadOnly shaFormatosData As String() = {"31;dd/mm/aaaa", "30;dd/mm/aa", "33;dd/mmm/aaaa", "32;dd/mmm/aa", "35;dd/mês/aaaa", "34;dd/mês/aa", "48;dd de mês de aaaa", "36;Dia da semana, dd de mês de aaaa", "38;d/m/aaaa", "37;d/m/aa", "40;hh:mm", "41;hh:mm:ss", "42;hh:mm AM/PM", "43;hh:mm a/p", "44;h:m", "45;h:m:s", "46;h:m AM/PM", "47;h:m a/p"}
    Private Shared ReadOnly shaFormatosImagem As String() = {"50;Imagem"}

    Private glfColunaOrdenada As Integer

    Public Sub cmdAbandona_Click()
        glbItemSelect = ""
        Call supFechaForm(Form)
    End Sub

    Public Sub cmdInserirCampo_Click()
        Dim locIndice As Integer = zzzIndiceSelecionado()
        Dim locChave As String

        Try
            If locIndice < 0 OrElse cboFormato.ListIndex < 0 Then Exit Sub

            locChave = lstChaves.List(locIndice)
            glbItemSelect = Strings.Left(txtDocumento.Text & Space(16), 16) &
                            If(Mid(locChave, 9, 1) = "S", "Rep", "Tab") & Strings.Left(locChave, 4) & "_" & Mid(locChave, 5, 4) & "|" &
                            zzzTextoSelecionado() & "|" &
                            "Msk:" & VB6Methods.Format6(cboFormato.ItemData(cboFormato.ListIndex), "00", 0, 0) & "|" & Mid(locChave, 12)

            Call supFechaForm(Form)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>Agrupa: only the categories show.</summary>
    Public Sub cmdNiveis_000_Click()
        For Each locNo As VB6Node In tvwQuerys.Nodes
            locNo.Expanded = False
        Next
    End Sub

    ''' <summary>Expande: every field shows.</summary>
    Public Sub cmdNiveis_001_Click()
        For Each locNo As VB6Node In tvwQuerys.Nodes
            locNo.Expanded = True
        Next
    End Sub

    ''' <summary>Árvore: the fields under their queries.</summary>
    Public Sub cmdTipoVisualizacao_000_Click()
        tvwQuerys.Visible = True
        lvwCampos.Visible = False
        cmdNiveis_000.Enabled = True
        cmdNiveis_001.Enabled = True
        Call zzzHabilitaFormato()
    End Sub

    ''' <summary>Lista: every field in one list (description, query), filled from the tree.</summary>
    Public Sub cmdTipoVisualizacao_001_Click()
        Dim locItem As VB6ListItem

        lvwCampos.ListItems.Clear()
        For Each locNo As VB6Node In tvwQuerys.Nodes
            If locNo.Parent IsNot Nothing Then
                locItem = lvwCampos.ListItems.Add(, , locNo.Text, , locNo.Image)
                locItem.SubItems(1) = locNo.Parent.Text
                locItem.Tag = locNo.Tag
            End If
        Next

        lvwCampos.Left = tvwQuerys.Left
        lvwCampos.Top = tvwQuerys.Top
        lvwCampos.Width = tvwQuerys.Width
        lvwCampos.Height = tvwQuerys.Height
        lvwCampos.Visible = True
        tvwQuerys.Visible = False
        cmdNiveis_000.Enabled = False
        cmdNiveis_001.Enabled = False
        Call zzzHabilitaFormato()
    End Sub

    Public Sub Form_Activate()
        If tvwQuerys.Visible Then Call supVoltaCampo(tvwQuerys) Else Call supVoltaCampo(lvwCampos)
    End Sub

    Public Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Call supForm_KeyDown(KeyCode, Shift, Form)
    End Sub

    Public Sub Form_KeyPress(ByRef KeyAscii As Short)
    End Sub

    Public Sub Form_Load()
        Try
            Call supAtribuiIcone(Form)
            glbItemSelect = ""
            Call zzzHabilitaFormato()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub Form_Paint()
    End Sub

    Public Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
    End Sub

    ''' <summary>Sorts the list by the column clicked (the same column again keeps the order).</summary>
    Public Sub lvwCampos_ColumnClick(ByVal ColumnHeader As VB6ColumnHeader)
        Dim locColuna As Integer = ColumnHeader.Index
        Dim locItens As New List(Of String())

        If locColuna = glfColunaOrdenada Then Exit Sub
        glfColunaOrdenada = locColuna

        For Each locItem As VB6ListItem In lvwCampos.ListItems
            locItens.Add({locItem.Text, locItem.SubItems(1), CStr(locItem.Tag)})
        Next
        lvwCampos.ListItems.Clear()
        For Each locLinha In locItens.OrderBy(Function(x) x(locColuna - 1), StringComparer.CurrentCultureIgnoreCase)
            Dim locItem As VB6ListItem = lvwCampos.ListItems.Add(, , locLinha(0))
            locItem.SubItems(1) = locLinha(1)
            locItem.Tag = CInt(locLinha(2))
        Next
        Call zzzHabilitaFormato()
    End Sub

    Public Sub lvwCampos_DblClick()
        If cmdInserirCampo.Enabled Then Call cmdInserirCampo_Click()
    End Sub

    Public Sub lvwCampos_ItemClick(ByVal Item As VB6ListItem)
        Call zzzHabilitaFormato()
    End Sub

    ''' <summary>Selects the next field whose description holds the text typed (letters compared without case).</summary>
    Public Sub mskProcura_LostFocus()
        Dim locTexto As String = Trim(mskProcura.Text)

        If locTexto = "" Then Exit Sub

        If tvwQuerys.Visible Then
            For Each locNo As VB6Node In tvwQuerys.Nodes
                If locNo.Parent IsNot Nothing AndAlso InStr(1, locNo.Text, locTexto, CompareMethod.Text) > 0 Then
                    locNo.Parent.Expanded = True
                    tvwQuerys.SelectedItem = locNo
                    Exit For
                End If
            Next
        Else
            For Each locItem As VB6ListItem In lvwCampos.ListItems
                If InStr(1, locItem.Text, locTexto, CompareMethod.Text) > 0 Then
                    lvwCampos.SelectedItem = locItem
                    Exit For
                End If
            Next
        End If

        Call zzzHabilitaFormato()
    End Sub

    Public Sub tvwQuerys_Click()
        Call zzzHabilitaFormato()
    End Sub

    Public Sub tvwQuerys_DblClick()
        If cmdInserirCampo.Enabled Then Call cmdInserirCampo_Click()
    End Sub

    Public Sub tvwQuerys_KeyPress(ByRef KeyAscii As Short)
        If KeyAscii = 13 AndAlso cmdInserirCampo.Enabled Then
            KeyAscii = 0
            Call cmdInserirCampo_Click()
        End If
    End Sub

    Public Sub tvwQuerys_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short)
        Call zzzHabilitaFormato()
    End Sub

    ''' <summary>The lstChaves entry of the field selected in the view shown, or -1 (none, or a category).</summary>
    Private Function zzzIndiceSelecionado() As Integer
        Dim locTag As Object = Nothing

        If tvwQuerys.Visible Then
            If tvwQuerys.SelectedItem IsNot Nothing Then locTag = tvwQuerys.SelectedItem.Tag
        ElseIf lvwCampos.SelectedItem IsNot Nothing Then
            locTag = lvwCampos.SelectedItem.Tag
        End If

        If locTag Is Nothing OrElse Not IsNumeric(locTag) Then Return -1
        If CInt(locTag) < 0 OrElse CInt(locTag) >= lstChaves.ListCount Then Return -1
        If lstChaves.List(CInt(locTag)) = "*" Then Return -1
        Return CInt(locTag)
    End Function

    Private Function zzzTextoSelecionado() As String
        If tvwQuerys.Visible Then Return tvwQuerys.SelectedItem.Text
        Return lvwCampos.SelectedItem.Text
    End Function

    ''' <summary>Offers the formats of the selected field's type; with no field selected nothing can be inserted.</summary>
    Private Sub zzzHabilitaFormato()
        Dim locIndice As Integer = zzzIndiceSelecionado()
        Dim locFormatos As String()

        cboFormato.Clear()

        If locIndice >= 0 Then
            Select Case Val(Mid(lstChaves.List(locIndice), 10, 2))
                Case 1, 2, 3, 4
                    locFormatos = shaFormatosInteiros
                Case 5, 6, 7, 19, 20, 21
                    locFormatos = shaFormatosDecimais
                Case 8, 22, 23
                    locFormatos = shaFormatosData
                Case 9, 11, 17
                    locFormatos = shaFormatosImagem
                Case Else
                    locFormatos = shaFormatosTexto
            End Select

            For Each locFormato In locFormatos
                cboFormato.AddItem(Mid(locFormato, 4), -1)
                cboFormato.ItemData(cboFormato.NewIndex) = CInt(Strings.Left(locFormato, 2))
            Next
            cboFormato.ListIndex = 0
        End If

        cboFormato.Enabled = (locIndice >= 0)
        lblFormato.Enabled = (locIndice >= 0)
        cmdInserirCampo.Enabled = (locIndice >= 0)
    End Sub

#Region "Generated by SU Wizard"
    Public Sub New(parform As ISUForm)
        MyBase.New(parform)
    End Sub
    Public lstChaves As SUListBox
    Public cmdAbandona As SUCommandButton
    Public cmdInserirCampo As SUCommandButton
    Public tvwQuerys As SUTreeView
    Public lvwCampos As SUListView
    Public cboFormato As SUComboBox
    Public cmdNiveis_000 As SUFocusButton
    Public cmdNiveis_001 As SUFocusButton
    Public cmdTipoVisualizacao_000 As SUFocusButton
    Public cmdTipoVisualizacao_001 As SUFocusButton
    Public mskProcura As BravoVex
    Public lblFormato As SULabel
    Public txtnmDocumento As SUTextBox
    Public txtDocumento As SUTextBox
    Public txtnmAplicacao As SUTextBox
#End Region
End Class
