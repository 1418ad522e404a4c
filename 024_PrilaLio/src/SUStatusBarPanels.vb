' Keeps the status bar's ordered panel collection and signals a redraw whenever it changes. Panels
' enter through Add or Insert, which subscribe to each panel's PropertyChanged before storing it,
' so later edits to a stored panel also reach Refresh. Refresh only raises DrawPanels and leaves
' drawing to that event's handler. Panels can be looked up by position or by name.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports VBLibrary

<VB6ObjectAttribute("suStatusBar.Panels", DefaultMember:="Item")>
Public Class SUStatusBarPanels
   Inherits OneIndexedList(Of SUStatusBarPanel)

   Public Event DrawPanels()

   ''' <summary>
   ''' Order defaults to Nothing, which for a Short is 0, so leaving it out takes the append branch
   ''' below.
   ''' </summary>
   Public Overloads Function Add(ByVal Name As String, Optional ByVal HasBorder As Boolean = False, Optional ByVal Order As Short = Nothing,
                       Optional ByVal Alignment As SUStatusBarPanelAlignment = SUStatusBarPanelAlignment.Left, Optional ByVal RightOriented As Boolean = False,
                       Optional ByVal Picture As System.Drawing.Image = Nothing, Optional ByVal Text As String = "", Optional ByVal Width As Short = 500, Optional ByVal AutoSize As Boolean = False, Optional ByVal Enabled As Boolean = True, Optional ByVal Visible As Boolean = True) As SUStatusBarPanel

      'If Order is not set, or larger than the number of panels, add it to the end
      If Order <= 0 OrElse Order > Me.Count + 1 Then Order = CType(Me.Count + 1, Short)

      Dim newPanel As New SUStatusBarPanel
      newPanel.Name = Name
      newPanel.HasBorder = HasBorder
      newPanel.RightOriented = RightOriented
      newPanel.Picture = Picture
      newPanel.Text = Text
      newPanel.Width = Width
      newPanel.AutoSize = AutoSize
      newPanel.Alignment = Alignment
      newPanel.Visible = Visible
      newPanel.ToolTipText = ""
      newPanel.Enabled = Enabled

      ' Out-of-range orders were already turned into Count + 1 above. For example, with 3 panels an
      ' Order of 0 or 9 becomes 4 and the panel is appended.
      If Order = Me.Count + 1 Then
         Me.Add(newPanel)
      Else
         ' Calling this class's Insert rather than the base one keeps the PropertyChanged
         ' subscription and the redraw.
         Me.Insert(Order, newPanel)
      End If

      Return newPanel

   End Function

   Public Overloads Sub Add(item As SUStatusBarPanel)
      ' A subscription is added on every call, so adding one panel object twice makes each of its
      ' property changes raise DrawPanels twice.
      AddHandler item.PropertyChanged, New PropertyChangedEventHandler(AddressOf PropertyChanged_Handler)
      MyBase.Add(item)
      Refresh()
   End Sub

   Public Overloads Sub AddRange(collection As IEnumerable(Of SUStatusBarPanel))
      For Each Panel In collection
         ' Each item goes through Add, so DrawPanels is raised once per item rather than once for
         ' the whole range.
         Me.Add(Panel)
      Next
   End Sub

   Public Overloads Sub Insert(index As Integer, item As SUStatusBarPanel)
      AddHandler item.PropertyChanged, New PropertyChangedEventHandler(AddressOf PropertyChanged_Handler)
      MyBase.Insert(index, item)
      Refresh()
   End Sub

   Public Overloads Function Contains(ByVal item As SUStatusBarPanel) As Boolean
      Return MyBase.Contains(item)
   End Function

   Public Overloads Function Contains(ByVal key As String) As Boolean
      ' Names match regardless of case, so "Main" and "MAIN" are the same key, and a Nothing
      ' result from Find counts as absent.
      Return MyBase.Find(Function(b As SUStatusBarPanel) String.Equals(b.Name, key, StringComparison.OrdinalIgnoreCase)) IsNot Nothing
   End Function

   Default Public Overloads ReadOnly Property Item(index As Integer) As SUStatusBarPanel
      Get
         ' Any exception from the base indexer, such as an out-of-range position, yields Nothing
         ' instead of propagating.
         Try
            Return MyBase.Item(index)
         Catch
            Return Nothing
         End Try
      End Get
   End Property

   Default Public Overloads ReadOnly Property Item(ByVal key As String) As SUStatusBarPanel
      Get
         ' Add does not reject duplicate names, so a key may match several panels, but only one is
         ' returned.
         Return MyBase.Find(Function(b As SUStatusBarPanel) String.Equals(b.Name, key, StringComparison.OrdinalIgnoreCase))
      End Get
   End Property

   Public Overloads Sub Refresh()
      RaiseEvent DrawPanels()
   End Sub

   Private Sub PropertyChanged_Handler(sender As Object, e As PropertyChangedEventArgs)
      Refresh()
   End Sub

End Class
