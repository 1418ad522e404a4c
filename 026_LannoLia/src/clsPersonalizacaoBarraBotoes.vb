' Runs a menu command found by its tag path, and opens the toolbar customization window. A given
' tag has any trailing ":suffix" removed, then each top-level item of the MDI form's main menu
' strip is searched through its drop-down items. The first VB6Menu whose Tag matches is clicked.
' Nothing happens when there is no MDI form.
Imports System.Windows.Forms
Imports VBLibrary
Imports VB = Microsoft.VisualBasic

<System.Runtime.InteropServices.ProgId("dorsaBex.clsPersonalizacaoBarraBotoes"), VB6Object("dorsaBex.clsPersonalizacaoBarraBotoes")>
Public Class clsPersonalizacaoBarraBotoes

   ' Objetivo..: Executa ação de determinado menu atraves de seu PATH
   <Obsolete("Utilizar o método ExecutaMenu(String).")>
   Public Function ExecutaMenu(ByVal parMenu As Integer,
                               ByRef parIndiceControle As Short,
                               ByVal parTagMenu As String) As Boolean
      ' Only the tag is used; parMenu and parIndiceControle are ignored, and True is returned
      ' whenever the call comes back.
      Call ExecutaMenu(parTagMenu)
      ExecutaMenu = True
   End Function

   ' Data......: 19/07/18
   ' Objetivo..: Executa ação de determinado menu atraves de seu PATH
   Public Sub ExecutaMenu(ByVal parTagMenu As String)
      '
      Dim vbMenu As VB6Menu
      '
      Try
         '
         If Not supTemMDI() Then Exit Sub
         '
         'Remove ":xxx" do PATH
         If (InStr(parTagMenu, ":") > 0) Then
            ' Cuts at the last colon only, so "A:B:xyz" becomes "A:B".
            parTagMenu = Mid(parTagMenu, 1, InStrRev(parTagMenu, ":") - 1)
         End If
         '
         With CType(supMenuPrincipal(glbMDI), ToolStrip)
            For Each vlItem As Object In .Items
               vbMenu = TryCast(vlItem, VB6Menu)
               ' Stops at the first match, so a later item with the same tag is never clicked.
               If vbMenu IsNot Nothing AndAlso zzzExecutaSubMenu(vbMenu, parTagMenu) Then Exit Sub
            Next
         End With
         '
      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try
   End Sub

   ''' <summary>
   ''' Depth-first search: a matching item is clicked before its children are checked, and a
   ''' non-matching item with drop-down items is searched recursively.
   ''' </summary>
   Private Function zzzExecutaSubMenu(ByVal parMenu As VB6Menu, ByVal parTagMenu As String) As Boolean
      '
      Dim vbMenu As VB6Menu
      '
      For Each vlItem As ToolStripItem In CType(parMenu, ToolStripDropDownItem).DropDownItems
         vbMenu = TryCast(vlItem, VB6Menu)
         If vbMenu IsNot Nothing Then
            If supTextoIguais(vbMenu.Tag, parTagMenu) Then
               vbMenu.PerformClick()
               zzzExecutaSubMenu = True
               Exit Function
            ElseIf vbMenu.HasDropDownItems AndAlso zzzExecutaSubMenu(vbMenu, parTagMenu) Then
               zzzExecutaSubMenu = True
               Exit Function
            End If
         End If
      Next
      zzzExecutaSubMenu = False
   End Function

   ' Data......: 01/06/09
   ' Objetivo..: Mostras Janela de configuração personalizada da forms 2
   Public Sub MostraJanela()
      '
      frmPersonalizacaoBarraBotoes.MostraJanela()
      '
   End Sub

End Class
