' Converts a Word document stored in the database into a LibreOffice document that uses user
' fields, and provides the formatting form's smaller helpers. zzzConverteWordParaOpen reads the
' document into a temporary file and opens it in Word. There it replaces each form field with a
' unique key and remembers the field's value. It then reopens the file in LibreOffice, turns each
' key back into a user field, and stores the result at the requested path with the document
' password. zzzFinalizaFormatacao saves data only when the field string carries the "#SALVO#"
' marker, which is the same prefix the conversion writes into its output string.
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports PrilaLio
Imports PrilaLio.generic
Imports PrilaLio.enums
Imports VBLibrary
Imports VBLibrary.Validacao

Partial Public Class clrFormatacaoDocumento
   Inherits SUControlador


   ''' <summary>
   ''' Returns True only when both office steps succeed; on any failure it shows a message or goes
   ''' through supTrataErro and returns False, and Finally always releases the COM objects and
   ''' deletes the temporary file.
   ''' </summary>
   Private Shared Function zzzConverteWordParaOpen(parTipo As Short, parNumero As Short, parSequencia As Short, parCaminho As String, ByRef parCampo As String) As Boolean
      Dim locNmArquivo As String
      Dim locDocumento As Object
      Dim locTypeOpenOffice As typOpenOffice
      Dim locWordApp As Object = Nothing
      Dim locBoolTemp As Boolean = False
      Dim locDocumentoOO As Object = Nothing
      Dim locSearch As Object = Nothing
      Dim locArgs As Object()

      Dim locDicVariaveis As Dictionary(Of String, String)
      Dim locField As Object, locTextField As Object, locRange As Object, locText As Object, locCursor As Object

      Try
         locNmArquivo = supGeraNomeTemporario(New clsFormatadorWord().PrefixoTemp, 5)
         If Not supLeDocumentoBanco(locNmArquivo, parTipo, parNumero, parSequencia, 1) Then
            supSMsgBox("Não foi possível ler o documento do Microsoft Word.", vbExclamation)
            Return False
         End If

         If Not supCarregaWord(locWordApp, locBoolTemp) Then
            supSMsgBox("Não foi possível carregar o Microsoft Word, verifique se ele está corretamente instalado.", vbExclamation)
            Return False
         End If

         ' Keeps Word out of view while the fields are rewritten.
         locWordApp.WindowState = 2
         locWordApp.Visible = False
         locDocumento = supAbreDocumentoWord(locWordApp, locNmArquivo, SENHA_DOCUMENTO, False, False, False)

         locDicVariaveis = New Dictionary(Of String, String)
         ' Runs backwards because overwriting a field's selection with text removes it from
         ' FormFields, so a forward index would skip fields.
         For locIndice As Integer = locDocumento.FormFields.Count To 1 Step -1
            locField = locDocumento.FormFields(locIndice)
            ' The stored value is Result, plus StatusText in brackets with "Msk:" removed and "|"
            ' turned into ":"; for example, StatusText "Msk:99|9" with Result "12" gives
            ' "12[99:9]".
            Dim locConteudo As String = locField.StatusText
            locConteudo = Replace(locConteudo, "Msk:", "")
            locConteudo = Replace(locConteudo, "|", ":")
            If String.IsNullOrEmpty(locConteudo) Then locConteudo = locField.Result Else locConteudo = locField.Result & "[" & locConteudo & "]"
            Dim locChave As String = locField.Name

            ' Duplicate names get a numeric suffix and the loop repeats until the key is unused;
            ' for example, "Texto1" becomes Left("Texto1",13) & (Val("")+1), which is "Texto11".
            Do While locDicVariaveis.ContainsKey(locChave)
               locChave = Left(locChave, 13) & Val(Mid(locChave, 14)) + 1
            Loop

            locDicVariaveis.Add(locChave, locConteudo)
            ' The field is replaced by its key as plain text, so the key survives as a marker for
            ' the LibreOffice step.
            locField.Select()
            locWordApp.Selection.Text = locChave
            Marshal.FinalReleaseComObject(locField)
         Next

         ' SaveAs with no arguments saves the temporary file in place, so LibreOffice opens the
         ' version that has the markers.
         locDocumento.SaveAs()
         locDocumento.Close()
         Marshal.FinalReleaseComObject(locDocumento)

         ' Clearing these references stops Finally from closing the document or quitting Word a
         ' second time.
         locDocumento = Nothing
         If Not locBoolTemp Then locWordApp.Quit() Else locWordApp.Visible = True
         Marshal.FinalReleaseComObject(locWordApp)
         locWordApp = Nothing

         If Not supCarregaOpenOffice(locTypeOpenOffice) Then
            supSMsgBox("Não foi possível carregar o LibreOffice, verifique se ele está corretamente instalado.", vbExclamation)
            Return False
         End If

         locDocumentoOO = supAbreDocumentoOpenOffice(locTypeOpenOffice, locNmArquivo, SENHA_DOCUMENTO, False, False, True)

         locSearch = locDocumentoOO.createSearchDescriptor
         ' Reverse undoes the order produced by the backward field loop; a key that is not found
         ' in the text is skipped.
         For Each locVariavel In locDicVariaveis.Reverse
            locSearch.SearchString = locVariavel.Key
            locRange = locDocumentoOO.findFirst(locSearch)
            If locRange IsNot Nothing Then
               ' A User field master holds the name and value, and the field attached to it is
               ' inserted over the found range; the True argument makes the insert absorb
               ' (replace) the marker text.
               locTextField = locDocumentoOO.createInstance("com.sun.star.text.FieldMaster.User")
               locTextField.Name = locVariavel.Key
               locTextField.Content = locVariavel.Value
               locField = locDocumentoOO.createInstance("com.sun.star.text.TextField.User")
               locField.attachTextFieldMaster(locTextField)

               locText = locRange.getText
               locCursor = locText.createTextCursorByRange(locRange)
               locText.insertTextContent(locCursor, locField, True)

               Marshal.FinalReleaseComObject(locCursor)
               Marshal.FinalReleaseComObject(locText)
               Marshal.FinalReleaseComObject(locField)
               Marshal.FinalReleaseComObject(locTextField)
               Marshal.FinalReleaseComObject(locRange)
            End If
         Next

         Marshal.FinalReleaseComObject(locSearch)

         Dim locUrl As String = "file:///" & Replace(Path.GetFullPath(parCaminho), "\", "/")
         ' The Password property makes the stored file use the same password as the source
         ' document.
         locArgs = {supCriaPropriedadeOpenOffice(locTypeOpenOffice, "Password", SENHA_DOCUMENTO)}
         CallByName(locDocumentoOO, "storeAsURL", VbMethod, locUrl, locArgs)
         CallByName(locDocumentoOO, "dispose", VbMethod)
         Marshal.FinalReleaseComObject(locDocumentoOO)

         ' Nulled so that Finally does not dispose the document again.
         locDocumentoOO = Nothing
         supDescarregaOpenOffice(locTypeOpenOffice)

         ' Appends one line per key to whatever parCampo already holds; keys starting with "Dig"
         ' also carry "|" and their value.
         For Each locVariavel In locDicVariaveis.Reverse
            parCampo += vbNewLine & locVariavel.Key
            If Left(locVariavel.Key, 3) = "Dig" Then parCampo += "|" & locVariavel.Value
         Next

         ' The "#SALVO#" prefix is what zzzFinalizaFormatacao checks before it saves.
         parCampo = "#SALVO#1" & parCampo

         Return True
      Catch ex As Exception
         ' Execution stops in the debugger only when supTrataErro returns True.
         If supTrataErro(Err, "") Then Stop
         Return False
      Finally
         If locDocumentoOO IsNot Nothing Then CallByName(locDocumentoOO, "dispose", VbMethod) : Marshal.FinalReleaseComObject(locDocumentoOO)
         If locTypeOpenOffice.Desktop IsNot Nothing Then supDescarregaOpenOffice(locTypeOpenOffice)
         ' Setting Saved to True lets Close discard changes without a prompt.
         If locDocumento IsNot Nothing Then locDocumento.Saved = True : locDocumento.Close() : Marshal.FinalReleaseComObject(locDocumento)
         If locWordApp IsNot Nothing Then
            If Not locBoolTemp Then locWordApp.Quit() Else locWordApp.Visible = True
            Marshal.FinalReleaseComObject(locWordApp)
         End If
         If Not String.IsNullOrEmpty(locNmArquivo) Then supExcluiArquivo(locNmArquivo)
      End Try
   End Function

   ''' <summary>
   ''' Writes a minimal, empty UTF-8 HTML page, first creating the folder if it is missing; an
   ''' existing file at the path is overwritten.
   ''' </summary>
   Private Sub zzzCriaArquivoHtmlVazio(parCaminho As String)
      Dim locDiretorio As String = Path.GetDirectoryName(parCaminho)

      If Not Directory.Exists(locDiretorio) Then
         Directory.CreateDirectory(locDiretorio)
      End If

      Dim locHtml As String = "<!DOCTYPE html>
                       <html lang=""pt-br"">
                         <head>
                           <title></title>
                           <meta http-equiv=""content-type"" content=""text/html; charset=utf-8""> 
                         </head>
                         <body>
                         </body>
                       </html>"

      File.WriteAllText(parCaminho, locHtml, System.Text.Encoding.UTF8)
   End Sub

   Private Sub zzzDesabilitaBotaoFechar(parHWnd As Integer)
      Dim locMenuHd As Integer, locCount As Integer

      locMenuHd = GetSystemMenu(parHWnd, 0)
      locCount = GetMenuItemCount(locMenuHd)
      ' Removes the last system-menu item by position (&H400 is MF_BYPOSITION, &H1000 is
      ' MF_REMOVE).
      RemoveMenu(locMenuHd, locCount - 1, &H400 Or &H1000)
      'http://msdn.microsoft.com/en-us/library/windows/desktop/ms647985(v=vs.85).aspx
   End Sub

   ''' <summary>
   ''' True when the open Word document's name contains glfNmArquivo; a COMException with that
   ''' specific error code also counts as valid, and any other error returns False.
   ''' </summary>
   Private Function zzzDocumentoValidoWord() As Boolean
      Try
         Return supTextoContem(glfDocumentoWord.Name, glfNmArquivo)
      Catch ex As COMException
         Return (ex.ErrorCode = -2147418111)
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Shows either the cancel notice or the converted count, and clears the form in both cases.
   ''' </summary>
   Private Sub zzzExibeMsgConversao(locContador As Integer, locFalhou As Boolean)
      If locFalhou Then
         supSMsgBox("Operação cancelada.", vbExclamation)
      Else
         supSMsgBox(String.Format("Conversão de {0} documento(s) concluída.", locContador), vbInformation)
      End If

      supLimpaForm(Form)
   End Sub

   Private Sub zzzFinalizaFormatacao()
      Dim locTipoDocumento, locNrDocumento, locNrSequencia As Short
      Dim locLogAlteracao As String = ""

      Try
         If InStr(glfCampo, "#SALVO#") > 0 Then
            ' The selected key is split by position: characters 1–4 are the type, 5–8 the number
            ' and 9–12 the sequence; for example, "000100230001" gives 1, 23 and 1 after
            ' conversion to Short.
            locTipoDocumento = Left(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 4)
            locNrDocumento = Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 5, 4)
            locNrSequencia = Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 9, 4)

            ' The data, the document and the optional log entry go in one transaction; any failure
            ' rolls back and leaves the sub, and the commit happens only after all three succeed.
            supBeginTrans()

            If Not zzzGravaDadosDocumento(locTipoDocumento, locNrDocumento, locNrSequencia, glbtpFormatador, glfCampo) Then
               supRollback()
               Exit Sub
            End If

            If Not supGravaDocumentoBanco(glfNmModelo, locTipoDocumento, locNrDocumento, locNrSequencia, glbtpFormatador) Then
               supRollback()
               Exit Sub
            End If

            If Not glfIgnoraLog Then
               locLogAlteracao = "ALT - cdTipoDocumento: " & locTipoDocumento
               locLogAlteracao = locLogAlteracao & " nrDocumento = " & locNrDocumento
               locLogAlteracao = locLogAlteracao & " nrSequencia = " & locNrSequencia
               locLogAlteracao = locLogAlteracao & " dsDocumento: " & tvwDocumentos.Nodes(tvwDocumentos.SelectedItem.Index - 1).Text
               ' The log always records version 1.
               locLogAlteracao &= " nrVersao: 1"

               If Not supLogAtualizacao(glfTag, locLogAlteracao) Then
                  supRollback()
                  Exit Sub
               End If
            End If

            supCommitTrans()
         End If

         ' The form is re-enabled even when the field string has no marker and nothing was saved.
         Form.Enabled = True
         supAppActivate(FormCaption)
      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try
   End Sub

End Class
