' Makes the routines of modSUCRYPTO reachable from outside as a COM-visible global class under the
' ProgId dorsaBex.clsCrypt. Each public function passes its arguments, unchanged and in the same
' order, to the modSUCRYPTO function of the same name and returns that result as it is. Every
' rule, key handling and failure behaviour therefore comes from modSUCRYPTO. The class keeps no
' state of its own, so no set-up is needed and calls may come in any order.
Imports VBLibrary

Friend Class Mirror_clsCrypt

''' <summary>
''' StandardModule makes Visual Basic treat the nested class as a module, so callers use its members
''' without creating an instance.
''' </summary>
<Microsoft.VisualBasic.CompilerServices.StandardModule(), _
 System.Runtime.InteropServices.ProgId("dorsaBex.clsCrypt"), _
 VB6Annotation(GlobalClass:=True), _
 VB6Object("dorsaBex.clsCrypt")> Public Class clsCrypt

   Public Function supComputaSHA1(parString As String) As String
      supComputaSHA1 = modSUCRYPTO.supComputaSHA1(parString)
   End Function
  
   Public Function supComputaSHA1Hex(parString As String) As String
      supComputaSHA1Hex = modSUCRYPTO.supComputaSHA1Hex(parString)
   End Function
  
   Public Function supCriptografaMD5(parString As String, parChave As String) As String
      supCriptografaMD5 = modSUCRYPTO.supCriptografaMD5(parString, parChave)
   End Function
   
   Public Function supCriptografaSenhaUsuario(parcdUsuario As Short, pardsSenha As String) As String
      supCriptografaSenhaUsuario = modSUCRYPTO.supCriptografaSenhaUsuario(parcdUsuario, pardsSenha)
   End Function
   
   ''' <summary>
   ''' Both user-password variants take the user code as a Short, so a code outside -32768 to 32767
   ''' cannot be passed in at all.
   ''' </summary>
   Public Function supCriptografaSenhaUsuarioAntigo(parcdUsuario As Short, pardsSenha As String) As String
      supCriptografaSenhaUsuarioAntigo = modSUCRYPTO.supCriptografaSenhaUsuarioAntigo(parcdUsuario, pardsSenha)
   End Function
   
   Public Function supCriptografaXOR(parTexto As String, parChaveCrypto As String) As String
      supCriptografaXOR = modSUCRYPTO.supCriptografaXOR(parTexto, parChaveCrypto)
   End Function
   
   ''' <summary>
   ''' parDestino is declared ByRef so that the output array produced by modSUCRYPTO can reach the
   ''' caller's variable. The Boolean comes back without change.
   ''' </summary>
   Public Function supCriptografaXORArray(parOrigem() As Byte, ByRef parDestino() As Byte, parChave As String) As Boolean
      supCriptografaXORArray = modSUCRYPTO.supCriptografaXORArray(parOrigem, parDestino, parChave)
   End Function
   
   Public Function supDescriptografaXOR(parStringCrypto As String, parChaveCrypto As String) As String
      supDescriptografaXOR = modSUCRYPTO.supDescriptografaXOR(parStringCrypto, parChaveCrypto)
   End Function
   
   Public Function supDescriptografaMD5(parString As String, parChave As String) As String
      supDescriptografaMD5 = modSUCRYPTO.supDescriptografaMD5(parString, parChave)
   End Function
   
   Public Function supDescriptografaSenhaUsuario(parcdUsuario As Short, pardsSenha As String) As String
      supDescriptografaSenhaUsuario = modSUCRYPTO.supDescriptografaSenhaUsuario(parcdUsuario, pardsSenha)
   End Function
   
   ''' <summary>
   ''' parDestino follows the same pattern as supCriptografaXORArray: it stays ByRef so the array
   ''' produced from parOrigem can come back to the caller.
   ''' </summary>
   Public Function supDescriptografaXORArray(parOrigem() As Byte, ByRef parDestino() As Byte, parChave As String) As Boolean
      supDescriptografaXORArray = modSUCRYPTO.supDescriptografaXORArray(parOrigem, parDestino, parChave)
   End Function
   
   Public Function supDesembString(parString As String) As String
      supDesembString = modSUCRYPTO.supDesembString(parString)
   End Function
   
   Public Function supEmbString(parString As String) As String
      supEmbString = modSUCRYPTO.supEmbString(parString)
   End Function
   
   ''' <summary>
   ''' The whole clsContainer is handed over, so modSUCRYPTO decides which of its values are
   ''' compared against parSenha.
   ''' </summary>
   Public Function supValidaSenhaUsuario(parUsuario As clsContainer, parSenha As String) As Boolean
      supValidaSenhaUsuario = modSUCRYPTO.supValidaSenhaUsuario(parUsuario, parSenha)
   End Function
   
End Class
End Class
