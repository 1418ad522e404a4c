' Uses reflection to list the names of public properties whose current value implements ICampo,
' either all of them or only those whose Estado is nonzero.
Imports System.Reflection
Imports VBLibrary

Namespace JalbeniaInfra
   <VB6ObjectAttribute("JalbeniaInfra.Reflexao")>
   Public Class Reflexao
      Private Shared Function GetPropertiesOfICampo(parObjeto As Object) As IEnumerable(Of PropertyInfo)
         Return From x In parObjeto.[GetType]().GetProperties()
                Where TypeOf x.GetValue(parObjeto) Is ICampo
                Select x
      End Function

      Public Function ListaCampos(parObjeto As Object) As String()
         ' Index 0 holds an empty string, so names start at index 1, which is where the loops in
         ' UtilitarioInfra begin.
         Dim retorno As New List(Of String)() From {[String].Empty}

         retorno.AddRange(From x In Reflexao.GetPropertiesOfICampo(parObjeto)
                          Select x.Name)

         Return retorno.ToArray()
      End Function

      Public Function ListaCamposEditados(parObjeto As Object) As String()
         Dim retorno As New List(Of String)() From {[String].Empty}

         retorno.AddRange(From x In Reflexao.GetPropertiesOfICampo(parObjeto)
                          Where CType(x.GetValue(parObjeto), ICampo).Estado <> 0
                          Select x.Name)

         Return retorno.ToArray()
      End Function

      Public Function ListaPropriedades(parObjeto As Object) As String()
         Return Me.ListaCampos(parObjeto)
      End Function
   End Class
End Namespace
