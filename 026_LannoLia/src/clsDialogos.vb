' Wraps the Windows Forms open, save and folder dialogs behind three string properties that are
' set before the call. The constructor sets Pasta to the current directory. SalvaArquivo and
' SelecionaArquivo share one routine that differs only in the type of dialog, while SelecionaPasta
' builds its own folder browser. Each returns the chosen path, or an empty string when the user
' cancels.
Imports System.Windows.Forms
Imports VBLibrary

<System.Runtime.InteropServices.ProgId("dorsaBex.clsDialogos"), _
 VB6Object("dorsaBex.clsDialogos")> Public Class clsDialogos


   Private glfFiltro As String = ""
   Private glfPasta  As String = ""
   Private glfTitulo As String = ""
  
  
   ''' <summary>
   ''' Runs from New, so a fresh object starts in the process's current directory until Pasta is
   ''' assigned.
   ''' </summary>
   Private Sub Class_Initialize_VB6()
      Pasta = CStr(VB6VariantMethods.CurDir6(""))
   End Sub
  
  
   Public Property Filtro() As String
      Get
         Filtro = glfFiltro
      End Get
      Set(ByVal vNewValue As String)
         glfFiltro = vNewValue
      End Set
   End Property
   
   
   Public Property Pasta() As String
      Get
         Pasta = glfPasta
      End Get
      Set(ByVal vNewValue As String)
         glfPasta = vNewValue
      End Set
   End Property
   
   
   Public Property Titulo() As String
      Get
         Titulo = glfTitulo
      End Get
      Set(ByVal vNewValue As String)
         glfTitulo = vNewValue
      End Set
   End Property
   
   
   'Método: SalvaArquivo
   'Objetivo: Exibe um dialogo para salvar um arquivo
   'Parametros: parHWnd
   'Retorno: String
   '
   Public Function SalvaArquivo(Optional parHWnd As Integer = 0) As String
      SalvaArquivo = zzzExibeDialogo(parHWnd, True)
   End Function
  
   '
   'Método: SelecionaPasta
   'Objetivo: Exibe um dialogo para selecionar uma pasta
   'Parametros: parHWnd
   'Retorno: String
   '
   Public Function SelecionaPasta(Optional parHWnd As Integer = 0) As String
  
      Dim strPath As String
      Dim diagPasta As New FolderBrowserDialog()

      ' The folder browser opens on Pasta. Any result other than Cancel is taken as a choice and
      ' returns SelectedPath.
      diagPasta.SelectedPath = Pasta
      If (diagPasta.ShowDialog() <> DialogResult.Cancel) Then
         strPath = diagPasta.SelectedPath
      Else
         strPath = String.Empty
      End If

      Return strPath
   End Function
   
   Public Function SelecionaArquivo(Optional parHWnd As Integer = 0) As String
      SelecionaArquivo = zzzExibeDialogo(parHWnd, False)
   End Function
   
   '
   'Método: zzzExibeDialogo
   'Objetivo: Exibe o dialogo
   'Parametros: parHWnd, parSalvar
   'Retorno: String
   '
   Private Function zzzExibeDialogo(parHWnd As Integer, parSalvar As Boolean) As String
  
      Dim selectFileDialog As FileDialog
      ' True gives a SaveFileDialog and False an OpenFileDialog. Both derive from FileDialog, so
      ' the rest of the set-up is shared.
      If (parSalvar) Then
        selectFileDialog = New SaveFileDialog()
      Else
        selectFileDialog = New OpenFileDialog()
      End If
      

      selectFileDialog.InitialDirectory = Pasta
      ' An empty Titulo leaves the dialog's own default caption in place instead of setting a
      ' blank one.
      If (Titulo <> String.Empty) Then
         selectFileDialog.Title = Titulo
      End If
      ' Filtro goes straight to FileDialog.Filter, which throws ArgumentException unless it is
      ' empty or made of pairs such as "Text|*.txt".
      selectFileDialog.Filter = Filtro
      If selectFileDialog.ShowDialog() <> DialogResult.Cancel Then
            zzzExibeDialogo = selectFileDialog.FileName
      Else
          zzzExibeDialogo = String.Empty
      End If
   End Function
   
  
  
   Public Sub New()
      MyBase.New()
      Class_Initialize_VB6()
   End Sub

End Class
