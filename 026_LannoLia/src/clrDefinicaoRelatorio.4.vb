' Event handlers for a report-definition screen. The second and third title fields show a 1-based
' caret position in mskPos2 and mskPos3 on key and mouse events, sharing glfSelStart as the point
' where a selection began. F3 or the field button opens the macro list. Leaving the column title
' widens the column size. The document-type button fills its field from a list loaded once and
' shown through the glb query globals. Deletion removes the report's columns and parameters in one
' transaction.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Newtonsoft.Json
Imports PrilaLio
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6Constants
Imports VBLibrary.VB6Common
Imports VBLibrary.VB6RegistrosMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.WindowsAPI
Imports System.IO.File
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports OfficeOpenXml

Partial Public Class clrDefinicaoRelatorio
    Inherits SUControlador

    Public WithEvents sbbButtonBar As ISUButtonBar

    Public WithEvents mskDescricao As ISUMask

    Public WithEvents trgSequenciaPCL As ISUGrid

    ''' <summary>
    ''' Shows the 1-based caret position of mskTitulo2 while it has focus; mskPos3 does the same for
    ''' mskTitulo3.
    ''' </summary>
    Public WithEvents mskPos2 As ISUMask

    Public WithEvents mskPos3 As ISUMask

    Public WithEvents mskWUploadPCL As ISUMask

    Public Sub mskTitulo2_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            With CType(mskTitulo2, BravoVex)

                ' Shift pressed with no selection yet: record the caret as the selection anchor
                ' before Shift+arrow starts extending it.
                If Shift = 1 And .TextBox.SelLength = 0 Then
                    glfSelStart = .TextBox.SelStart
                End If

                If KeyCode = vbKeyF3 Then
                    zzzApresentarMacros("TITULO-2")
                End If


                ' Reports the selection's moving end. Example: SelStart 4, SelLength 3, anchor 4
                ' gives 4+3+1 = 8; with anchor 7 the selection grew leftward, giving 4+0+1 = 5.
                If .TextBox.SelLength = 0 Then
                    mskPos2.Text = (.TextBox.SelStart + 1)
                Else
                    mskPos2.Text = (.TextBox.SelStart + If(glfSelStart <= .TextBox.SelStart, .TextBox.SelLength, 0) + 1)
                End If


            End With

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try


    End Sub

    Public Sub mskTitulo2_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            With CType(mskTitulo2, BravoVex)

                If .TextBox.SelLength = 0 Then

                    mskPos2.Text = (.TextBox.SelStart + 1)

                Else

                    mskPos2.Text = (.TextBox.SelStart + If(glfSelStart <= .TextBox.SelStart, .TextBox.SelLength, 0) + 1)

                End If

            End With

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try


    End Sub

    Public Sub mskTitulo2_Leave()

        Try

            ' Cleared on leave so the position is shown only for the focused field.
            mskPos2.Text = ""
            supValidaCampo(mskTitulo2)

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try


    End Sub

    Public Sub mskTitulo2_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Try

            ' A plain click sets a new anchor; a Shift+click keeps the old one so the selection
            ' can be extended from it.
            If Shift <> vbShiftMask AndAlso supAmbienteDesktop() Then

                glfSelStart = mskTitulo2.TextBox.SelStart

            End If


        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try


    End Sub


    Public Sub mskTitulo2_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Try

            If supAmbienteDesktop() Then

                mskPos2.Text = (mskTitulo2.TextBox.SelStart + If(glfSelStart <= mskTitulo2.TextBox.SelStart, mskTitulo2.TextBox.SelLength, 0) + 1)

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try



    End Sub

    Public Sub mskTitulo3_ButtonClick()
        ' On desktop the button goes through KeyDown with F3, so the position field is refreshed
        ' as well as the macros opened.
        If supAmbienteDesktop() Then
            mskTitulo3_KeyDown(vbKeyF3, 0)
        Else
            zzzApresentarMacros("TITULO-3")
        End If
    End Sub

    Public Sub mskTitulo3_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)


        Try

            With CType(mskTitulo3, BravoVex)

                If Shift = 1 And .TextBox.SelLength = 0 Then
                    glfSelStart = .TextBox.SelStart
                End If

                If KeyCode = vbKeyF3 Then
                    zzzApresentarMacros("TITULO-3")
                End If

                If .TextBox.SelLength = 0 Then
                    mskPos3.Text = (.TextBox.SelStart + 1)
                Else
                    mskPos3.Text = (.TextBox.SelStart + If(glfSelStart <= .TextBox.SelStart, .TextBox.SelLength, 0) + 1)
                End If

            End With

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Public Sub mskTitulo3_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            With CType(mskTitulo3, BravoVex)

                If .TextBox.SelLength = 0 Then
                    mskPos3.Text = (.TextBox.SelStart + 1)
                Else
                    mskPos3.Text = (.TextBox.SelStart + If(glfSelStart <= .TextBox.SelStart, .TextBox.SelLength, 0) + 1)
                End If

            End With

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try
    End Sub

    Public Sub mskTitulo3_Leave()
        Try
            mskPos3.Text = ""
            supValidaCampo(mskTitulo3)
        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try
    End Sub

    Public Sub mskTitulo3_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Try

            If Shift <> vbShiftMask AndAlso supAmbienteDesktop() Then

                glfSelStart = mskTitulo3.TextBox.SelStart

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Public Sub mskTitulo3_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Try

            If supAmbienteDesktop() Then

                mskPos3.Text = (mskTitulo3.TextBox.SelStart + If(glfSelStart <= mskTitulo3.TextBox.SelStart, mskTitulo3.TextBox.SelLength, 0) + 1)

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Public Sub mskTituloCol_Enter()

        zzzAtivaTab(2)

    End Sub

    Public Sub mskTituloCol_Leave()

        Try

            ' Stops when validation fails or the title is blank, leaving the size untouched.
            If Not supValidaCampo(mskTituloCol) Then
                Exit Sub
            End If

            If Trim(mskTituloCol.Text) = "" Then
                Exit Sub
            End If

            ' The column size is never left below the title length. Example: title "Valor Total"
            ' (11) with size 8 becomes 11. A non-numeric size makes CShort throw, which goes to
            ' supTrataErro.
            If Trim(mskTamCol.Text) = "" Then
                mskTamCol.Text = Len6(mskTituloCol.Text)
            End If

            If CShort(mskTamCol.Text) < Len6(mskTituloCol.Text) Then
                mskTamCol.Text = Len6(mskTituloCol.Text)
            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try


    End Sub

    Public Sub mskTpDocumentoGD_ButtonClick()

        Try

            ' The list is fetched only on the first click and reused afterwards.
            If glfTiposDocumentoGD Is Nothing Then
                Dim objGestaoDocumentos = New LannoLia.clsGestaoDocumentos()
                glfTiposDocumentoGD = objGestaoDocumentos.ListaAssunto()
            End If

            ' These globals configure the lookup done by supConsultaTabelaContainer, so they must
            ' be set before that call.
            glbConnect = glbDataBaseODBC.Connect

            glbTituloConsulta = "Tipos de Documento"
            glbNomeTabela = ""
            glbCampo = "[id_assunto] @[assunto]"
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = "10 @30"
            glbRetorno = "[id_assunto] [assunto]"

            supConsultaTabelaContainer(glfTiposDocumentoGD, 0)

            ' An empty glbItemSelect means nothing was chosen and the field keeps its value.
            If glbItemSelect <> "" Then

                mskTpDocumentoGD.Text = supRetiraRetorno()
                mskTpDocumentoGD.Description = glbItemSelect
                ' Reset so a later lookup does not see this selection again.
                glbItemSelect = Null6
                supProximoCampo(Me.Form)

            End If


        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Public Sub mskWUploadPCL_Leave()
        If supValidaCampo(mskWUploadPCL) Then
            ' Checks the macro position against column 2 of the grid's current row, then sends the
            ' value through the grid's own validation for column 5 of that row.
            zzzVerificaPosicaoMacro(mskWUploadPCL.Text, trgSequenciaPCL.ColumnText(2))
            trgSequenciaPCL_CellValidate(trgSequenciaPCL.RowIndex, 5, mskWUploadPCL.Text, False)
        End If
    End Sub

    Public Sub sbbButtonBar_Exclui()

        Try

            Dim lflCodigo As Integer

            ' Three checks run in order; declining the confirmation returns focus to the
            ' description field.
            If Not supPermiteExclusao(Form, False, True) Then
                Exit Sub
            End If

            If Not supConfirmaExclusao Then
                supVoltaCampo(mskDescricao)
                Exit Sub
            End If

            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then
                Exit Sub
            End If

            ' Val yields 0 for a non-numeric code.
            lflCodigo = Val(mskCodigo.Text)

            ' Both deletions share one transaction: if either reports failure the whole delete is
            ' rolled back, and the form is cleared only after the commit.
            supBeginTrans()

            If Not xxxExclui_ColunasRelatorio(lflCodigo) Then
                supRollback()
                Exit Sub
            End If

            If Not xxxExclui_ParametrosRelatorio(lflCodigo) Then
                supRollback()
                Exit Sub
            End If

            supCommitTrans()

            supLimpaForm(Form)

        Catch ex As Exception

            If supTrataErro(Err, "") Then Stop

        End Try


    End Sub

End Class
