Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports PrilaLio
Imports VB = Microsoft.VisualBasic

Partial Public Module modTALMERIA

    ''' <summary>
    ''' Key-press filter for a masked field. KeyAscii is passed by reference: setting it to 0
    ''' cancels the key, otherwise the uppercased code is left for the control to insert. Mask
    ''' characters: "#" digit, "A" letter, "X" digit or letter, "." separator that is added
    ''' automatically.
    ''' </summary>
    Public Sub supDigitaMascara(ByVal parCampo As Object, ByRef KeyAscii As Short, ByVal parMascara As String)

        Dim CampoAux As Object
        Dim PosSelStart As Short
        Dim StartTemp As Short

        Try

            '.Somente se o campo for de digitacao
            If Not modGenericas.supTypeOfControl(parCampo) Then Exit Sub

            '.Define o nome do campo de digitacao auxiliar
            If modGenericas.supTypeOfBravoVex(parCampo) Then
                ' For BravoVex controls the text, caret and selection are read from and written to
                ' their TextBox, not to the control itself.
                CampoAux = parCampo.TextBox 'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Else
                CampoAux = parCampo
            End If

            ' Backspace is done entirely here, so the control never deletes on its own. The
            ' character left of the caret is removed and the rest is re-masked. With "12.34" and
            ' the caret after "3", the text becomes "12.4" before re-masking, and the caret moves
            ' back one.
            If KeyAscii = System.Windows.Forms.Keys.Back Then

                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If VBLibrary.VB6Methods.Len6(CampoAux.Text) > 0 Then

                    'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If VBLibrary.VB6Methods.Len6(CampoAux.SelText) = VBLibrary.VB6Methods.Len6(CampoAux.Text) Then
                        ' Whole text selected: the field is emptied and nothing is re-masked.
                        CampoAux.Text = ""
                        KeyAscii = 0
                        Exit Sub
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    ElseIf CampoAux.SelStart < 1 Or CampoAux.SelLength > 1 Or (CampoAux.SelText = "." And VBLibrary.VB6Methods.Len6(CampoAux.Text) <> CampoAux.SelStart) Then
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        KeyAscii = 0
                        ' Refused with a beep when the caret is at the start, more than one
                        ' character is selected, or a separator dot is selected.
                        VB.Beep()
                        Exit Sub
                    Else
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        StartTemp = CampoAux.SelStart + CampoAux.SelLength
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CampoAux.Text = Left(CampoAux.Text, StartTemp - 1) & Right(CampoAux.Text, VBLibrary.VB6Methods.Len6(CampoAux.Text) - StartTemp)
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CampoAux.Text <> "" Then
                            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CampoAux.Text = supEditaMascara(supTiraMascara(CampoAux.Text, PosSelStart), parMascara)
                            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CampoAux.SelStart = StartTemp - 1
                        End If
                    End If
                End If
                ' Reached by every backspace path that did not exit earlier; zeroing here keeps
                ' the control from deleting a second character.
                KeyAscii = 0
                Exit Sub

            ElseIf KeyAscii = 255 Then

                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If VBLibrary.VB6Methods.Len6(CampoAux.Text) > 0 Then

                    'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If VBLibrary.VB6Methods.Len6(CampoAux.SelText) = VBLibrary.VB6Methods.Len6(CampoAux.Text) Then
                        ' Key code 255 takes the same route as backspace but removes the character
                        ' right of the caret; a full selection is cleared the same way.
                        CampoAux.Text = ""
                        KeyAscii = 0
                        Exit Sub
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    ElseIf CampoAux.SelStart >= VBLibrary.VB6Methods.Len6(CampoAux.Text) Or CampoAux.SelLength > 1 Or Mid(CampoAux.Text, CampoAux.SelStart + 1, 1) = "." Then
                        ' Refused when the caret is at the end, more than one character is
                        ' selected, or the character right of the caret is a separator dot.
                        ' Otherwise the caret stays where it was after the text is rebuilt.
                        KeyAscii = 0
                        VB.Beep()
                        Exit Sub
                    Else
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        StartTemp = CampoAux.SelStart
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CampoAux.Text = Left(CampoAux.Text, CampoAux.SelStart) & Right(CampoAux.Text, VBLibrary.VB6Methods.Len6(CampoAux.Text) - CampoAux.SelStart - 1)
                        'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CampoAux.Text <> "" Then
                            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CampoAux.Text = supEditaMascara(supTiraMascara(CampoAux.Text, PosSelStart), parMascara)
                            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CampoAux.SelStart = StartTemp
                        End If
                    End If
                End If
                KeyAscii = 0
                Exit Sub

            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If CampoAux.SelText <> "" Then
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CampoAux.SelText = ""
            End If

            ' Uppercasing lets lowercase letters pass the "A" and "X" lists below, which hold
            ' capitals only, and the field always receives capitals. Any selection was removed
            ' just above, so the key replaces it.
            KeyAscii = Asc(UCase(VBLibrary.VB6VariantMethods.Chr6(KeyAscii)))

            '.Define a mascara que sera utilizada para validar a digitacao
            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Select Case Mid(parMascara, If(Mid(parMascara, CampoAux.SelStart + 1, 1) = ".", CampoAux.SelStart + 1, CampoAux.SelStart) + 1, 1)
                ' The mask slot is read one past the caret because Mid is 1-based. If the caret
                ' sits on a separator, the slot after it is used: with mask "##.##" and the caret
                ' at 2, position 3 is "." so position 4 ("#") decides.
                Case "#"
                    If InStr("0123456789", VBLibrary.VB6VariantMethods.Chr6(KeyAscii)) <> 0 Then
                        '.Permite apenas os numeros
                    Else
                        KeyAscii = 0
                        Exit Sub
                    End If
                Case "A"
                    If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", VBLibrary.VB6VariantMethods.Chr6(KeyAscii)) <> 0 Then
                        '.Permite apenas as letras
                    Else
                        KeyAscii = 0
                        Exit Sub
                    End If
                Case "X"
                    If InStr("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", VBLibrary.VB6VariantMethods.Chr6(KeyAscii)) <> 0 Then
                        '.Permite qualquer caracter alfanumerico
                    Else
                        KeyAscii = 0
                        Exit Sub
                    End If
                ' Any other mask character, and the empty string past the end of the mask, lets
                ' the key through; the length check below still stops overflow. "0" counts as a
                ' slot in supEditaMascara but is not filtered here.
                Case Else

            End Select

            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If VBLibrary.VB6Methods.Len6(CampoAux.Text) > VBLibrary.VB6Methods.Len6(parMascara) - 1 Then
                ' Text already as long as the mask takes no more keys. With "##.##" (5
                ' characters), a field holding 4 characters still accepts one more.
                KeyAscii = 0
                Exit Sub
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf VBLibrary.VB6Methods.Len6(CampoAux.Text) > CampoAux.SelStart Then
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                StartTemp = CampoAux.SelStart
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CampoAux.Text = Left(CampoAux.Text, CampoAux.SelStart) & VBLibrary.VB6VariantMethods.Chr6(KeyAscii) & Right(CampoAux.Text, VBLibrary.VB6Methods.Len6(CampoAux.Text) - CampoAux.SelStart)
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CampoAux.Text = supEditaMascara(supTiraMascara(CampoAux.Text, PosSelStart), parMascara)
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CampoAux.SelStart = StartTemp + 1 + If(Mid(parMascara, StartTemp + 1, 1) = ".", 1, 0)
                ' Inserting before the end is done by hand: the key goes in at the caret, the text
                ' is re-masked, the caret moves one right and the key is zeroed so the control
                ' does not insert it again. When the caret is at the end, the key is left for the
                ' control after the block below has appended any separator due there. So "12" plus
                ' "3" with "##.##" becomes "12." and then "12.3".
                KeyAscii = 0
            End If

            '.Ja preenchido o campo, inclui automaticamente o ponto
            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If VBLibrary.VB6Methods.Len6(CampoAux.Text) = CampoAux.SelStart AndAlso Mid(parMascara, CampoAux.SelStart + 1, 1) = "." Then
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CampoAux.Text = CampoAux.Text & "."
                'UPGRADE_WARNING: Couldn't resolve default property of object CampoAux.SelStart. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CampoAux.SelStart = VBLibrary.VB6Methods.Len6(CampoAux.Text)
            End If

        Catch e As Exception

            ' Any exception goes to supTrataErro with Err(); the debugger stops only when that
            ' call returns True.
            If supTrataErro(Err(), "") Then System.Diagnostics.Debugger.Break()

        End Try

    End Sub

    Public Function supDiretorioExiste(ByVal parCaminho As String) As Boolean
        ' No exception handling here, so errors from Dir6 reach the caller.
        supDiretorioExiste = (VBLibrary.VB6Methods.Dir6(parCaminho, FileAttribute.Directory) <> "") AndAlso Directory.Exists(Replace(parCaminho, "\", Path.DirectorySeparatorChar))
    End Function

    ''' <summary>
    ''' Doubles each apostrophe, as needed inside a single-quoted SQL literal: "d'agua" becomes
    ''' "d''agua". Text without apostrophes comes back unchanged.
    ''' </summary>
    Public Function supDuplicaApostrofo(ByVal parString As String) As String

        If InStr(parString, "'") > 0 Then
            parString = Replace(parString, "'", "''")
        End If

        supDuplicaApostrofo = parString
    End Function

    ''' <summary>
    ''' Doubles each double quote: say "hi" becomes say ""hi"". Text without quotes comes back
    ''' unchanged.
    ''' </summary>
    Public Function supDuplicaAspas(ByVal parString As String) As String

        If InStr(parString, ControlChars.Quote) > 0 Then
            parString = Replace(parString, ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)
        End If

        supDuplicaAspas = parString
    End Function

    ''' <summary>
    ''' Shows parTexto in parLabel, cut to fit its width with "..." appended and the full text moved
    ''' to the tooltip. Widths come from parForm.TextWidth and are compared with parLabel.Width, so
    ''' both must be in the same units. Does nothing unless supTypeOfForm accepts parForm.
    ''' </summary>
    Public Sub supEditaLabel(ByVal parForm As Object, ByVal parLabel As Object, ByVal parTexto As String)

        Dim i As Integer

        Try

            If Not modGenericas.supTypeOfForm(parForm) Then Exit Sub

            'UPGRADE_WARNING: Couldn't resolve default property of object parLabel.Width. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If parLabel.Width >= parForm.TextWidth(parTexto) Then
                parLabel.Caption = parTexto
                ' Cleared so a tooltip from an earlier shortened caption does not remain.
                parLabel.ToolTipText = ""
            Else
                i = VBLibrary.VB6Methods.Len6(parTexto)
                'UPGRADE_WARNING: Couldn't resolve default property of object parForm.TextWidth(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object parLabel.Width. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Do While parLabel.Width < parForm.TextWidth(Mid(parTexto, 1, i) & "...")
                    ' Stops at zero characters when even "..." alone is too wide. The caption is
                    ' then just "...", and Mid never gets a negative length.
                    If i = 0 Then Exit Do
                    ' One character per pass, each measured again, so the cost grows with the text
                    ' length.
                    i = i - 1
                Loop
                parLabel.Caption = Mid(parTexto, 1, i) & "..."
                parLabel.ToolTipText = parTexto
            End If

        Catch e As Exception
            If supTrataErro(Err(), "") Then System.Diagnostics.Debugger.Break()
        End Try

    End Sub

    ''' <summary>
    ''' Lays parString into parMascara. A "." in the mask is copied, while "#", "X", "A" and "0"
    ''' each take the next input character without checking its type. "12345" with "##.###" gives
    ''' "12.345", "123" gives "12.3" and "12" gives "12".
    ''' </summary>
    Public Function supEditaMascara(ByVal parString As String, ByVal parMascara As String) As String

        Dim CaractereMask As String
        Dim CaractereMaskAux As String, ContErro As Integer
        Dim ContMascara As Integer
        Dim TamanhoString As Integer

        CaractereMask = ""
        CaractereMaskAux = ""

        Try

            ContMascara = 1
            TamanhoString = 1
            ' Only input containing a dot goes through supTiraMascara first; other input is walked
            ' as given.
            If InStr(parString, ".") > 0 Then parString = supTiraMascara(parString, 0)

            Do
                CaractereMask = Mid(parMascara, ContMascara, 1)
                If CaractereMask = "." Then
                    CaractereMaskAux = CaractereMaskAux & "."
                    ContMascara = ContMascara + 1
                ElseIf InStr("#XA0", CaractereMask) > 0 Then
                    ' A space in the input ends the result at that slot.
                    If Mid(parString, TamanhoString, 1) = " " Then Exit Do
                    CaractereMaskAux = CaractereMaskAux & Mid(parString, TamanhoString, 1)
                    TamanhoString = TamanhoString + 1
                    ' Leaving right after the last input character means no separator is added
                    ' after it: "12" with "##.###" stops before the dot.
                    If TamanhoString > VBLibrary.VB6Methods.Len6(parString) Then Exit Do
                    ContMascara = ContMascara + 1
                End If
                ' Mask characters other than "." and "#XA0" advance nothing, so the loop would
                ' never end. After 1000 passes the mask is reported invalid and the function
                ' returns Nothing. A mask needing more than 1000 passes is refused the same way.
                ContErro = ContErro + 1
                If ContErro > 1000 Then
                    supSMsgBox("A máscara informada é inválida.", vbCritical)
                    Exit Function
                End If
            Loop While ContMascara <= VBLibrary.VB6Methods.Len6(parMascara)

            ' A dot is left at the end when a space stopped the walk after a separator. "12 " with
            ' "##.#" gives "12." here and "12" after the trim.
            If Right(CaractereMaskAux, 1) = "." Then
                CaractereMaskAux = Left(CaractereMaskAux, VBLibrary.VB6Methods.Len6(CaractereMaskAux) - 1)
            End If

            supEditaMascara = CaractereMaskAux

        Catch e As Exception
            If supTrataErro(Err(), "") Then System.Diagnostics.Debugger.Break()
        End Try

    End Function

End Module
