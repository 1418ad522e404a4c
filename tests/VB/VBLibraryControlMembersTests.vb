Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary
Imports VBLibrary.MSComctlLib
Imports Xunit

''' <summary>
''' Members of the VB6 controls that the forms of 019 and 026 use as their designer files set them: lines and shapes
''' given their form and container, a tree that keeps one branch open, pictures of an image list with their tags.
''' </summary>
<Collection("VBLibrary control members")>
Public Class VBLibraryControlMembersTests

    <Fact>
    Public Sub DesignerLinesAndShapesJoinTheirFormUnlessAContainerHoldsThem()
        Dim f As New VB6Form()
        Dim pic As New VB6PictureBox()
        Dim line As New VB6Line(), shape As New VB6Shape()
        Try
            f.Controls.Add(pic)
            ' As frmAlteracaoSenha: the line is given its form, then its ends (in twips).
            CType(line, ISupportInitialize).BeginInit()
            line.Name6 = "Line1_001"
            line.ParentForm = f
            line.X1 = 0 : line.X2 = 1500 : line.Y1 = 300 : line.Y2 = 300
            CType(line, ISupportInitialize).EndInit()
            Assert.Same(f, line.Parent)
            Assert.Equal("Line1_001", line.Name)
            Assert.True(line.Width > 50 AndAlso line.Height <= line.BorderWidth)

            ' As frmVisualizacaoRelatorio: a container set later takes the line over.
            line.Container = pic
            Assert.Same(pic, line.Parent)

            ' As frmDetalhesEvento: the container comes first and the form after it leaves the shape there.
            CType(shape, ISupportInitialize).BeginInit()
            shape.Container = pic
            shape.ParentForm = f
            CType(shape, ISupportInitialize).EndInit()
            Assert.Same(pic, shape.Parent)
            Assert.Same(f, shape.ParentForm)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SingleSelTreeOpensTheChosenBranchAndClosesTheOneChosenBefore()
        Dim f As New Form()
        Dim tv As New VB6TreeView With {.SingleSel = True}
        Try
            f.Controls.Add(tv)
            Dim a = tv.Nodes.Add(, , "a", "A")
            Dim a1 = tv.Nodes.Add("a", TreeRelationshipConstants.tvwChild, "a1", "A1")
            tv.Nodes.Add("a1", TreeRelationshipConstants.tvwChild, "a11", "A11")
            Dim b = tv.Nodes.Add(, , "b", "B")
            tv.Nodes.Add("b", TreeRelationshipConstants.tvwChild, "b1", "B1")
            f.Show()
            Application.DoEvents()

            tv.SelectedItem = a
            Assert.True(a.IsExpanded)
            ' A node under the one chosen before keeps its branch open.
            tv.SelectedItem = a1
            Assert.True(a.IsExpanded AndAlso a1.IsExpanded)
            ' Another branch closes the first.
            tv.SelectedItem = b
            Assert.True(b.IsExpanded)
            Assert.False(a.IsExpanded)
            Assert.False(a1.IsExpanded)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ListImageTagsStayWithTheirPicturesWhenOneIsRemoved()
        Dim iml As New VB6ImageList()
        For i As Integer = 1 To 3
            iml.ListImages.Add(, "k" & i, New Bitmap(16, 16))
            iml.ListImages(i).Tag = "t" & i
        Next

        iml.ListImages.Remove(2)
        Assert.Equal(2, iml.ListImages.Count)
        Assert.Equal("k3", iml.ListImages(2).Key)
        Assert.Equal("t3", iml.ListImages(2).Tag)

        iml.ListImages.Remove("k1")
        Assert.Equal("t3", iml.ListImages(1).Tag)
        ' A picture added where a tag was removed starts without one.
        iml.ListImages.Add(, "k4", New Bitmap(16, 16))
        Assert.Equal("", iml.ListImages(2).Tag)
    End Sub

End Class

''' <summary>Windows Forms under Mono takes one thread at a time: these tests run when no other collection runs.</summary>
<CollectionDefinition("VBLibrary control members", DisableParallelization:=True)>
Public Class VBLibraryControlMembersCollection
End Class
