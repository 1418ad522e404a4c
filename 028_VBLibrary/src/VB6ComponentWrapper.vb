Imports System.ComponentModel

''' <summary>
''' Property values set while ObjectIsInitializing is True are held back and applied in one pass by
''' EndInit.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public MustInherit Class VB6ComponentWrapper : Inherits VB6Component : Implements ComponentModel.ISupportInitialize

    Protected Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Set at NEW, cleared at EndInit
    ''' </summary>
    Protected ObjectIsInitializing As Boolean = True

    ''' <summary>
    ''' The Component in the wrapper (the DataRowProvider
    ''' or DataSPProvider, the SPHelper, the
    ''' ActiveDataSource.
    ''' </summary>
    Protected InnerComponent As System.ComponentModel.Component

    Private CachedPropertiesDict As StringDictionary(Of Object)
    '''<summary>
    '''  When an Init is being done, most properties cannot
    ''' be set: we keep a memento of those properties
    ''' </summary>
    Protected Function WriteCacheProperty(propertyName As String, propertyValue As Object) As Boolean
        ' After EndInit this returns False, so the caller must apply the value directly instead of
        ' relying on the cache.
        If ObjectIsInitializing Then
            If CachedPropertiesDict Is Nothing Then
                CachedPropertiesDict = New StringDictionary(Of Object)
            End If
            CachedPropertiesDict.Add(propertyName, propertyValue)
            Return True
        Else
            Return False
        End If
    End Function


    Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        ' Cleared before the replay so that setters reached through SetProperty apply their values
        ' instead of caching them again.
        Me.ObjectIsInitializing = False
        If Not CachedPropertiesDict Is Nothing Then
            For Each kvp In CachedPropertiesDict
                Functions.SetProperty(Me, kvp.Key, kvp.Value)
            Next
            ' Dropped after the replay so a second EndInit sets nothing again.
            CachedPropertiesDict = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The flag is already True from construction, so there is nothing to start here.
    ''' </summary>
    Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit

    End Sub
End Class
