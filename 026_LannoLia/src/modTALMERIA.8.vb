' These routines back form controls in five ways. One draws a row of tabs on a drawable control
' and works out which tab is active. One drains pending window messages for a control. One strips
' dot separators from numeric text boxes. One removes mask dots while counting mask levels. The
' last two switch database access between shared and exclusive, using the DATABASE parameter of
' the ODBC connection string. The routines with Try blocks pass exceptions to supTrataErro and
' stop in the debugger when it returns True. The tab routine takes parActiveTab ByRef, so the
' caller keeps the chosen tab between repaints and feeds it back on the next call.
Imports Newtonsoft.Json
Imports System.Data.Odbc
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.Threading.Thread
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6DateTimeMethods
Imports VBLibrary.VB6MiscellaneousMethods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary
Imports VBLibrary.VB6NumberMethods
Imports VBLibrary.VB6Methods
Imports System.Data.SqlClient

Partial Public Module modTALMERIA

    '===============================================================================================================
    '= DESCRIÇÃO DA ROTINA                                                                                         =
    '= Esta rotina divide o form em abas de acordo com o número de itens passados                                 =
    '= PARÂMETROS : parControl->Control p/ form a ser dividido                                                    =
    '= DATA       : 27/04/2006                                                                                     =
    '===============================================================================================================
    <Obsolete()>
    Public Sub supTabDialog(ByVal parControl As Object, ByVal parItens() As String, ByRef parActiveTab As Short, ByVal parX As Integer, ByVal parY As Integer)

        '    DECLARAÇÃO DE VARIÁVEIS 
        Dim vgLargura As Short
        Dim vgCont As Integer
        Dim vgCont1 As Integer
        Dim vgCont2 As Short
        ' Pixel inset used for the slanted top corners of each tab.
        Const vgNivel3dp As Integer = 4
        Dim vgX1 As Integer
        Dim Y As Integer
        Dim i As Integer

        Try
            ' With no tab chosen yet, a call whose Y lies outside the tab strip band (rows 4 to
            ' 22) draws nothing. Once a tab is active, any Y goes through.
            If parActiveTab = 0 And (parY < 4 Or parY > 22) Then Exit Sub

            ' Every coordinate below is in pixels, so the scale mode must be switched before any
            ' drawing.
            parControl.ScaleMode = ScaleModeConstants.vbPixels

            ' Items are read from index 1 up to the upper bound, so index 0 is never drawn.
            vgCont2 = UBound6(parItens, 1)
            ' Tab width shares the drawable width minus 2 evenly, e.g. ScaleWidth 302 with 3 items
            ' gives (302 - 2) / 3 = 100 pixels, rounded on assignment to Short.
            vgLargura = (parControl.ScaleWidth - 2) / vgCont2
            ' Fills the 23-pixel strip band with the back colour, erasing the previous tab drawing
            ' before the outlines are redrawn.
            parControl.Line(GraphicsOptions.BF, 0, 0, VisualBasic6_Support.Screen6.Width - 2, 23, parControl.BackColor)
            vgX1 = 0
            For vgCont = 1 To vgCont2
                ' Each tab outline runs from row 22 up to row 8, slants in by the inset to row 4,
                ' crosses the top, slants back down and descends to row 24. vgX1 then moves to the
                ' next tab.
                parControl.Line(GraphicsOptions.None, vgX1, 22, vgX1, 8, 0)
                parControl.Line(GraphicsOptions.None, vgX1, 8, vgX1 + vgNivel3dp, 4, 0)
                parControl.Line(GraphicsOptions.None, vgX1 + vgNivel3dp, 4, vgX1 + vgLargura - vgNivel3dp, 4, 0)
                parControl.Line(GraphicsOptions.None, vgX1 + vgLargura - vgNivel3dp, 4, vgX1 + vgLargura, 8, 0)
                parControl.Line(GraphicsOptions.None, vgX1 + vgLargura, 8, vgX1 + vgLargura, 24, 0)
                vgX1 = vgX1 + vgLargura
            Next

            ' Black frame of the page body below the strip, as wide as all tabs together, which
            ' can be narrower than ScaleWidth after rounding.
            parControl.Line(GraphicsOptions.None, 0, 22, 0, parControl.ScaleHeight - 1, 0)
            parControl.Line(GraphicsOptions.None, 0, parControl.ScaleHeight - 1, vgLargura * vgCont2, parControl.ScaleHeight - 1, 0)
            parControl.Line(GraphicsOptions.None, vgLargura * vgCont2, parControl.ScaleHeight - 1, vgLargura * vgCont2, 22, 0)
            ' Two-pixel highlight on the left and two-pixel shadow on the bottom and right give
            ' the body a raised 3D look inside the black frame.
            parControl.Line(GraphicsOptions.None, 1, 22, 1, parControl.ScaleHeight - 1, SystemColorConstants.vb3DHighlight)
            parControl.Line(GraphicsOptions.None, 2, 22, 2, parControl.ScaleHeight - 1, SystemColorConstants.vb3DHighlight)
            parControl.Line(GraphicsOptions.None, 2, parControl.ScaleHeight - 2, vgLargura * vgCont2 - 1, parControl.ScaleHeight - 2, SystemColorConstants.vbButtonShadow)
            parControl.Line(GraphicsOptions.None, 3, parControl.ScaleHeight - 3, vgLargura * vgCont2 - 2, parControl.ScaleHeight - 3, SystemColorConstants.vbButtonShadow)
            parControl.Line(GraphicsOptions.None, vgLargura * vgCont2 - 1, parControl.ScaleHeight - 2, vgLargura * vgCont2 - 1, 22, SystemColorConstants.vbButtonShadow)
            parControl.Line(GraphicsOptions.None, vgLargura * vgCont2 - 2, parControl.ScaleHeight - 2, vgLargura * vgCont2 - 2, 22, SystemColorConstants.vbButtonShadow)

            If parX Then
                ' A nonzero X picks the tab under it, e.g. X 250 with width 100 gives Int(2.5) + 1
                ' = 3. X of zero keeps the tab passed in.
                parActiveTab = Int(parX / vgLargura) + 1
            End If
            If parActiveTab = 0 Then parActiveTab = 1

            ' Left pixel of the active tab, e.g. tab 3 at width 100 starts at 200. The highlight
            ' and shadow lines that follow make only this tab look raised.
            vgCont1 = (parActiveTab - 1) * vgLargura
            parControl.Line(GraphicsOptions.None, vgCont1 + 1, 22, vgCont1 + 1, 8, SystemColorConstants.vb3DHighlight)
            parControl.Line(GraphicsOptions.None, vgCont1 + 1, 8, vgCont1 + vgNivel3dp, 5, SystemColorConstants.vb3DHighlight)
            parControl.Line(GraphicsOptions.None, vgCont1 + 2, 22, vgCont1 + 2, 8, SystemColorConstants.vb3DHighlight)
            parControl.Line(GraphicsOptions.None, vgCont1 + 2, 8, vgCont1 + vgNivel3dp + 1, 5, SystemColorConstants.vb3DHighlight)
            parControl.Line(GraphicsOptions.None, vgCont1 + vgNivel3dp, 5, vgCont1 + vgLargura - vgNivel3dp, 5, SystemColorConstants.vb3DHighlight)
            parControl.Line(GraphicsOptions.None, vgCont1 + vgLargura - vgNivel3dp, 5, vgCont1 + vgLargura - 1, 8, SystemColorConstants.vbButtonShadow)
            parControl.Line(GraphicsOptions.None, vgCont1 + vgLargura - 1, 8, vgCont1 + vgLargura - 1, 24, SystemColorConstants.vbButtonShadow)
            parControl.Line(GraphicsOptions.None, vgCont1 + vgLargura - vgNivel3dp - 1, 5, vgCont1 + vgLargura - 2, 8, SystemColorConstants.vbButtonShadow)
            parControl.Line(GraphicsOptions.None, vgCont1 + vgLargura - 2, 8, vgCont1 + vgLargura - 2, 24, SystemColorConstants.vbButtonShadow)
            '  Pintando a aba ativa
            Y = 2
            ' Draws the strip's bottom edge from the body's left side to the active tab, leaving
            ' the active tab open into the body. For tab 1, i is 1 and i + 1 equals Y, so it is
            ' skipped. For tab 3 at width 100, it runs from 1 to 201.
            i = (parActiveTab - 1) * vgLargura + 1
            If Y <> i + 1 Then
                parControl.Line(GraphicsOptions.None, Y - 1, 22, i, 22, 0)
                parControl.Line(GraphicsOptions.None, Y, 23, i + 1, 23, SystemColorConstants.vb3DHighlight)
            End If

            'pintando a direita
            Y = parActiveTab * vgLargura
            i = vgLargura * vgCont2 - 2
            If Y <> i + 2 Then
                parControl.Line(GraphicsOptions.None, Y, 22, i + 1, 22, 0)
                parControl.Line(GraphicsOptions.None, Y - 1, 23, i, 23, SystemColorConstants.vb3DHighlight)
            End If

            vgCont1 = 0
            ' Centres the captions vertically in the strip: top row 4, plus 9, minus half the text
            ' height.
            parControl.CurrentY = 4 + (9 - parControl.TextHeight("X") / 2)

            For vgCont = 1 To vgCont2

                ' The active tab's caption uses the window text colour and the others use the
                ' control text colour.
                If vgCont = parActiveTab Then
                    parControl.ForeColor = SystemColors.WindowText
                Else
                    parControl.ForeColor = SystemColors.ControlText
                End If

                ' Centres the caption in its tab by moving left half its width. When the caption
                ' contains &, the width is measured on the item without its first character, so a
                ' leading marker isn't counted.
                parControl.CurrentX = vgCont1 + vgLargura / 2 - (If(InStr(Trim(parItens(vgCont)), "&") > 0, parControl.TextWidth(Trim(Right(parItens(vgCont), Len6(parItens(vgCont)) - 1))) / 2, parControl.TextWidth(Trim(parItens(vgCont))) / 2))

                ' Prints the caption one character at a time. An & is skipped by advancing i, and
                ' the character after it is printed underlined, marking the access key.
                For i = 1 To Len6(Trim(parItens(vgCont)))
                    If Mid(parItens(vgCont), i, 1) = "&" Then
                        i = i + 1
                        parControl.FontUnderline = True
                    Else
                        parControl.FontUnderline = False
                    End If
                    ' The ";" argument keeps printing on the same line, so CurrentX advances after
                    ' each character.
                    parControl.Print(Mid(parItens(vgCont), i, 1), ";")
                    ' Bold text is pulled back one pixel per character.
                    If parControl.FontBold Then parControl.CurrentX -= 1
                Next

                ' Moves to the left edge of the next tab for its caption.
                vgCont1 = vgCont1 + vgLargura
            Next

        Catch ex As Exception
            ' Errors go to supTrataErro, and Stop breaks into the debugger when it returns True.
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    '===============================================================================================================
    '= DESCRIÇÃO DA ROTINA                                                                                         =
    '= Esta rotina limpa possíveis mensagens sem retorno previsto que um componente em VB pode receber.           =
    '= A primeira execução desta rotina traz para o código a variável glbMsgWindows                               =
    '= DATA       : 15/06/2006                                                                                     =
    '===============================================================================================================
    Public Sub supTiraEventos(ByVal parCampo As Object)

        Dim vgHandle As Integer

        Try
            ' Nothing is done when supTypeOfControl rejects the argument, so hWnd is read only
            ' after that check.
            If Not supTypeOfControl(parCampo) Then Exit Sub
            vgHandle = parCampo.hWnd
            ' With a flag of 0, PeekMessage only checks whether any message of any type is queued
            ' for this window. glbMsgWindows is a shared global buffer that receives the message.
            If PeekMessage(glbMsgWindows, vgHandle, 0, 0, 0) > 0 Then
                Dim vgPeek As Integer
                Do
                    ' Removes queued messages one at a time. The loop stops when the queue is
                    ' empty or right after a WM_PAINT (&HF) has been removed, so that paint
                    ' message is consumed as well.
                    vgPeek = PeekMessage(glbMsgWindows, vgHandle, 0, 0, PM_REMOVE)
                Loop While vgPeek <> 0 And glbMsgWindows.message <> &HF
            End If

        Catch ex As Exception

            If supTrataErro(Err(), "") Then Stop

        End Try

    End Sub

    '===============================================================================================================
    '= DESCRIÇÃO DA ROTINA                                                                                         =
    '= Esta rotina é utilizada para eliminar o formato de moeda padrão dos TextBox (,)                            =
    '= Para que em caso de digitação de ponto, forme então um cálculo decimal válido                              =
    '= DATA       : 30/08/2006                                                                                     =
    '===============================================================================================================
    Public Sub supTiraFormatoNumerico(ByVal parCampo As Object)
        Dim vgTexto As String = ""
        Dim vgLetra As String = ""
        Dim i As Short

        Try
            ' Empty or blank text is left as it is.
            If Trim(parCampo.Text) = "" Then Exit Sub

            ' Only fields whose Tag begins with "N " are treated as numeric.
            If Left(Trim(parCampo.Tag), 2) <> "N " Then Exit Sub
            vgTexto = ""
            ' Drops every dot and keeps the rest, e.g. "1.234,56" becomes "1234,56".
            For i = 1 To Len6(parCampo.Text)
                vgLetra = Mid(parCampo.Text, (i), 1)
                If vgLetra <> "." Then vgTexto = vgTexto & vgLetra
            Next
            parCampo.Text = vgTexto

            ' Re-selects the field's text unless supTypeOfBravoVex accepts the control.
            If Not supTypeOfBravoVex(parCampo) Then supSelecionaCampo(parCampo)

        Catch ex As Exception

            If supTrataErro(Err(), "") Then Stop

        End Try

    End Sub

    '===============================================================================================================
    '= DESCRIÇÃO DA ROTINA                                                                                         =
    '= Esta rotina é utilizada para tirar a máscara  dos TextBox                                                  =
    '= PARÂMETROS : parString->Máscara completa                                                                   =
    '= DATA       : 27/06/2006                                                                                     =
    '===============================================================================================================
    Public Function supTiraMascara(ByVal parString As String, ByRef parNivelRetorno As Object) As String

        'DECLARAÇÃO DE VARIÁVEIS E CONSTANTES
        Dim vgRet As String
        Dim vgCount As Integer
        Dim vgNivelMascara As Integer
        Dim vgNovoTexto As String = ""

        Try
            ' Input with no dot is returned unchanged with level 1. On error the original input is
            ' returned, because vgRet is only replaced at the end.
            vgRet = parString
            parNivelRetorno = 1
            If InStr(parString, ".") Then
                vgNivelMascara = 1
                ' Trailing spaces and one trailing dot are removed first, so a closing dot does
                ' not add a level.
                parString = RTrim(parString)
                ' Caso o conteudo tenha um "." no final, tirar este
                If Mid(parString, Len6(parString), 1) = "." Then
                    parString = Mid(parString, 1, Len6(parString) - 1)
                End If
                ' Counts one level per remaining dot and keeps the other characters, e.g.
                ' "1.02.003." becomes "102003" with level 3.
                For vgCount = 1 To Len6(parString) Step 1
                    If Mid(parString, vgCount, 1) = "." Then
                        vgNivelMascara = vgNivelMascara + 1
                    Else
                        vgNovoTexto = vgNovoTexto & Mid(parString, vgCount, 1)
                    End If
                Next vgCount
                parNivelRetorno = vgNivelMascara

                vgRet = vgNovoTexto

            End If

        Catch ex As Exception

            If supTrataErro(Err(), "") Then Stop

        End Try

        Return vgRet

    End Function

    '===============================================================================================================
    '= DESCRIÇÃO DA ROTINA                                                                                         =
    '= Esta rotina é utilizada para permitir que outros usuários acessem o sistema                                =
    Public Sub supTornaAcessoCompartilhado(ByVal parTabelaDynaSet() As DAORecordset)

        'DECLARAÇÃO DE VARIÁVEIS E CONSTANTES
        Dim vgRetorno As Boolean

        ' Reads the DATABASE value from the global ODBC connection string and passes False to
        ' request shared access.
        vgRetorno = xxxExecuta_ALTER_DATABASE_SET_X_USER(supRetornaParametro(glbDataBaseODBC.Connect, "DATABASE", ""), False)

        ' Failure is reported only through a message box. The caller gets no result and this
        ' routine has no Try block.
        If Not vgRetorno Then
            supSMsgBox("Ocorreu um erro na tentativa de compartilhar o acesso ao sistema.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

    End Sub

    '===============================================================================================================
    '= DESCRIÇÃO DA ROTINA                                                                                         =
    '= Esta rotina é utilizada para permitir que SOMENTE VÁRIOS usuários acessem o sistema,                       =
    ' em detrimento de outros                                                                                     =
    '= DATA       : 07/04/2010                                                                                     =
    '===============================================================================================================
    Public Function supTornaAcessoExclusivo(ByVal parTabelaDynaSet() As DAORecordset, Optional ByVal parMensagem As String = "") As Boolean

        ' Same call with True to request exclusive access. The result becomes the function's
        ' return value.
        supTornaAcessoExclusivo = xxxExecuta_ALTER_DATABASE_SET_X_USER(supRetornaParametro(glbDataBaseODBC.Connect, "DATABASE", ""), True)

        If Not supTornaAcessoExclusivo Then
            ' A default explanation is used when the caller supplies no message. The caller still
            ' receives False.
            If parMensagem = "" Then
                parMensagem = "Este procedimento exige a exclusividade de acesso ao sistema. Há outros usuários acessando o sistema neste momento. Operação cancelada."
            End If
            supSMsgBox(parMensagem, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

    End Function

End Module
