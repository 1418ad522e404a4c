' Fills a fixed set of menu entries on the main MDI window with the external programs registered
' for the running executable, and starts one of those programs by number or runs a literal command
' line. GeraMenus reads up to ten ProgramaExterno rows for this EXE name and labels menu slots 2
' to 10 from them. ExecutaProgramaExterno maps a numeric argument back to a cdProgramaExterno and
' can append a timestamp/user/EXE string, plain or hashed, before launching the command with
' Shell. The two remaining procedures open the shared frmProgramasExternos modally, in add mode or
' in "more programs" mode.
Imports System.Runtime.InteropServices
Imports VBLibrary


<ProgId("dorsaBex.clsProgramaExterno")> _
<VB6ObjectAttribute("dorsaBex.clsProgramaExterno")>
Public Class clsProgramaExterno


    ''' <summary>
    ''' Returns True only when the MDI window and its menu array exist and at least one program row
    ''' was found. In every other case, including errors, it returns False and leaves the program
    ''' entries hidden.
    ''' </summary>
    Friend Function GeraMenus() As Boolean

        Const cintMaximoProgramas As Short = 10

        Dim lngMenu As Object = Nothing
        Dim rdcProgramas As DAORecordset = Nothing
        Dim intIndice As Short


        Try

            If Not supTemMDI() Then
                Return False
            End If

            ' Menus are reached late-bound through CObj, so a form without mnuProgramaExterno
            ' throws; the empty Catch turns that into lngMenu staying Nothing and the early False
            ' below.
            Try
                lngMenu = CObj(glbMDI).mnuProgramaExterno
            Catch
            End Try

            If lngMenu Is Nothing Then
                Return False
            End If

            ' Entry _001 is hidden up front and shown again only once at least one program row
            ' exists.
            Try
                CObj(glbMDI).mnuProgramaExterno_001.Visible = False
            Catch
            End Try


            ' Hides slots 2 to 11 before filling, so entries from an earlier call do not linger
            ' when fewer programs are returned.
            For intIndice = 2 To cintMaximoProgramas + 1
                lngMenu(intIndice).Visible = False
            Next

            ' The EXE name goes through supDuplicaApostrofo before being placed in quotes, so a
            ' name containing an apostrophe still produces valid SQL. TOP 10 with
            ' cintMaximoProgramas = 10 bounds the loop below.
            If Not supConsultaSQL("SELECT TOP 10 cdProgramaExterno, dsProgramaExterno, dsLinhaComando" & " FROM ProgramaExterno" & " WHERE nmExecutavel = '" & supDuplicaApostrofo(glbObjetoApp.EXEName) & "'" & " ORDER BY cdProgramaExterno", enuOrigemDados.OrigemLocal, Nothing, rdcProgramas) Then
                Return False
            End If

            If rdcProgramas.EOF Then
                rdcProgramas.Close()
                Return False
            End If

            Try
                CObj(glbMDI).mnuProgramaExterno_001.Visible = True
            Catch
            End Try

            ' Slot i shows program i-1 with accelerator &(i-1). Ten rows fill slots 2 to 10 as "&1
            ' - ..." through "&9 - ...", and the tenth row only makes slot 11 visible without
            ' changing its caption.
            intIndice = 2
            While Not rdcProgramas.EOF
                If intIndice < cintMaximoProgramas + 1 Then
                    lngMenu(intIndice).Caption = "&" & intIndice - 1 & " - " & rdcProgramas("dsProgramaExterno").Value
                    lngMenu(intIndice).Visible = True
                Else
                    lngMenu(cintMaximoProgramas + 1).Visible = True
                End If
                intIndice = intIndice + 1
                rdcProgramas.MoveNext()
            End While

            rdcProgramas.Close()

            Return True

        Catch ex As Exception
            supTrataErro(Err, "")
            Return False
        End Try


    End Function
    ''' <summary>
    ''' A numeric argument is taken as a menu slot and looked up as cdProgramaExterno = slot - 1, so
    ''' 3 looks up code 2. Any other argument is used directly as the command line. Returns True
    ''' unless an exception occurs, even when no command is found.
    ''' </summary>
    Public Function ExecutaProgramaExterno(parIndiceOuComando) As Boolean

        Dim lngNome As String = ""
        Dim strPrograma As String = ""

        Try

            If VB6Methods.IsNumeric6(parIndiceOuComando) Then

                strPrograma = supValorSQL("SELECT dsLinhaComando FROM ProgramaExterno" &
                                          " WHERE cdProgramaExterno = " & CShort(parIndiceOuComando) - 1 &
                                          " AND nmExecutavel = '" & supDuplicaApostrofo(glbObjetoApp.EXEName) & "'", enuOrigemDados.OrigemLocal, Nothing, "dsLinhaComando", "")


                ' When the command contains <PARAMETROS_SISTEMA>, a string "current time|user
                ' code|EXE name" is appended in place of the tag.
                If supInStr(strPrograma, "<PARAMETROS_SISTEMA>") = True Then
                    lngNome = CStr(Now()) & "|" & glbCdUsuario & "|" & glbObjetoApp.EXEName

                    ' With the combined tag "<PARAMETROS_SISTEMA><DESCRIPTOGRAFADO>", that exact
                    ' pair is removed and the string is appended as plain text. Otherwise only
                    ' <PARAMETROS_SISTEMA> is removed and the string is passed through
                    ' supCriptografaMD5 first. Both Replace calls compare case-insensitively.
                    If supInStr(strPrograma, "<DESCRIPTOGRAFADO>") Then
                        strPrograma = Replace(strPrograma, "<PARAMETROS_SISTEMA><DESCRIPTOGRAFADO>", "", 1, -1, CompareMethod.Text)
                    Else
                        strPrograma = Replace(strPrograma, "<PARAMETROS_SISTEMA>", "", 1, -1, CompareMethod.Text)
                        lngNome = supCriptografaMD5(lngNome, "<PARAMETROS_SISTEMA>")
                    End If
                    strPrograma = strPrograma & lngNome
                End If

            Else
                strPrograma = parIndiceOuComando
            End If


            ' An empty command, such as an unknown code for which supValorSQL returns its ""
            ' default, launches nothing but still reports True.
            If strPrograma <> "" Then
                Shell(strPrograma, AppWinStyle.NormalFocus)
            End If

            Return True

        Catch ex As Exception
            ' Stop breaks into the debugger only when supTrataErro returns True; either way the
            ' call reports False.
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try

    End Function

    Sub AdicionaProgramaExterno()

        Try
            ' Configures the shared frmProgramasExternos for adding and shows it modally, so this
            ' call returns only after the window closes.
            With frmProgramasExternos
                .TipoJanela = enuTipoJanela.suAdiciona
                .sbbButtonBar.HelpContextID = 990250000
                .tvwProgramas.HelpContextID = 990250000
                .Caption = "Adicionar Programa"
                .Show(1)
            End With

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Sub ApresentaMaisProgramasExternos()

        Try

            ' Same form as AdicionaProgramaExterno, opened modally in suMais mode with its own
            ' help context and caption.
            With frmProgramasExternos
                .TipoJanela = enuTipoJanela.suMais
                .sbbButtonBar.HelpContextID = 990250001
                .tvwProgramas.HelpContextID = 990250001
                .Caption = "Mais Programas"
                .Show(1)
            End With

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

End Class
