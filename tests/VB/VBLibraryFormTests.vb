Imports System.Windows.Forms
Imports VBLibrary
Imports Xunit

''' <summary>
''' The VB6 form life cycle as the program's forms use it: event procedures (Form_Load, Form_QueryUnload,
''' Form_Unload, &lt;array&gt;_Click(Index)) without Handles clauses, a control array built in InitializeComponents
''' in another order than its indexes, and a constructor that builds the form again after the base class did.
''' </summary>
Public Class VBLibraryFormTests

    Private Class FormWithArray
        Inherits VB6Form

        Public cmdOpcao_000 As VB6CommandButton
        Public cmdOpcao_002 As VB6CommandButton
        Public cmdOpcao As VB6ControlArray(Of VB6CommandButton)
        Public ReadOnly Log As New List(Of String)
        Public CancelClose As Boolean

        ' As the migrated forms do: the designer's work runs again after MyBase.New() did it.
        Public Sub New()
            InitializeComponents()
        End Sub

        Protected Overrides Sub InitializeComponents()
            MyBase.ObjectIsInitializing = True
            cmdOpcao_000 = New VB6CommandButton With {.Name = "cmdOpcao_000", .Text = "Zero"}
            cmdOpcao_002 = New VB6CommandButton With {.Name = "cmdOpcao_002", .Text = "Dois", .Top = 600}
            Controls.Add(cmdOpcao_002)
            Controls.Add(cmdOpcao_000)
            cmdOpcao = New VB6ControlArray(Of VB6CommandButton)(New VB6CommandButton() {cmdOpcao_002, cmdOpcao_000})
            MyBase.ObjectIsInitializing = False
        End Sub

        Private Sub Form_Load()
            Log.Add("Load")
        End Sub

        Private Sub cmdOpcao_Click(ByRef Index As Short)
            Log.Add("Click " & Index)
        End Sub

        Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
            Log.Add("QueryUnload " & UnloadMode)
            If CancelClose Then Cancel = 1
        End Sub

        Private Sub Form_Unload(ByRef Cancel As Short)
            Log.Add("Unload")
        End Sub
    End Class

    Private Class FormWithHandles
        Inherits VB6Form

        Public Loads As Integer

        Private Sub Form_Load() Handles MyBase.Load
            Loads += 1
        End Sub
    End Class

    <Fact>
    Public Sub FormRunsItsEventProceduresAndControlArrayEventsCarryTheIndex()
        Dim f As New FormWithArray()
        Try
            ' Built twice, the form still has each control once; the array finds elements by their index.
            Assert.Equal(2, f.Controls.Count)
            Assert.Same(f.cmdOpcao_000, f.cmdOpcao(0))
            Assert.Same(f.cmdOpcao_002, f.cmdOpcao(2))
            Assert.Equal(2S, f.cmdOpcao(2).Index)
            Assert.Equal(2, f.cmdOpcao.Count)

            f.Show()
            Application.DoEvents()
            Assert.Equal({"Load"}, f.Log)

            f.cmdOpcao(2).PerformClick()
            f.cmdOpcao(0).PerformClick()
            Assert.Equal({"Load", "Click 2", "Click 0"}, f.Log)

            ' QueryUnload can keep the form open; the user closing it gives vbFormControlMenu (0).
            f.CancelClose = True
            f.Close()
            Application.DoEvents()
            Assert.False(f.IsDisposed)
            Assert.True(f.Visible)
            Assert.Equal("QueryUnload 0", f.Log.Last())

            ' Unload by the program gives vbFormCode (1), then Unload, then the form goes.
            f.CancelClose = False
            f.Log.Clear()
            VB6Methods.Unload6(f)
            Application.DoEvents()
            Assert.Equal({"QueryUnload 1", "Unload"}, f.Log)
            Assert.False(f.Visible)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LoadRunsOnceWhetherByLoad6OrShowOrAHandlesClause()
        Dim f As New FormWithArray()
        Dim g As New FormWithHandles()
        Try
            ' Load6 loads the form without showing it; showing it later does not load it again.
            VB6Methods.Load6(f)
            Assert.False(f.Visible)
            Assert.Equal({"Load"}, f.Log)
            f.Show()
            Application.DoEvents()
            Assert.Equal({"Load"}, f.Log)

            ' A procedure that a Handles clause joins is not joined a second time by name.
            g.Show()
            Application.DoEvents()
            Assert.Equal(1, g.Loads)
        Finally
            f.Dispose()
            g.Dispose()
        End Try
    End Sub

End Class
