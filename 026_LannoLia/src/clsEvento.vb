Imports VBLibrary

<System.Runtime.InteropServices.ProgId("dorsaBex.clsEventos"), _
 VB6Object("dorsaBex.clsEventos")> Public Class clsEventos


   '
   'Método: MostraJanela
   'Objetivo: Exibe um formulário com uma lista de todos os eventos do sistema e seus nomes internos.
   'Parametros: Nenhum
   'Retorno: Boolean
   '
   Public Function MostraJanela() As Boolean

      frmEventos.Show(1)
      ' Always returns True, whatever the user did in the window.
      MostraJanela = True

   End Function
   
End Class
