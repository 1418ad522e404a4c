' Abstract, COM-visible base adding no members to its InfiniteLifetimeMarshalByRefObject parent.
Option Explicit On
Imports VBLibrary

Namespace JalbeniaInfra

   <System.Runtime.InteropServices.ComVisible(True)>
   Public MustInherit Class ObjetoRemoto
      Inherits InfiniteLifetimeMarshalByRefObject

   End Class

End Namespace
