Imports PrilaLio
Imports Xunit

''' <summary>
''' The other names that 026's and 019's code gives the grid's VList styles: a boolean column (clsGridData) shows
''' the picture of its value and turns to the next value on a click; a key list stores the key and shows its text.
''' </summary>
Public Class PrilaLioNamesTests

    <Fact>
    Public Sub VListStylesNamedByTheFormsSetTheColumnsListFlags()
        Dim col As New SUGridColumn()

        col.VListStyle = SUGridListStyle.SUCheckbox
        Assert.True(col.VListTranslate)
        Assert.True(col.VListCycle)
        Assert.Equal(SUGridVListType.Text, col.VListType)

        col.VListStyle = SUGridListStyle.SUListFirstImp
        Assert.True(col.VListTranslate)
        Assert.False(col.VListCycle)
        Assert.Equal(SUGridVListType.Combo, col.VListType)

        ' As frmDistribuicaoProcessos sets it, after VListCycle: the style keeps the column cycling.
        col.VListCycle = True
        col.VListStyle = SUGridVListStyle.Checkbox
        Assert.True(col.VListCycle AndAlso col.VListTranslate)
    End Sub

End Class
